Namespace AducPlus
''' <summary>
''' The kind of window a FormSecond is built as. FormSecond.BuildForm hands its key (a PrimaryStrings
''' value, or a FormTypes value) to the constructor; the key is compared by value with the keys in
''' KindOfKey and names exactly one kind. A TypeIs... flag is True for its own kind only; an Is...
''' flag is True for every kind of its family (the controller class the window gets) or behaviour.
''' A key that names no kind gives a window of no kind: every flag is False.
''' </summary>
Public Class BuildType
#Region "    Kinds    "
    ''' <summary>
    ''' One member per window kind: the category before 'And', the action after it. Kinds without
    ''' a TypeIs flag of their own are still told apart by their families.
    ''' </summary>
    Private Enum Kind
        None
        AboutAndMe
        AccessTokenAndAccessTokenRoot
        AskAndAskRules
        AskAndClearInheritance
        AskAndCopyData
        AskAndDeleteShare
        AskAndIncreaseEventLog
        AskAndInstallPrinter
        AskAndIsFilled
        AskAndMessagebox
        AskAndMessageLength
        AskAndMultipleFound
        AskAndNodeToNode
        AskAndObsoleteWarning
        AskAndOutputboxMessage
        AskAndProhibit
        AskAndReg
        AskAndSubnet
        AskAndTooManyFound
        AskAndTutorial
        AttributeAndSet
        BulkAndFillColumn
        BulkAndFillEmptyCells
        BulkAndPrefixColumn
        BulkAndReplaceColumn
        BulkAndSuffixColumn
        BulkImportAndComputerFromFile
        BulkImportAndContactFromFile
        BulkImportAndGroupFromFile
        BulkImportAndOUFromFile
        BulkImportAndUserFromFile
        BulkModifyAndComputerFromFile
        BulkModifyAndComputerObject
        BulkModifyAndComputerObjects
        BulkModifyAndContactFromFile
        BulkModifyAndContactObject
        BulkModifyAndContactObjects
        BulkModifyAndGroupFromFile
        BulkModifyAndGroupObject
        BulkModifyAndGroupObjects
        BulkModifyAndOUFromFile
        BulkModifyAndOUObject
        BulkModifyAndOUObjects
        BulkModifyAndUserFromFile
        BulkModifyAndUserObject
        BulkModifyAndUserObjects
        CheckForUpdateAndCheck
        ColumnsAndAddColumns
        ColumnsAndFindAdColumn
        CompareAndEffMembers
        CopyToAndCopyToComputer
        CurUserAndLog
        DialogAndSDependencies
        DrawAndMemberOfs
        DrawAndmembers
        DrawAndmembersIncFDomains
        EnterAndAddMem
        EnterAndAddObjects
        EnterAndAddPrinter
        EnterAndAddPrinterDirect
        EnterAndAddProcess
        EnterAndAdMove
        EnterAndChangeCommandLine
        EnterAndChangeLog
        EnterAndChangeUNC
        EnterAndConnectToRemoteFileSystem
        EnterAndConToDomain
        EnterAndDeleteObject
        EnterAndDeleteService
        EnterAndDrawBoxMember
        EnterAndDrawBoxMemberOf
        EnterAndDrawboxToBitmap
        EnterAndDrawMembers
        EnterAndDrawMemberships
        EnterAndDrawMembersIncFDomains
        EnterAndDropOnLitem
        EnterAndDropOnNode
        EnterAndFindInAcls
        EnterAndFindInCommandLine
        EnterAndFindInDraw
        EnterAndFindPathToExe
        EnterAndGroupAddOther
        EnterAndListviewToBitmap
        EnterAndMakeMem
        EnterAndOtherAddGroup
        EnterAndOtherMemOf
        EnterAndPassword
        EnterAndPrinters
        EnterAndPrintersAddOnly
        EnterAndPushProcess
        EnterAndSameMemOf
        EnterAndTreeviewToBitmap
        EnterAndusersandgroups
        EnterAndWin32_BaseService
        EnterAndWin32_Process
        EnterAndWin32_Service
        EnterAndWmiCreds
        EventviewerAndAll
        EventViewerAndClear
        EventViewerAndDelete
        EventViewerAndEventCopy
        EventViewerAndFind
        EventViewerAndFindInEvent
        EventViewerAndMerge
        EventViewerAndOpenEvent
        EventViewerAndRollbackFromButton
        EventViewerAndRollbackFromOutputBox
        EventViewerAndUndoRollbackFromButton
        ExchangeAndCondition
        ExchangeAndCreate
        ExchangeAndCreateFromMenu
        ExchangeAndCreateNew
        ExchangeAndCreateNewContact
        ExchangeAndCustomAttributes
        ExchangeAndDelete
        ExchangeAndDeleteFromMenu
        ExchangeAndDeliveryOptions
        ExchangeAndDeliveryRestrictions
        ExchangeAndEdit
        ExchangeAndIlsSettings
        ExchangeAndLdapAndExchangeFilter
        ExchangeAndModify
        ExchangeAndNew
        ExchangeAndNewContact
        ExchangeAndOpenExchange
        ExchangeAndOpenFromMenu
        ExchangeAndPreview
        ExchangeAndStorageLimits
        FileSystemAndSharingChangeMultipleHomeShare
        FileSystemAndSharingChangeMultipleProfileShare
        FileSystemAndSharingChangeSharePermissions
        FileSystemAndSharingDelSubs
        FileSystemAndSharingListHomeProps
        FileSystemAndSharingListHomePropsMenu
        FileSystemAndSharingListProfileProps
        FileSystemAndSharingListProfilePropsMenu
        FileSystemAndSharingShareDir
        FileSystemAndSharingShareDirHome
        FileSystemAndSharingShareDirProfile
        FileSystemAndSharingSharePermissions
        FileSystemAndSharingShareSubs
        FilterAndExtendfilter
        FolderAndHomeDirectory
        FolderAndObsoleteHomes
        FolderAndObsoleteProfiles
        FolderAndProfilePath
        FsSecAndAddRight
        FsSecAndChange
        FsSecAndChangeFromMenu
        FsSecAndCopyObjectToObject
        FsSecAndCopyRuleToObject
        FsSecAndEditRight
        GetAdAclsAndAclactivedirectory
        GetFsAclsAndAclFileSystem
        GroupConvertAndConvert
        HelpAndAdd
        HelpAndEdit
        HelpAndOpenHelp
        LicenseAndBuy
        LicenseAndEnter
        LicenseAndJoin
        LicenseAndReminder
        LicenseAndShowAll
        LicenseAndTerms
        ListAllAndDelObject
        ListAllAndDisMemWithOrigin
        ListAllAndEffDisMemOf
        ListAllAndEffMembers
        ListAllAndEffMemOf
        ListAllAndEffMemsInclude
        ListAllAndEffSecMemOf
        ListAllAndList
        ListAllAndMemWithOrigin
        ListAllAndNewWindow
        ListAllAndPolicies
        ListAllAndPrinters
        ListAllAndProfiles
        ListAllAndSecMemWithOrigin
        LoadAndFrLitemsToBulk
        LoadAndListview
        LoadGetAdAclsAndLoadAclactivedirectory
        LoadGetFsAclsAndLoadAclFileSystem
        MembershipADAndMember
        MembershipADAndMemberOf
        MembershipSamAndGroups
        MembershipSamAndMembers
        NewWindowAndFromItems
        NewWindowAndFromMenuBalk
        NoShowAndAdFound
        NoShowAndDelFound
        NoShowAndListRollBack
        NoShowAndPickPath
        NoShowAndTerms
        ObsoleteAndSelect
        OutputboxAndCopy
        OutputBoxAndTestRun
        PickAndBaseDN
        PickAndEntryPoint
        ProfileAndConvert
        ProfileAndCreate
        ProfileAndCreateFromTreeview
        ProfileAndProps
        PropertiesAdAndCreateComputer
        PropertiesAdAndCreateContact
        PropertiesAdAndCreateDynamicDisList
        PropertiesAdAndCreateGroup
        PropertiesAdAndCreateOU
        PropertiesAdAndCreateUser
        PropertiesAdAndDelObject
        PropertiesAdAndProps
        PropertiesAdAndRename
        PropertiesAndLine
        PropertiesSamAndCreateLocalGroup
        PropertiesSamAndCreateLocalUser
        PropertiesSamAndProps
        PropertiesSamAndRename
        PropertiesWMIAndWIN32_BaseService
        PropertiesWMIAndWIN32_Service
        RemoteAndProcessHistory
        RemoteAndRemoteDesktop
        RemoteAndUsersandGroups
        RemoteAndUsersAndGroupsFromMenu
        RemoteAndWin32_BaseService
        RemoteAndWin32_Process
        RemoteAndWin32_Service
        RemoteDesktopAndChangeServices
        RemoteDesktopAndDistributeServices
        RemoteDesktopAndFileWindow
        RemoteDesktopAndRemoveServices
        RemoteDesktopAndUploadFiles
        RemoteDesktopConfirmDownload
        RemoteDesktopConfirmUpload
        SchemaAndAllAttributes
        SchemaAndAllClasses
        SchemaAndAllExtendedRights
        SearchAdAndManager
        SearchAdAndMenu
        SearchAdAndRDPcomputers
        SearchAdAndRDPusers
        SearchAdAndSecurityAddObject
        SearchAdAndSecurityCopyObject
        SearchAdAndSecurityCopyRule
        SearchAdAndSecurityReplaceObject
        SearchAdAndSecurityReplaceRule
        SearchAdAndShareUsers
        SearchAdAndSidHistory
        SearchAdAndToolstrip
        SecurityAndAddRight
        SecurityAndChange
        SecurityAndChangeFromMenu
        SecurityAndCopyObjectToObject
        SecurityAndCopyRuleToObject
        SecurityAndEditRight
        SettingsAndSettings
        SidHistoryAndSidHistory
        StartAndChangeRCPService
        StartAndControlDesktop
        StartAndRemoteDesktop
        StartAndRemoteDesktopDistribute
        StartAndRemoteDesktopIcon
        StartAndRemoteDesktopInstall
        StartAndRemoteDesktopPorts
        ThreadedAndActiveComputer
        ThreadedAndActiveUser
        ThreadedAndAddToLocalGroup
        ThreadedAndAllComputer
        ThreadedAndAllContact
        ThreadedAndAllDynList
        ThreadedAndAllGroup
        ThreadedAndAllOU
        ThreadedAndAllUser
        ThreadedAndChangePasswordFromScan
        ThreadedAndCrissCross
        ThreadedAndCurrentUser
        ThreadedAndCurUsers
        ThreadedAndDeleteFromScan
        ThreadedAndDisabledComputer
        ThreadedAndDisabledUser
        ThreadedAndDisableFromScan
        ThreadedAndEmpty
        ThreadedAndEnableFromScan
        ThreadedAndEnaDisFromScan
        ThreadedAndLastLogonComputer
        ThreadedAndLastLogonUser
        ThreadedAndLogoff
        ThreadedAndMakeLocalUserMember
        ThreadedAndNameSet
        ThreadedAndObsoleteComputer
        ThreadedAndObsoleteUser
        ThreadedAndPasswordSet
        ThreadedAndPing
        ThreadedAndRemoveFromLocalGroup
        ThreadedAndRemoveLocalUserFromGroup
        ThreadedAndRestart
        ThreadedAndScanActiveComputer
        ThreadedAndScanActiveUser
        ThreadedAndScanallComputer
        ThreadedAndScanallContact
        ThreadedAndScanallDynlist
        ThreadedAndScanallGroup
        ThreadedAndScanallOU
        ThreadedAndScanallUser
        ThreadedAndScanCrissCross
        ThreadedAndScanDisabledComputer
        ThreadedAndScanDisabledUser
        ThreadedAndScanEmpty
        ThreadedAndScanLastLogonComputer
        ThreadedAndScanLastLogonUser
        ThreadedAndScanLocalGroup
        ThreadedAndScanLocalUser
        ThreadedAndScanObsoleteComputer
        ThreadedAndScanObsoleteUser
        ThreadedAndScanProcess
        ThreadedAndScanService
        ThreadedAndSendDesktopMessage
        ThreadedAndShutdown
        ToolAdBulk
        ToolAduc
        ToolCurrentUser
        ToolGetAcls
        ToolHelpDesk
        ToolPrint
        ToolScan
        TutorialAndAdd
        TutorialAndEdit
        TutorialAndOpenTutorial
        TwoListsAndPrinters
        TwoListsAndPrintersAddOnly
        WriteProcessToReg
        ThreadedAndComputerInfo
        SearchAdAndFind
        ThreadedAndFindAndReplace
        SearchAdAndMergeViewers
        SearchAdAndPrinters
        SearchAdAndRDPicon
        SearchAdAndSecurityOwner
        SearchAdAndSecurityEditObject
        SearchAdAndSecurityChangeObject
        SearchAdAndMember
        SearchAdAndMemberOf
        SearchAdAndSamMembers
        SearchAdAndSamGroups
        SearchAdAndExchangeModify
        SearchAdAndExchangeAdd
        SearchAdAndExchangeRestrictions
    End Enum

    ''' <summary>
    ''' The key texts are read at every call, through the same PrimaryStrings fields the openers
    ''' pass, so a kind always follows the current value of its key. Text001 to Text007 open the
    ''' first window of the seven tool editions, in edition order (AducPlus, GetACLs, AD_Bulk,
    ''' Find_Current_User, network scanner, helpdesk, print).
    ''' </summary>
    Private Shared Function KindOfKey(ByVal sKey As String) As Kind
        If String.IsNullOrEmpty(sKey) Then Return Kind.None
        Select Case sKey
            Case AppGlobals.PrimaryStrings.Text001 : Return Kind.ToolAduc
            Case AppGlobals.PrimaryStrings.Text002 : Return Kind.ToolGetAcls
            Case AppGlobals.PrimaryStrings.Text003 : Return Kind.ToolAdBulk
            Case AppGlobals.PrimaryStrings.Text004 : Return Kind.ToolCurrentUser
            Case AppGlobals.PrimaryStrings.Text005 : Return Kind.ToolScan
            Case AppGlobals.PrimaryStrings.Text006 : Return Kind.ToolHelpDesk
            Case AppGlobals.PrimaryStrings.Text007 : Return Kind.ToolPrint
            Case AppGlobals.PrimaryStrings.Text009 : Return Kind.BulkImportAndUserFromFile
            Case AppGlobals.PrimaryStrings.Text010 : Return Kind.BulkImportAndGroupFromFile
            Case AppGlobals.PrimaryStrings.Text011 : Return Kind.BulkImportAndComputerFromFile
            Case AppGlobals.PrimaryStrings.Text012 : Return Kind.BulkImportAndContactFromFile
            Case AppGlobals.PrimaryStrings.Text013 : Return Kind.BulkImportAndOUFromFile
            Case AppGlobals.PrimaryStrings.Text014 : Return Kind.BulkModifyAndUserFromFile
            Case AppGlobals.PrimaryStrings.Text015 : Return Kind.BulkModifyAndGroupFromFile
            Case AppGlobals.PrimaryStrings.Text016 : Return Kind.BulkModifyAndComputerFromFile
            Case AppGlobals.PrimaryStrings.Text017 : Return Kind.BulkModifyAndContactFromFile
            Case AppGlobals.PrimaryStrings.Text018 : Return Kind.BulkModifyAndOUFromFile
            Case AppGlobals.PrimaryStrings.Text019 : Return Kind.BulkModifyAndUserObjects
            Case AppGlobals.PrimaryStrings.Text020 : Return Kind.BulkModifyAndGroupObjects
            Case AppGlobals.PrimaryStrings.Text021 : Return Kind.BulkModifyAndComputerObjects
            Case AppGlobals.PrimaryStrings.Text022 : Return Kind.BulkModifyAndContactObjects
            Case AppGlobals.PrimaryStrings.Text023 : Return Kind.BulkModifyAndOUObjects
            Case AppGlobals.PrimaryStrings.Text024 : Return Kind.BulkModifyAndUserObject
            Case AppGlobals.PrimaryStrings.Text025 : Return Kind.BulkModifyAndGroupObject
            Case AppGlobals.PrimaryStrings.Text026 : Return Kind.BulkModifyAndComputerObject
            Case AppGlobals.PrimaryStrings.Text027 : Return Kind.BulkModifyAndContactObject
            Case AppGlobals.PrimaryStrings.Text028 : Return Kind.BulkModifyAndOUObject
            Case AppGlobals.PrimaryStrings.Text029 : Return Kind.ThreadedAndCurrentUser
            Case AppGlobals.PrimaryStrings.Text030 : Return Kind.ThreadedAndCurUsers
            Case AppGlobals.PrimaryStrings.Text031 : Return Kind.ThreadedAndComputerInfo
            Case AppGlobals.PrimaryStrings.Text032 : Return Kind.ThreadedAndPing
            Case AppGlobals.PrimaryStrings.Text033 : Return Kind.ThreadedAndShutdown
            Case AppGlobals.PrimaryStrings.Text034 : Return Kind.ThreadedAndRestart
            Case AppGlobals.PrimaryStrings.Text035 : Return Kind.ThreadedAndLogoff
            Case AppGlobals.PrimaryStrings.Text036 : Return Kind.ProfileAndProps
            Case AppGlobals.PrimaryStrings.Text037 : Return Kind.ThreadedAndScanLocalGroup
            Case AppGlobals.PrimaryStrings.Text038 : Return Kind.ThreadedAndScanLocalUser
            Case AppGlobals.PrimaryStrings.Text039 : Return Kind.ThreadedAndScanallUser
            Case AppGlobals.PrimaryStrings.Text040 : Return Kind.ThreadedAndScanallComputer
            Case AppGlobals.PrimaryStrings.Text041 : Return Kind.ThreadedAndScanallGroup
            Case AppGlobals.PrimaryStrings.Text042 : Return Kind.ThreadedAndScanallContact
            Case AppGlobals.PrimaryStrings.Text043 : Return Kind.ThreadedAndScanallOU
            Case AppGlobals.PrimaryStrings.Text044 : Return Kind.ThreadedAndScanallDynlist
            Case AppGlobals.PrimaryStrings.Text045 : Return Kind.ThreadedAndLastLogonUser
            Case AppGlobals.PrimaryStrings.Text046 : Return Kind.ThreadedAndLastLogonComputer
            Case AppGlobals.PrimaryStrings.Text047 : Return Kind.ThreadedAndScanLastLogonUser
            Case AppGlobals.PrimaryStrings.Text048 : Return Kind.ThreadedAndScanLastLogonComputer
            Case AppGlobals.PrimaryStrings.Text049 : Return Kind.ThreadedAndAllUser
            Case AppGlobals.PrimaryStrings.Text050 : Return Kind.ThreadedAndAllComputer
            Case AppGlobals.PrimaryStrings.Text051 : Return Kind.ThreadedAndAllGroup
            Case AppGlobals.PrimaryStrings.Text052 : Return Kind.ThreadedAndAllContact
            Case AppGlobals.PrimaryStrings.Text053 : Return Kind.ThreadedAndAllOU
            Case AppGlobals.PrimaryStrings.Text054 : Return Kind.ThreadedAndAllDynList
            Case AppGlobals.PrimaryStrings.Text055 : Return Kind.ThreadedAndScanActiveUser
            Case AppGlobals.PrimaryStrings.Text056 : Return Kind.ThreadedAndScanActiveComputer
            Case AppGlobals.PrimaryStrings.Text057 : Return Kind.ThreadedAndActiveUser
            Case AppGlobals.PrimaryStrings.Text058 : Return Kind.ThreadedAndActiveComputer
            Case AppGlobals.PrimaryStrings.Text059 : Return Kind.ThreadedAndScanObsoleteUser
            Case AppGlobals.PrimaryStrings.Text060 : Return Kind.ThreadedAndScanObsoleteComputer
            Case AppGlobals.PrimaryStrings.Text061 : Return Kind.ThreadedAndObsoleteUser
            Case AppGlobals.PrimaryStrings.Text062 : Return Kind.ThreadedAndObsoleteComputer
            Case AppGlobals.PrimaryStrings.Text063 : Return Kind.ThreadedAndScanDisabledUser
            Case AppGlobals.PrimaryStrings.Text064 : Return Kind.ThreadedAndScanDisabledComputer
            Case AppGlobals.PrimaryStrings.Text065 : Return Kind.ThreadedAndDisabledUser
            Case AppGlobals.PrimaryStrings.Text066 : Return Kind.ThreadedAndDisabledComputer
            Case AppGlobals.PrimaryStrings.Text067 : Return Kind.ThreadedAndAddToLocalGroup
            Case AppGlobals.PrimaryStrings.Text068 : Return Kind.ThreadedAndRemoveFromLocalGroup
            Case AppGlobals.PrimaryStrings.Text069 : Return Kind.ThreadedAndMakeLocalUserMember
            Case AppGlobals.PrimaryStrings.Text070 : Return Kind.ThreadedAndRemoveLocalUserFromGroup
            Case AppGlobals.PrimaryStrings.Text071 : Return Kind.ThreadedAndSendDesktopMessage
            Case AppGlobals.PrimaryStrings.Text072 : Return Kind.PropertiesSamAndCreateLocalUser
            Case AppGlobals.PrimaryStrings.Text073 : Return Kind.PropertiesSamAndCreateLocalGroup
            Case AppGlobals.PrimaryStrings.Text074 : Return Kind.PropertiesSamAndProps
            Case AppGlobals.PrimaryStrings.Text075 : Return Kind.PropertiesSamAndRename
            Case AppGlobals.PrimaryStrings.Text076 : Return Kind.PropertiesAdAndCreateUser
            Case AppGlobals.PrimaryStrings.Text077 : Return Kind.PropertiesAdAndCreateGroup
            Case AppGlobals.PrimaryStrings.Text078 : Return Kind.PropertiesAdAndCreateComputer
            Case AppGlobals.PrimaryStrings.Text079 : Return Kind.PropertiesAdAndCreateContact
            Case AppGlobals.PrimaryStrings.Text080 : Return Kind.PropertiesAdAndCreateOU
            Case AppGlobals.PrimaryStrings.Text081 : Return Kind.PropertiesAdAndCreateDynamicDisList
            Case AppGlobals.PrimaryStrings.Text082 : Return Kind.PropertiesAdAndProps
            Case AppGlobals.PrimaryStrings.Text083 : Return Kind.PropertiesAdAndRename
            Case AppGlobals.PrimaryStrings.Text084 : Return Kind.PropertiesAdAndDelObject
            Case AppGlobals.PrimaryStrings.Text085 : Return Kind.ListAllAndDelObject
            Case AppGlobals.PrimaryStrings.Text086 : Return Kind.EnterAndConnectToRemoteFileSystem
            Case AppGlobals.PrimaryStrings.Text087 : Return Kind.EnterAndOtherMemOf
            Case AppGlobals.PrimaryStrings.Text088 : Return Kind.EnterAndSameMemOf
            Case AppGlobals.PrimaryStrings.Text089 : Return Kind.EnterAndGroupAddOther
            Case AppGlobals.PrimaryStrings.Text090 : Return Kind.EnterAndOtherAddGroup
            Case AppGlobals.PrimaryStrings.Text091 : Return Kind.EnterAndConToDomain
            Case AppGlobals.PrimaryStrings.Text092 : Return Kind.EnterAndMakeMem
            Case AppGlobals.PrimaryStrings.Text093 : Return Kind.EnterAndAddMem
            Case AppGlobals.PrimaryStrings.Text094 : Return Kind.EnterAndWmiCreds
            Case AppGlobals.PrimaryStrings.Text095 : Return Kind.GetFsAclsAndAclFileSystem
            Case AppGlobals.PrimaryStrings.Text096 : Return Kind.LoadAndListview
            Case AppGlobals.PrimaryStrings.Text097 : Return Kind.LoadAndFrLitemsToBulk
            Case AppGlobals.PrimaryStrings.Text098 : Return Kind.ExchangeAndOpenFromMenu
            Case AppGlobals.PrimaryStrings.Text099 : Return Kind.ExchangeAndCreateFromMenu
            Case AppGlobals.PrimaryStrings.Text100 : Return Kind.ExchangeAndDeleteFromMenu
            Case AppGlobals.PrimaryStrings.Text101 : Return Kind.ExchangeAndEdit
            Case AppGlobals.PrimaryStrings.Text102 : Return Kind.HelpAndAdd
            Case AppGlobals.PrimaryStrings.Text103 : Return Kind.TutorialAndAdd
            Case AppGlobals.PrimaryStrings.Text104 : Return Kind.HelpAndEdit
            Case AppGlobals.PrimaryStrings.Text105 : Return Kind.TutorialAndEdit
            Case AppGlobals.PrimaryStrings.Text106 : Return Kind.HelpAndOpenHelp
            Case AppGlobals.PrimaryStrings.Text107 : Return Kind.TutorialAndOpenTutorial
            Case AppGlobals.PrimaryStrings.Text108 : Return Kind.SearchAdAndFind
            Case AppGlobals.PrimaryStrings.Text109 : Return Kind.EventViewerAndFind
            Case AppGlobals.PrimaryStrings.Text110 : Return Kind.BulkAndFillColumn
            Case AppGlobals.PrimaryStrings.Text111 : Return Kind.BulkAndPrefixColumn
            Case AppGlobals.PrimaryStrings.Text112 : Return Kind.BulkAndSuffixColumn
            Case AppGlobals.PrimaryStrings.Text113 : Return Kind.BulkAndReplaceColumn
            Case AppGlobals.PrimaryStrings.Text114 : Return Kind.BulkAndFillEmptyCells
            Case AppGlobals.PrimaryStrings.Text115 : Return Kind.SchemaAndAllAttributes
            Case AppGlobals.PrimaryStrings.Text116 : Return Kind.SchemaAndAllClasses
            Case AppGlobals.PrimaryStrings.Text117 : Return Kind.SchemaAndAllExtendedRights
            Case AppGlobals.PrimaryStrings.Text118 : Return Kind.ListAllAndEffMemOf
            Case AppGlobals.PrimaryStrings.Text119 : Return Kind.ListAllAndEffSecMemOf
            Case AppGlobals.PrimaryStrings.Text120 : Return Kind.ListAllAndEffDisMemOf
            Case AppGlobals.PrimaryStrings.Text121 : Return Kind.ListAllAndMemWithOrigin
            Case AppGlobals.PrimaryStrings.Text122 : Return Kind.ListAllAndSecMemWithOrigin
            Case AppGlobals.PrimaryStrings.Text123 : Return Kind.ListAllAndDisMemWithOrigin
            Case AppGlobals.PrimaryStrings.Text124 : Return Kind.ListAllAndEffMembers
            Case AppGlobals.PrimaryStrings.Text125 : Return Kind.ListAllAndEffMemsInclude
            Case AppGlobals.PrimaryStrings.Text126 : Return Kind.ListAllAndPolicies
            Case AppGlobals.PrimaryStrings.Text127 : Return Kind.AccessTokenAndAccessTokenRoot
            Case AppGlobals.PrimaryStrings.Text128 : Return Kind.GroupConvertAndConvert
            Case AppGlobals.PrimaryStrings.Text129 : Return Kind.ProfileAndConvert
            Case AppGlobals.PrimaryStrings.Text130 : Return Kind.ProfileAndCreate
            Case AppGlobals.PrimaryStrings.Text131 : Return Kind.ListAllAndProfiles
            Case AppGlobals.PrimaryStrings.Text132 : Return Kind.EventViewerAndFindInEvent
            Case AppGlobals.PrimaryStrings.Text133 : Return Kind.LicenseAndEnter
            Case AppGlobals.PrimaryStrings.Text134 : Return Kind.LicenseAndTerms
            Case AppGlobals.PrimaryStrings.Text135 : Return Kind.LicenseAndBuy
            Case AppGlobals.PrimaryStrings.Text136 : Return Kind.LicenseAndJoin
            Case AppGlobals.PrimaryStrings.Text137 : Return Kind.ExchangeAndCreate
            Case AppGlobals.PrimaryStrings.Text138 : Return Kind.TwoListsAndPrintersAddOnly
            Case AppGlobals.PrimaryStrings.Text139 : Return Kind.EnterAndPrintersAddOnly
            Case AppGlobals.PrimaryStrings.Text140 : Return Kind.ListAllAndList
            Case AppGlobals.PrimaryStrings.Text141 : Return Kind.ListAllAndPrinters
            Case AppGlobals.PrimaryStrings.Text142 : Return Kind.TwoListsAndPrinters
            Case AppGlobals.PrimaryStrings.Text143 : Return Kind.EnterAndPrinters
            Case AppGlobals.PrimaryStrings.Text144 : Return Kind.RemoteAndUsersAndGroupsFromMenu
            Case AppGlobals.PrimaryStrings.Text145 : Return Kind.EnterAndDeleteObject
            Case AppGlobals.PrimaryStrings.Text146 : Return Kind.EnterAndAdMove
            Case AppGlobals.PrimaryStrings.Text147 : Return Kind.ThreadedAndChangePasswordFromScan
            Case AppGlobals.PrimaryStrings.Text148 : Return Kind.ThreadedAndScanCrissCross
            Case AppGlobals.PrimaryStrings.Text149 : Return Kind.ThreadedAndScanEmpty
            Case AppGlobals.PrimaryStrings.Text150 : Return Kind.ThreadedAndEmpty
            Case AppGlobals.PrimaryStrings.Text151 : Return Kind.ThreadedAndScanService
            Case AppGlobals.PrimaryStrings.Text152 : Return Kind.ThreadedAndScanProcess
            Case AppGlobals.PrimaryStrings.Text153 : Return Kind.ThreadedAndPasswordSet
            Case AppGlobals.PrimaryStrings.Text154 : Return Kind.ThreadedAndNameSet
            Case AppGlobals.PrimaryStrings.Text155 : Return Kind.ThreadedAndCrissCross
            Case AppGlobals.PrimaryStrings.Text156 : Return Kind.ThreadedAndFindAndReplace
            Case AppGlobals.PrimaryStrings.Text157 : Return Kind.ThreadedAndDeleteFromScan
            Case AppGlobals.PrimaryStrings.Text158 : Return Kind.ThreadedAndEnableFromScan
            Case AppGlobals.PrimaryStrings.Text159 : Return Kind.ThreadedAndDisableFromScan
            Case AppGlobals.PrimaryStrings.Text160 : Return Kind.ThreadedAndEnaDisFromScan
            Case AppGlobals.PrimaryStrings.Text161 : Return Kind.EnterAndPassword
            Case AppGlobals.PrimaryStrings.Text162 : Return Kind.EnterAndFindPathToExe
            Case AppGlobals.PrimaryStrings.Text163 : Return Kind.EnterAndFindInCommandLine
            Case AppGlobals.PrimaryStrings.Text164 : Return Kind.FsSecAndChange
            Case AppGlobals.PrimaryStrings.Text165 : Return Kind.SecurityAndChange
            Case AppGlobals.PrimaryStrings.Text166 : Return Kind.SettingsAndSettings
            Case AppGlobals.PrimaryStrings.Text167 : Return Kind.EventviewerAndAll
            Case AppGlobals.PrimaryStrings.Text168 : Return Kind.EventViewerAndClear
            Case AppGlobals.PrimaryStrings.Text169 : Return Kind.EventViewerAndDelete
            Case AppGlobals.PrimaryStrings.Text170 : Return Kind.EventViewerAndMerge
            Case AppGlobals.PrimaryStrings.Text171 : Return Kind.EnterAndListviewToBitmap
            Case AppGlobals.PrimaryStrings.Text172 : Return Kind.EnterAndTreeviewToBitmap
            Case AppGlobals.PrimaryStrings.Text173 : Return Kind.AboutAndMe
            Case AppGlobals.PrimaryStrings.Text174 : Return Kind.SearchAdAndMergeViewers
            Case AppGlobals.PrimaryStrings.Text175 : Return Kind.RemoteAndProcessHistory
            Case AppGlobals.PrimaryStrings.Text176 : Return Kind.GetAdAclsAndAclactivedirectory
            Case AppGlobals.PrimaryStrings.Text177 : Return Kind.FolderAndObsoleteHomes
            Case AppGlobals.PrimaryStrings.Text178 : Return Kind.FolderAndObsoleteProfiles
            Case AppGlobals.PrimaryStrings.Text179 : Return Kind.SecurityAndChangeFromMenu
            Case AppGlobals.PrimaryStrings.Text180 : Return Kind.AttributeAndSet
            Case AppGlobals.PrimaryStrings.Text181 : Return Kind.EventViewerAndOpenEvent
            Case AppGlobals.PrimaryStrings.Text182 : Return Kind.EnterAndPushProcess
            Case AppGlobals.PrimaryStrings.Text183 : Return Kind.EnterAndDeleteService
            Case AppGlobals.PrimaryStrings.Text184 : Return Kind.EnterAndWin32_Service
            Case AppGlobals.PrimaryStrings.Text185 : Return Kind.EnterAndWin32_Process
            Case AppGlobals.PrimaryStrings.Text186 : Return Kind.EnterAndWin32_BaseService
            Case AppGlobals.PrimaryStrings.Text187 : Return Kind.EnterAndusersandgroups
            Case AppGlobals.PrimaryStrings.Text188 : Return Kind.EnterAndAddPrinter
            Case AppGlobals.PrimaryStrings.Text189 : Return Kind.EnterAndChangeUNC
            Case AppGlobals.PrimaryStrings.Text190 : Return Kind.EnterAndFindInAcls
            Case AppGlobals.PrimaryStrings.Text191 : Return Kind.RemoteAndWin32_Service
            Case AppGlobals.PrimaryStrings.Text192 : Return Kind.RemoteAndWin32_BaseService
            Case AppGlobals.PrimaryStrings.Text193 : Return Kind.RemoteAndUsersandGroups
            Case AppGlobals.PrimaryStrings.Text194 : Return Kind.RemoteAndWin32_Process
            Case AppGlobals.PrimaryStrings.Text195 : Return Kind.ColumnsAndAddColumns
            Case AppGlobals.PrimaryStrings.Text196 : Return Kind.NewWindowAndFromItems
            Case AppGlobals.PrimaryStrings.Text197 : Return Kind.FsSecAndChangeFromMenu
            Case AppGlobals.PrimaryStrings.Text198 : Return Kind.SearchAdAndPrinters
            Case AppGlobals.PrimaryStrings.Text199 : Return Kind.SearchAdAndRDPicon
            Case AppGlobals.PrimaryStrings.Text200 : Return Kind.CheckForUpdateAndCheck
            Case AppGlobals.PrimaryStrings.Text201 : Return Kind.PickAndEntryPoint
            Case AppGlobals.PrimaryStrings.Text202 : Return Kind.PickAndBaseDN
            Case AppGlobals.PrimaryStrings.Text203 : Return Kind.ExchangeAndOpenExchange
            Case AppGlobals.PrimaryStrings.Text204 : Return Kind.ExchangeAndCondition
            Case AppGlobals.PrimaryStrings.Text205 : Return Kind.ExchangeAndLdapAndExchangeFilter
            Case AppGlobals.PrimaryStrings.Text206 : Return Kind.ExchangeAndDeliveryRestrictions
            Case AppGlobals.PrimaryStrings.Text207 : Return Kind.ExchangeAndDeliveryOptions
            Case AppGlobals.PrimaryStrings.Text208 : Return Kind.ExchangeAndStorageLimits
            Case AppGlobals.PrimaryStrings.Text209 : Return Kind.ExchangeAndDelete
            Case AppGlobals.PrimaryStrings.Text210 : Return Kind.ExchangeAndCustomAttributes
            Case AppGlobals.PrimaryStrings.Text211 : Return Kind.ExchangeAndIlsSettings
            Case AppGlobals.PrimaryStrings.Text212 : Return Kind.ExchangeAndNew
            Case AppGlobals.PrimaryStrings.Text213 : Return Kind.ExchangeAndPreview
            Case AppGlobals.PrimaryStrings.Text214 : Return Kind.ExchangeAndModify
            Case AppGlobals.PrimaryStrings.Text215 : Return Kind.ExchangeAndCreateNew
            Case AppGlobals.PrimaryStrings.Text216 : Return Kind.ExchangeAndCreateNewContact
            Case AppGlobals.PrimaryStrings.Text217 : Return Kind.ExchangeAndNewContact
            Case AppGlobals.PrimaryStrings.Text218 : Return Kind.LicenseAndShowAll
            Case AppGlobals.PrimaryStrings.Text219 : Return Kind.EventViewerAndEventCopy
            Case AppGlobals.PrimaryStrings.Text220 : Return Kind.EnterAndChangeLog
            Case AppGlobals.PrimaryStrings.Text222 : Return Kind.ColumnsAndFindAdColumn
            Case AppGlobals.PrimaryStrings.Text223 : Return Kind.OutputboxAndCopy
            Case AppGlobals.PrimaryStrings.Text224 : Return Kind.EnterAndDropOnLitem
            Case AppGlobals.PrimaryStrings.Text225 : Return Kind.SearchAdAndManager
            Case AppGlobals.PrimaryStrings.Text226 : Return Kind.MembershipADAndMember
            Case AppGlobals.PrimaryStrings.Text227 : Return Kind.MembershipADAndMemberOf
            Case AppGlobals.PrimaryStrings.Text228 : Return Kind.MembershipSamAndMembers
            Case AppGlobals.PrimaryStrings.Text229 : Return Kind.MembershipSamAndGroups
            Case AppGlobals.PrimaryStrings.Text230 : Return Kind.SidHistoryAndSidHistory
            Case AppGlobals.PrimaryStrings.Text231 : Return Kind.FolderAndHomeDirectory
            Case AppGlobals.PrimaryStrings.Text232 : Return Kind.FolderAndProfilePath
            Case AppGlobals.PrimaryStrings.Text233 : Return Kind.OutputBoxAndTestRun
            Case AppGlobals.PrimaryStrings.Text234 : Return Kind.EnterAndAddPrinterDirect
            Case AppGlobals.PrimaryStrings.Text235 : Return Kind.DialogAndSDependencies
            Case AppGlobals.PrimaryStrings.Text236 : Return Kind.CopyToAndCopyToComputer
            Case AppGlobals.PrimaryStrings.Text237 : Return Kind.NoShowAndPickPath
            Case AppGlobals.PrimaryStrings.Text238 : Return Kind.EventViewerAndUndoRollbackFromButton
            Case AppGlobals.PrimaryStrings.Text239 : Return Kind.EventViewerAndRollbackFromButton
            Case AppGlobals.PrimaryStrings.Text240 : Return Kind.EventViewerAndRollbackFromOutputBox
            Case AppGlobals.PrimaryStrings.Text241 : Return Kind.SearchAdAndSecurityOwner
            Case AppGlobals.PrimaryStrings.Text242 : Return Kind.SearchAdAndSecurityAddObject
            Case AppGlobals.PrimaryStrings.Text243 : Return Kind.SearchAdAndSecurityCopyObject
            Case AppGlobals.PrimaryStrings.Text244 : Return Kind.SearchAdAndSecurityReplaceObject
            Case AppGlobals.PrimaryStrings.Text245 : Return Kind.SearchAdAndSecurityCopyRule
            Case AppGlobals.PrimaryStrings.Text246 : Return Kind.SearchAdAndSecurityReplaceRule
            Case AppGlobals.PrimaryStrings.Text247 : Return Kind.LoadGetFsAclsAndLoadAclFileSystem
            Case AppGlobals.PrimaryStrings.Text248 : Return Kind.LoadGetAdAclsAndLoadAclactivedirectory
            Case AppGlobals.PrimaryStrings.Text249 : Return Kind.LicenseAndReminder
            Case AppGlobals.PrimaryStrings.Text250 : Return Kind.EnterAndChangeCommandLine
            Case AppGlobals.PrimaryStrings.Text251 : Return Kind.EnterAndAddProcess
            Case AppGlobals.PrimaryStrings.Text252 : Return Kind.EnterAndAddObjects
            Case AppGlobals.PrimaryStrings.Text253 : Return Kind.NoShowAndDelFound
            Case AppGlobals.PrimaryStrings.Text254 : Return Kind.NoShowAndListRollBack
            Case AppGlobals.PrimaryStrings.Text255 : Return Kind.EnterAndDropOnNode
            Case AppGlobals.PrimaryStrings.Text257 : Return Kind.SearchAdAndSecurityEditObject
            Case AppGlobals.PrimaryStrings.Text258 : Return Kind.SecurityAndAddRight
            Case AppGlobals.PrimaryStrings.Text259 : Return Kind.NoShowAndAdFound
            Case AppGlobals.PrimaryStrings.Text260 : Return Kind.SecurityAndCopyObjectToObject
            Case AppGlobals.PrimaryStrings.Text261 : Return Kind.SecurityAndCopyRuleToObject
            Case AppGlobals.PrimaryStrings.Text262 : Return Kind.SecurityAndEditRight
            Case AppGlobals.PrimaryStrings.Text263 : Return Kind.FsSecAndEditRight
            Case AppGlobals.PrimaryStrings.Text264 : Return Kind.FsSecAndAddRight
            Case AppGlobals.PrimaryStrings.Text265 : Return Kind.FsSecAndCopyObjectToObject
            Case AppGlobals.PrimaryStrings.Text266 : Return Kind.FsSecAndCopyRuleToObject
            Case AppGlobals.PrimaryStrings.Text268 : Return Kind.SearchAdAndSidHistory
            Case AppGlobals.PrimaryStrings.Text269 : Return Kind.PropertiesWMIAndWIN32_Service
            Case AppGlobals.PrimaryStrings.Text270 : Return Kind.PropertiesWMIAndWIN32_BaseService
            Case AppGlobals.PrimaryStrings.Text271 : Return Kind.AskAndCopyData
            Case AppGlobals.PrimaryStrings.Text272 : Return Kind.AskAndReg
            Case AppGlobals.PrimaryStrings.Text273 : Return Kind.AskAndInstallPrinter
            Case AppGlobals.PrimaryStrings.Text274 : Return Kind.AskAndAskRules
            Case AppGlobals.PrimaryStrings.Text275 : Return Kind.AskAndProhibit
            Case AppGlobals.PrimaryStrings.Text276 : Return Kind.AskAndMessageLength
            Case AppGlobals.PrimaryStrings.Text277 : Return Kind.AskAndOutputboxMessage
            Case AppGlobals.PrimaryStrings.Text278 : Return Kind.SearchAdAndSecurityChangeObject
            Case AppGlobals.PrimaryStrings.Text279 : Return Kind.SearchAdAndMember
            Case AppGlobals.PrimaryStrings.Text280 : Return Kind.SearchAdAndMemberOf
            Case AppGlobals.PrimaryStrings.Text281 : Return Kind.SearchAdAndSamMembers
            Case AppGlobals.PrimaryStrings.Text282 : Return Kind.SearchAdAndSamGroups
            Case AppGlobals.PrimaryStrings.Text283 : Return Kind.NoShowAndTerms
            Case AppGlobals.PrimaryStrings.Text284 : Return Kind.FilterAndExtendfilter
            Case AppGlobals.PrimaryStrings.Text285 : Return Kind.AskAndClearInheritance
            Case AppGlobals.PrimaryStrings.Text286 : Return Kind.AskAndIncreaseEventLog
            Case AppGlobals.PrimaryStrings.Text287 : Return Kind.AskAndIsFilled
            Case AppGlobals.PrimaryStrings.Text288 : Return Kind.AskAndMultipleFound
            Case AppGlobals.PrimaryStrings.Text289 : Return Kind.AskAndTooManyFound
            Case AppGlobals.PrimaryStrings.Text290 : Return Kind.AskAndNodeToNode
            Case AppGlobals.PrimaryStrings.Text291 : Return Kind.ProfileAndCreateFromTreeview
            Case AppGlobals.PrimaryStrings.Text292 : Return Kind.AskAndTutorial
            Case AppGlobals.PrimaryStrings.Text293 : Return Kind.AskAndObsoleteWarning
            Case AppGlobals.PrimaryStrings.Text294 : Return Kind.AskAndSubnet
            Case AppGlobals.PrimaryStrings.Text295 : Return Kind.SearchAdAndMenu
            Case AppGlobals.PrimaryStrings.Text296 : Return Kind.SearchAdAndToolstrip
            Case AppGlobals.PrimaryStrings.Text297 : Return Kind.SearchAdAndExchangeModify
            Case AppGlobals.PrimaryStrings.Text298 : Return Kind.SearchAdAndExchangeAdd
            Case AppGlobals.PrimaryStrings.Text299 : Return Kind.SearchAdAndExchangeRestrictions
            Case AppGlobals.PrimaryStrings.Text302 : Return Kind.ListAllAndNewWindow
            Case AppGlobals.PrimaryStrings.Text303 : Return Kind.NewWindowAndFromMenuBalk
            Case AppGlobals.PrimaryStrings.Text304 : Return Kind.AskAndMessagebox
            Case AppGlobals.PrimaryStrings.Text305, AppGlobals.PrimaryStrings.Text335 : Return Kind.CurUserAndLog
            Case AppGlobals.PrimaryStrings.Text306 : Return Kind.DrawAndMemberOfs
            Case AppGlobals.PrimaryStrings.Text307 : Return Kind.DrawAndmembers
            Case AppGlobals.PrimaryStrings.Text308 : Return Kind.DrawAndmembersIncFDomains
            Case AppGlobals.PrimaryStrings.Text309 : Return Kind.EnterAndDrawboxToBitmap
            Case AppGlobals.PrimaryStrings.Text310 : Return Kind.EnterAndDrawMemberships
            Case AppGlobals.PrimaryStrings.Text311 : Return Kind.EnterAndDrawMembers
            Case AppGlobals.PrimaryStrings.Text312 : Return Kind.EnterAndDrawMembersIncFDomains
            Case AppGlobals.PrimaryStrings.Text313 : Return Kind.EnterAndFindInDraw
            Case AppGlobals.PrimaryStrings.Text314 : Return Kind.PropertiesAndLine
            Case AppGlobals.PrimaryStrings.Text315 : Return Kind.EnterAndDrawBoxMemberOf
            Case AppGlobals.PrimaryStrings.Text316 : Return Kind.EnterAndDrawBoxMember
            Case AppGlobals.PrimaryStrings.Text317 : Return Kind.StartAndRemoteDesktop
            Case AppGlobals.PrimaryStrings.Text318 : Return Kind.StartAndControlDesktop
            Case AppGlobals.PrimaryStrings.Text319 : Return Kind.RemoteAndRemoteDesktop
            Case AppGlobals.PrimaryStrings.Text320 : Return Kind.CompareAndEffMembers
            Case AppGlobals.PrimaryStrings.Text321 : Return Kind.StartAndChangeRCPService
            Case AppGlobals.PrimaryStrings.Text322 : Return Kind.StartAndRemoteDesktopInstall
            Case AppGlobals.PrimaryStrings.Text323 : Return Kind.StartAndRemoteDesktopIcon
            Case AppGlobals.PrimaryStrings.Text324 : Return Kind.StartAndRemoteDesktopPorts
            Case AppGlobals.PrimaryStrings.Text325 : Return Kind.SearchAdAndRDPusers
            Case AppGlobals.PrimaryStrings.Text326 : Return Kind.SearchAdAndRDPcomputers
            Case AppGlobals.PrimaryStrings.Text327 : Return Kind.ObsoleteAndSelect
            Case AppGlobals.PrimaryStrings.Text328 : Return Kind.RemoteDesktopAndDistributeServices
            Case AppGlobals.PrimaryStrings.Text329 : Return Kind.RemoteDesktopAndChangeServices
            Case AppGlobals.PrimaryStrings.Text330 : Return Kind.RemoteDesktopAndRemoveServices
            Case AppGlobals.PrimaryStrings.Text331 : Return Kind.StartAndRemoteDesktopDistribute
            Case AppGlobals.PrimaryStrings.Text332 : Return Kind.RemoteDesktopAndUploadFiles
            Case AppGlobals.PrimaryStrings.Text333 : Return Kind.RemoteDesktopConfirmUpload
            Case AppGlobals.PrimaryStrings.Text334 : Return Kind.RemoteDesktopConfirmDownload
            Case AppGlobals.PrimaryStrings.Text336 : Return Kind.SearchAdAndShareUsers
            Case AppGlobals.PrimaryStrings.Text337 : Return Kind.AskAndDeleteShare
            Case AppGlobals.PrimaryStrings.Text338 : Return Kind.FileSystemAndSharingListHomePropsMenu
            Case AppGlobals.PrimaryStrings.Text339 : Return Kind.FileSystemAndSharingListProfilePropsMenu
            Case AppGlobals.PrimaryStrings.Text340 : Return Kind.FileSystemAndSharingListHomeProps
            Case AppGlobals.PrimaryStrings.Text341 : Return Kind.FileSystemAndSharingListProfileProps
            Case AppGlobals.PrimaryStrings.Text342 : Return Kind.FileSystemAndSharingShareDir
            Case AppGlobals.PrimaryStrings.Text343 : Return Kind.FileSystemAndSharingShareDirHome
            Case AppGlobals.PrimaryStrings.Text344 : Return Kind.FileSystemAndSharingShareDirProfile
            Case AppGlobals.PrimaryStrings.Text345 : Return Kind.FileSystemAndSharingDelSubs
            Case AppGlobals.PrimaryStrings.Text346 : Return Kind.FileSystemAndSharingChangeMultipleHomeShare
            Case AppGlobals.PrimaryStrings.Text347 : Return Kind.FileSystemAndSharingChangeMultipleProfileShare
            Case AppGlobals.PrimaryStrings.Text348 : Return Kind.FileSystemAndSharingShareSubs
            Case AppGlobals.PrimaryStrings.Text349 : Return Kind.FileSystemAndSharingChangeSharePermissions
            Case AppGlobals.PrimaryStrings.Text350 : Return Kind.FileSystemAndSharingSharePermissions
        End Select
        Return Kind.None
    End Function
#End Region
#Region "    Construct    "
    Private ReadOnly mKind As Kind
    Private ReadOnly mName As String
    Private mIsTopMost As Boolean
    Private mIsNoOwner As Boolean

    Public Sub New(ByVal sFormType As String)
        mKind = KindOfKey(sFormType)
        mName = If(mKind = Kind.None, String.Empty, mKind.ToString())
        ' Dialogs start top-most; a search window starts as owner of no child window. Both can be
        ' changed later by the window that holds this type.
        mIsTopMost = IsAsk
        mIsNoOwner = IsSearchAd
    End Sub

    Private Function Iz(ByVal ParamArray sKinds() As Kind) As Boolean
        Return Array.IndexOf(sKinds, mKind) >= 0
    End Function
    Private Function Starts(ByVal sCategory As String) As Boolean
        Return mName.StartsWith(sCategory, StringComparison.Ordinal)
    End Function
    Private Function Ends(ByVal sAction As String) As Boolean
        Return mName.EndsWith(sAction, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The kind's name, e.g. PropertiesAdAndProps; FormHelp opens the help topic whose FormType
    ''' text this name contains. Empty for a key that names no kind.
    ''' </summary>
    Public ReadOnly Property FormTypeAsString As String
        Get
            Return mName
        End Get
    End Property
    Public Property IsTopMost As Boolean
        Get
            Return mIsTopMost
        End Get
        Set(ByVal value As Boolean)
            mIsTopMost = value
        End Set
    End Property
    Public Property IsNoOwner As Boolean
        Get
            Return mIsNoOwner
        End Get
        Set(ByVal value As Boolean)
            mIsNoOwner = value
        End Set
    End Property
#End Region
#Region "    Families and behaviours    "
    ' the first window of each tool edition
    Public ReadOnly Property IsTool As Boolean
        Get
            Return Starts("Tool")
        End Get
    End Property
    ' tree and list side by side, besides ToolAduc
    Public ReadOnly Property IsSplitForm As Boolean
        Get
            Return Iz(Kind.ToolAdBulk, Kind.ToolCurrentUser, Kind.ToolScan, Kind.ToolHelpDesk, Kind.ToolPrint, Kind.ProfileAndCreateFromTreeview)
        End Get
    End Property
    ' closing a tool window ends the application
    Public ReadOnly Property DoFinish As Boolean
        Get
            Return IsTool
        End Get
    End Property
    ' FormAdSearch windows
    Public ReadOnly Property IsSearchAd As Boolean
        Get
            Return Starts("SearchAdAnd")
        End Get
    End Property
    ' FormListAll windows
    Public ReadOnly Property IsListAll As Boolean
        Get
            Return Starts("ListAllAnd")
        End Get
    End Property
    Public ReadOnly Property IsEffectiveMemOf As Boolean
        Get
            Return Iz(Kind.ListAllAndEffMemOf, Kind.ListAllAndEffSecMemOf, Kind.ListAllAndEffDisMemOf)
        End Get
    End Property
    Public ReadOnly Property IsEffectiveMem As Boolean
        Get
            Return Iz(Kind.ListAllAndEffMembers, Kind.ListAllAndEffMemsInclude)
        End Get
    End Property
    Public ReadOnly Property IsEffectiveMemOfWithOrigin As Boolean
        Get
            Return Iz(Kind.ListAllAndMemWithOrigin, Kind.ListAllAndSecMemWithOrigin, Kind.ListAllAndDisMemWithOrigin)
        End Get
    End Property
    ' FormNewWindow windows
    Public ReadOnly Property IsNewWindow As Boolean
        Get
            Return Starts("NewWindowAnd")
        End Get
    End Property
    Public ReadOnly Property IsProperties As Boolean
        Get
            Return IsAdProperties Or IsSamProperties
        End Get
    End Property
    ' FormPropertiesAD windows
    Public ReadOnly Property IsAdProperties As Boolean
        Get
            Return Starts("PropertiesAdAnd")
        End Get
    End Property
    Public ReadOnly Property IsAdCreate As Boolean
        Get
            Return Starts("PropertiesAdAndCreate")
        End Get
    End Property
    ' FormPropertiesSAM windows
    Public ReadOnly Property IsSamProperties As Boolean
        Get
            Return Starts("PropertiesSamAnd")
        End Get
    End Property
    Public ReadOnly Property IsSamCreate As Boolean
        Get
            Return Starts("PropertiesSamAndCreate")
        End Get
    End Property
    ' FormProfile windows
    Public ReadOnly Property IsProfile As Boolean
        Get
            Return Starts("ProfileAnd")
        End Get
    End Property
    Public ReadOnly Property IsMembership As Boolean
        Get
            Return IsMembershipAD Or IsMembershipSAM
        End Get
    End Property
    Public ReadOnly Property IsMembershipAD As Boolean
        Get
            Return Starts("MembershipADAnd")
        End Get
    End Property
    Public ReadOnly Property IsMembershipSAM As Boolean
        Get
            Return Starts("MembershipSamAnd")
        End Get
    End Property
    ' FormMembershipCopy windows
    Public ReadOnly Property IsMembershipCopy As Boolean
        Get
            Return Iz(Kind.EnterAndDrawBoxMemberOf, Kind.EnterAndDrawBoxMember, Kind.EnterAndAddObjects, Kind.EnterAndMakeMem, Kind.EnterAndAddMem, Kind.EnterAndSameMemOf, Kind.EnterAndOtherMemOf, Kind.EnterAndGroupAddOther, Kind.EnterAndOtherAddGroup)
        End Get
    End Property
    ' FormEnterDraw windows
    Public ReadOnly Property IsEnterAndDraw As Boolean
        Get
            Return Iz(Kind.EnterAndDrawMemberships, Kind.EnterAndDrawMembers, Kind.EnterAndDrawMembersIncFDomains)
        End Get
    End Property
    ' FormDrawAndMemberships windows
    Public ReadOnly Property IsDrawAndmemberships As Boolean
        Get
            Return Starts("DrawAnd")
        End Get
    End Property
    Public ReadOnly Property IsDrawBoxPresent As Boolean
        Get
            Return IsDrawAndmemberships
        End Get
    End Property
    Public ReadOnly Property IsCompare As Boolean
        Get
            Return Iz(Kind.CompareAndEffMembers)
        End Get
    End Property
    Public ReadOnly Property IsAccessToken As Boolean
        Get
            Return Iz(Kind.AccessTokenAndAccessTokenRoot)
        End Get
    End Property
    Public ReadOnly Property IsColumns As Boolean
        Get
            Return Starts("ColumnsAnd")
        End Get
    End Property
    ' FormPickLdapPath windows
    Public ReadOnly Property IsPick As Boolean
        Get
            Return Starts("PickAnd")
        End Get
    End Property
    Public ReadOnly Property IsBaseDN As Boolean
        Get
            Return Iz(Kind.PickAndBaseDN)
        End Get
    End Property
    ' the windows FillPickFromTreeview lays out
    Public ReadOnly Property IsPickFromTreeview As Boolean
        Get
            Return Iz(Kind.PickAndEntryPoint, Kind.PickAndBaseDN, Kind.EnterAndAdMove)
        End Get
    End Property
    ' FormAdMoveTo windows
    Public ReadOnly Property IsAdMove As Boolean
        Get
            Return Iz(Kind.EnterAndAdMove, Kind.EnterAndDropOnNode, Kind.EnterAndDropOnLitem)
        End Get
    End Property
    ' FormEnter windows whose buttons all run DoEnter
    Public ReadOnly Property IsEnter As Boolean
        Get
            Return Iz(Kind.EnterAndFindInAcls, Kind.EnterAndFindInDraw, Kind.AttributeAndSet)
        End Get
    End Property
    ' FormConnect windows
    Public ReadOnly Property IsConnect As Boolean
        Get
            Return Iz(Kind.EnterAndPushProcess, Kind.EnterAndConnectToRemoteFileSystem, Kind.EnterAndusersandgroups, Kind.EnterAndPrinters, Kind.EnterAndPrintersAddOnly, Kind.EnterAndWin32_Service, Kind.EnterAndWin32_BaseService, Kind.EnterAndWin32_Process, Kind.EnterAndConToDomain, Kind.EnterAndChangeLog, Kind.EnterAndDeleteService, Kind.EnterAndAddProcess, Kind.EnterAndChangeCommandLine, Kind.EnterAndPassword, Kind.WriteProcessToReg)
        End Get
    End Property
    Public ReadOnly Property IsMisc As Boolean
        Get
            Return Iz(Kind.EnterAndAddPrinter, Kind.EnterAndAddPrinterDirect, Kind.EnterAndChangeUNC, Kind.EnterAndDeleteObject) Or IsAdMove
        End Get
    End Property
    ' FormToBitmap windows
    Public ReadOnly Property IsToBitMap As Boolean
        Get
            Return Iz(Kind.EnterAndListviewToBitmap, Kind.EnterAndTreeviewToBitmap, Kind.EnterAndDrawboxToBitmap)
        End Get
    End Property
    ' windows that reach computers over WMI
    Public ReadOnly Property IsWmiCreds As Boolean
        Get
            Return IsService Or IsProcess Or IsScan Or IsComputerInfo Or IsShut Or IsCurUser Or IsMultipleRCPServices
        End Get
    End Property
    ' windows run by a worker thread
    Public ReadOnly Property IsThreaded As Boolean
        Get
            Return Starts("ThreadedAnd")
        End Get
    End Property
    ' FormComputerShut windows
    Public ReadOnly Property IsShut As Boolean
        Get
            Return Iz(Kind.ThreadedAndPing, Kind.ThreadedAndShutdown, Kind.ThreadedAndRestart, Kind.ThreadedAndLogoff)
        End Get
    End Property
    Public ReadOnly Property IsComputerInfo As Boolean
        Get
            Return Iz(Kind.ThreadedAndComputerInfo)
        End Get
    End Property
    Public ReadOnly Property IsRemoteCreds As Boolean
        Get
            Return Iz(Kind.ThreadedAndPasswordSet, Kind.ThreadedAndNameSet)
        End Get
    End Property
    Public ReadOnly Property IsFindAndReplace As Boolean
        Get
            Return Iz(Kind.ThreadedAndFindAndReplace)
        End Get
    End Property
    Public ReadOnly Property IsCurUser As Boolean
        Get
            Return Iz(Kind.ThreadedAndCurrentUser, Kind.ThreadedAndCurUsers)
        End Get
    End Property
    ' FormScanRemote windows
    Public ReadOnly Property IsScan As Boolean
        Get
            Return IsScanLocal Or IsScanWmi
        End Get
    End Property
    Public ReadOnly Property IsScanLocal As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanLocalGroup, Kind.ThreadedAndScanLocalUser)
        End Get
    End Property
    Public ReadOnly Property IsScanWmi As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanService, Kind.ThreadedAndScanProcess)
        End Get
    End Property
    ' FormLocalMultiple windows
    Public ReadOnly Property IsLocalMultiple As Boolean
        Get
            Return Iz(Kind.ThreadedAndMakeLocalUserMember, Kind.ThreadedAndChangePasswordFromScan, Kind.ThreadedAndRemoveLocalUserFromGroup, Kind.ThreadedAndAddToLocalGroup, Kind.ThreadedAndRemoveFromLocalGroup, Kind.ThreadedAndDeleteFromScan) Or IsEnaDisFromScan
        End Get
    End Property
    Public ReadOnly Property IsEnaDisFromScan As Boolean
        Get
            Return Iz(Kind.ThreadedAndEnableFromScan, Kind.ThreadedAndDisableFromScan, Kind.ThreadedAndEnaDisFromScan)
        End Get
    End Property
    Public ReadOnly Property IsLastLogon As Boolean
        Get
            Return Iz(Kind.ThreadedAndLastLogonUser, Kind.ThreadedAndLastLogonComputer)
        End Get
    End Property
    Public ReadOnly Property IsScanLastLogon As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanLastLogonUser, Kind.ThreadedAndScanLastLogonComputer)
        End Get
    End Property
    Public ReadOnly Property IsDisabled As Boolean
        Get
            Return Iz(Kind.ThreadedAndDisabledUser, Kind.ThreadedAndDisabledComputer)
        End Get
    End Property
    Public ReadOnly Property IsScanDisabled As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanDisabledUser, Kind.ThreadedAndScanDisabledComputer)
        End Get
    End Property
    Public ReadOnly Property IsAll As Boolean
        Get
            Return Iz(Kind.ThreadedAndAllUser, Kind.ThreadedAndAllComputer, Kind.ThreadedAndAllGroup, Kind.ThreadedAndAllContact, Kind.ThreadedAndAllOU, Kind.ThreadedAndAllDynList)
        End Get
    End Property
    Public ReadOnly Property IsScanAll As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanallUser, Kind.ThreadedAndScanallComputer, Kind.ThreadedAndScanallGroup, Kind.ThreadedAndScanallContact, Kind.ThreadedAndScanallOU, Kind.ThreadedAndScanallDynlist)
        End Get
    End Property
    Public ReadOnly Property IsCrissCross As Boolean
        Get
            Return Iz(Kind.ThreadedAndCrissCross, Kind.ThreadedAndScanCrissCross)
        End Get
    End Property
    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return Iz(Kind.ThreadedAndEmpty, Kind.ThreadedAndScanEmpty)
        End Get
    End Property
    Public ReadOnly Property IsActive As Boolean
        Get
            Return Iz(Kind.ThreadedAndActiveUser, Kind.ThreadedAndActiveComputer)
        End Get
    End Property
    Public ReadOnly Property IsScanActive As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanActiveUser, Kind.ThreadedAndScanActiveComputer)
        End Get
    End Property
    Public ReadOnly Property IsObsolete As Boolean
        Get
            Return Iz(Kind.ThreadedAndObsoleteUser, Kind.ThreadedAndObsoleteComputer)
        End Get
    End Property
    Public ReadOnly Property IsScanObsolete As Boolean
        Get
            Return Iz(Kind.ThreadedAndScanObsoleteUser, Kind.ThreadedAndScanObsoleteComputer)
        End Get
    End Property
    ' FormFilterOnObsolete windows
    Public ReadOnly Property IsFilterOnObsolete As Boolean
        Get
            Return IsActive Or IsScanActive Or IsObsolete Or IsScanObsolete
        End Get
    End Property
    ' the object class a directory filter window lists
    Public ReadOnly Property IsUser As Boolean
        Get
            Return IsObjectFilter AndAlso Ends("User")
        End Get
    End Property
    Public ReadOnly Property IsComputer As Boolean
        Get
            Return IsObjectFilter AndAlso Ends("Computer")
        End Get
    End Property
    Public ReadOnly Property IsGroup As Boolean
        Get
            Return (IsObjectFilter AndAlso Ends("Group")) Or IsEmpty
        End Get
    End Property
    Public ReadOnly Property IsContact As Boolean
        Get
            Return IsObjectFilter AndAlso Ends("Contact")
        End Get
    End Property
    Public ReadOnly Property IsOU As Boolean
        Get
            Return IsObjectFilter AndAlso Ends("OU")
        End Get
    End Property
    Public ReadOnly Property IsDynlist As Boolean
        Get
            Return IsObjectFilter AndAlso Ends("Dynlist")
        End Get
    End Property
    ' FormRemoteSam, FormService and FormProcess windows
    Public ReadOnly Property IsRemote As Boolean
        Get
            Return Starts("RemoteAnd") AndAlso mKind <> Kind.RemoteAndRemoteDesktop
        End Get
    End Property
    Public ReadOnly Property IsRemoteUsersAndGroups As Boolean
        Get
            Return Iz(Kind.RemoteAndUsersandGroups, Kind.RemoteAndUsersAndGroupsFromMenu)
        End Get
    End Property
    Public ReadOnly Property IsService As Boolean
        Get
            Return Iz(Kind.RemoteAndWin32_Service, Kind.RemoteAndWin32_BaseService)
        End Get
    End Property
    Public ReadOnly Property IsProcess As Boolean
        Get
            Return Iz(Kind.RemoteAndWin32_Process)
        End Get
    End Property
    ' FormUsersAndPrinters lists
    Public ReadOnly Property IsTwoLists As Boolean
        Get
            Return Starts("TwoListsAnd")
        End Get
    End Property
    ' users and printers of a computer, and the prompts that open them
    Public ReadOnly Property IsPrinters As Boolean
        Get
            Return IsTwoLists Or Iz(Kind.EnterAndPrinters, Kind.EnterAndPrintersAddOnly)
        End Get
    End Property
    ' FormRemoteDesktopStart windows
    Public ReadOnly Property IsRemoteControl As Boolean
        Get
            Return Iz(Kind.StartAndRemoteDesktop, Kind.StartAndControlDesktop)
        End Get
    End Property
    ' FormRemoteDesktopProps windows
    Public ReadOnly Property IsRDPprops As Boolean
        Get
            Return Iz(Kind.StartAndRemoteDesktopInstall, Kind.StartAndRemoteDesktopIcon, Kind.StartAndRemoteDesktopPorts, Kind.StartAndRemoteDesktopDistribute, Kind.StartAndChangeRCPService)
        End Get
    End Property
    ' FormRemoteDesktopDistribute windows
    Public ReadOnly Property IsMultipleRCPServices As Boolean
        Get
            Return Iz(Kind.RemoteDesktopAndDistributeServices, Kind.RemoteDesktopAndChangeServices, Kind.RemoteDesktopAndRemoveServices)
        End Get
    End Property
    Public ReadOnly Property IsAcls As Boolean
        Get
            Return IsGetFsAcls Or IsGetAdAcls
        End Get
    End Property
    Public ReadOnly Property IsGetFsAcls As Boolean
        Get
            Return Iz(Kind.GetFsAclsAndAclFileSystem, Kind.LoadGetFsAclsAndLoadAclFileSystem)
        End Get
    End Property
    Public ReadOnly Property IsGetAdAcls As Boolean
        Get
            Return Iz(Kind.GetAdAclsAndAclactivedirectory, Kind.LoadGetAdAclsAndLoadAclactivedirectory)
        End Get
    End Property
    Public ReadOnly Property IsSecurity As Boolean
        Get
            Return IsAdSecurity Or IsFsSecurity
        End Get
    End Property
    ' FormAdSecurity windows
    Public ReadOnly Property IsAdSecurity As Boolean
        Get
            Return Starts("SecurityAnd")
        End Get
    End Property
    Public ReadOnly Property IsAdSecurityChange As Boolean
        Get
            Return Iz(Kind.SecurityAndChange, Kind.SecurityAndChangeFromMenu)
        End Get
    End Property
    ' FormFsSecurity windows
    Public ReadOnly Property IsFsSecurity As Boolean
        Get
            Return Starts("FsSecAnd")
        End Get
    End Property
    Public ReadOnly Property IsFsSecurityChange As Boolean
        Get
            Return Iz(Kind.FsSecAndChange, Kind.FsSecAndChangeFromMenu)
        End Get
    End Property
    Public ReadOnly Property IsCopyRules As Boolean
        Get
            Return Iz(Kind.SecurityAndCopyObjectToObject, Kind.SecurityAndCopyRuleToObject, Kind.FsSecAndCopyObjectToObject, Kind.FsSecAndCopyRuleToObject)
        End Get
    End Property
    Public ReadOnly Property IsFolder As Boolean
        Get
            Return IsObsoleteDirs
        End Get
    End Property
    ' FormObsoleteDirectories windows
    Public ReadOnly Property IsObsoleteDirs As Boolean
        Get
            Return Iz(Kind.FolderAndObsoleteHomes, Kind.FolderAndObsoleteProfiles)
        End Get
    End Property
    ' FormHomeDirectory windows
    Public ReadOnly Property IsHome As Boolean
        Get
            Return Iz(Kind.FolderAndHomeDirectory, Kind.FolderAndProfilePath)
        End Get
    End Property
    ' FormShareFolder windows
    Public ReadOnly Property IsShare As Boolean
        Get
            Return Iz(Kind.FileSystemAndSharingShareDir, Kind.FileSystemAndSharingShareDirHome, Kind.FileSystemAndSharingShareDirProfile)
        End Get
    End Property
    Public ReadOnly Property IsShareHomeOrProf As Boolean
        Get
            Return Iz(Kind.FileSystemAndSharingShareDirHome, Kind.FileSystemAndSharingShareDirProfile)
        End Get
    End Property
    ' FormShareProps windows
    Public ReadOnly Property IsSharePermissions As Boolean
        Get
            Return Iz(Kind.FileSystemAndSharingSharePermissions, Kind.FileSystemAndSharingChangeSharePermissions, Kind.FileSystemAndSharingShareSubs, Kind.FileSystemAndSharingDelSubs, Kind.FileSystemAndSharingChangeMultipleHomeShare, Kind.FileSystemAndSharingChangeMultipleProfileShare)
        End Get
    End Property
    ' FormListAdFolderProps windows
    Public ReadOnly Property IsAdFolderProps As Boolean
        Get
            Return Starts("FileSystemAndSharingList")
        End Get
    End Property
    Public ReadOnly Property IsSchema As Boolean
        Get
            Return Starts("SchemaAnd")
        End Get
    End Property
    ' FormExchange windows
    Public ReadOnly Property IsExchange As Boolean
        Get
            Return Starts("ExchangeAnd")
        End Get
    End Property
    Public ReadOnly Property IsCreateExchange As Boolean
        Get
            Return Iz(Kind.ExchangeAndCreate, Kind.ExchangeAndCreateFromMenu)
        End Get
    End Property
    ' FormBulk windows
    Public ReadOnly Property IsBulk As Boolean
        Get
            Return Starts("BulkImportAnd") Or Starts("BulkModifyAnd")
        End Get
    End Property
    Public ReadOnly Property IsBulkImportFromFile As Boolean
        Get
            Return Starts("BulkImportAnd")
        End Get
    End Property
    Public ReadOnly Property IsBulkModifyAll As Boolean
        Get
            Return Starts("BulkModifyAnd")
        End Get
    End Property
    Public ReadOnly Property IsBulkModifyFromFile As Boolean
        Get
            Return Starts("BulkModifyAnd") AndAlso Ends("FromFile")
        End Get
    End Property
    Public ReadOnly Property IsModifyFromObject As Boolean
        Get
            Return Starts("BulkModifyAnd") AndAlso Ends("Object")
        End Get
    End Property
    Public ReadOnly Property IsModifyFromObjects As Boolean
        Get
            Return Starts("BulkModifyAnd") AndAlso Ends("Objects")
        End Get
    End Property
    ' FormBulkFillColumn and the other column tools
    Public ReadOnly Property IsBulkOther As Boolean
        Get
            Return Starts("BulkAnd")
        End Get
    End Property
    ' FormListViewToBulk windows
    Public ReadOnly Property IsLoad As Boolean
        Get
            Return Starts("LoadAnd")
        End Get
    End Property
    Public ReadOnly Property IsOutPutBox As Boolean
        Get
            Return Iz(Kind.OutputBoxAndTestRun)
        End Get
    End Property
    ' FormEventEnter windows whose buttons run DoEnter
    Public ReadOnly Property IsEventEnter As Boolean
        Get
            Return Iz(Kind.EventViewerAndFind, Kind.EventViewerAndMerge, Kind.EventViewerAndClear, Kind.EventViewerAndDelete)
        End Get
    End Property
    Public ReadOnly Property IsOpenEvent As Boolean
        Get
            Return Iz(Kind.EventViewerAndOpenEvent)
        End Get
    End Property
    Public ReadOnly Property IsHelp As Boolean
        Get
            Return Starts("HelpAnd")
        End Get
    End Property
    Public ReadOnly Property IsTutorial As Boolean
        Get
            Return Starts("TutorialAnd")
        End Get
    End Property
    Public ReadOnly Property IsLicense As Boolean
        Get
            Return Starts("LicenseAnd")
        End Get
    End Property
    ' question and message dialogs
    Public ReadOnly Property IsAsk As Boolean
        Get
            Return Starts("AskAnd") Or IsNoShow
        End Get
    End Property
    ' dialogs shown modal by their caller
    Public ReadOnly Property IsNoShow As Boolean
        Get
            Return Starts("NoShowAnd")
        End Get
    End Property
    ' directory filter windows that list one object class
    Private ReadOnly Property IsObjectFilter As Boolean
        Get
            Return IsAll Or IsScanAll Or IsLastLogon Or IsScanLastLogon Or IsFilterOnObsolete Or IsDisabled Or IsScanDisabled Or IsEmpty
        End Get
    End Property
    ' dialogs BuildForm opens with DisAbleMotherGrayButVisible
    Private ReadOnly Property IsGrayDialog As Boolean
        Get
            Return (Starts("EnterAnd") AndAlso Not (Iz(Kind.EnterAndFindPathToExe, Kind.EnterAndFindInCommandLine) Or IsToBitMap)) Or IsRemoteControl Or IsRDPprops Or IsSharePermissions Or Iz(Kind.RemoteDesktopAndFileWindow, Kind.RemoteDesktopConfirmUpload, Kind.RemoteDesktopConfirmDownload, Kind.ObsoleteAndSelect, Kind.WriteProcessToReg, Kind.ProfileAndCreateFromTreeview, Kind.AskAndObsoleteWarning, Kind.AskAndSubnet)
        End Get
    End Property
    ' the asking window is disabled while this one is open
    Public ReadOnly Property IsDisAbleMother As Boolean
        Get
            Return IsSearchAd Or IsGrayDialog Or Iz(Kind.ExchangeAndDelete, Kind.ExchangeAndDeleteFromMenu, Kind.ExchangeAndNew, Kind.ExchangeAndNewContact)
        End Get
    End Property
    Public ReadOnly Property IsFixedSingle As Boolean
        Get
            Return IsGrayDialog
        End Get
    End Property
    Public ReadOnly Property IsNoControlBox As Boolean
        Get
            Return IsGrayDialog AndAlso (Starts("EnterAnd") Or Starts("AskAnd") Or mKind = Kind.WriteProcessToReg)
        End Get
    End Property
    Public ReadOnly Property IsNoCursor As Boolean
        Get
            Return IsAsk
        End Get
    End Property
    ' windows that change nothing keep their buttons
    Public ReadOnly Property IsKeepButtons As Boolean
        Get
            Return IsHelp Or IsTutorial Or IsLicense Or IsAsk Or Iz(Kind.AboutAndMe, Kind.CheckForUpdateAndCheck)
        End Get
    End Property
    ' windows whose worker threads stop when they close
    Public ReadOnly Property IsKillThreads As Boolean
        Get
            Return IsTool Or IsThreaded Or IsListAll Or IsRemote Or IsAcls Or IsBulk Or IsHome Or IsObsoleteDirs Or IsPrinters Or IsMultipleRCPServices Or IsAccessToken Or IsAdMove Or IsAdFolderProps Or Iz(Kind.EventviewerAndAll, Kind.EnterAndDeleteObject)
        End Get
    End Property
    ' the grid shows the wait cursor while a thread runs
    Public ReadOnly Property IsCursorWaitGrid As Boolean
        Get
            Return IsBulk Or IsComputerInfo Or IsRemoteCreds
        End Get
    End Property
    Public ReadOnly Property IsCursorWaitListView As Boolean
        Get
            Return IsTool Or (IsThreaded AndAlso Not IsCursorWaitGrid) Or IsListAll Or IsRemote Or IsAcls Or IsObsoleteDirs Or IsPrinters Or IsMultipleRCPServices Or IsAccessToken Or IsAdFolderProps Or Iz(Kind.EventviewerAndAll)
        End Get
    End Property
    Public ReadOnly Property IsCursorWaitGroupbox As Boolean
        Get
            Return IsThreaded Or IsHome Or IsObsoleteDirs
        End Get
    End Property
    ' controls a window holds, for the Save and Print menus
    Public ReadOnly Property IsListviewPresent As Boolean
        Get
            Return IsTool Or IsListAll Or IsSearchAd Or IsNewWindow Or (IsThreaded AndAlso Not IsCursorWaitGrid) Or IsRemote Or IsTwoLists Or IsObsoleteDirs Or IsAdFolderProps Or IsSchema Or IsMembership Or IsMultipleRCPServices Or IsAccessToken Or Iz(Kind.EventviewerAndAll)
        End Get
    End Property
    Public ReadOnly Property IsListviewsPresent As Boolean
        Get
            Return IsTwoLists Or IsRemoteUsersAndGroups Or IsAccessToken
        End Get
    End Property
    Public ReadOnly Property IsTreeviewPresent As Boolean
        Get
            Return IsTool Or IsAcls Or IsComputerInfo Or IsHelp Or IsTutorial
        End Get
    End Property
    Public ReadOnly Property IsDatagridPresent As Boolean
        Get
            Return IsBulk Or IsComputerInfo Or IsRemoteCreds
        End Get
    End Property
    Public ReadOnly Property IsDataGridsPresent As Boolean
        Get
            Return IsProperties Or IsProfile
        End Get
    End Property
    Public ReadOnly Property IsTextboxPresent As Boolean
        Get
            Return Iz(Kind.OutputboxAndCopy, Kind.ThreadedAndSendDesktopMessage)
        End Get
    End Property
    Public ReadOnly Property IsRichTextboxPresent As Boolean
        Get
            Return IsHelp Or IsTutorial
        End Get
    End Property
    Public ReadOnly Property IsOutputboxPresent As Boolean
        Get
            Return IsTool Or Iz(Kind.OutputBoxAndTestRun)
        End Get
    End Property
    ' what the main list view holds
    Public ReadOnly Property IsListviewIsEvent As Boolean
        Get
            Return Iz(Kind.EventviewerAndAll)
        End Get
    End Property
    Public ReadOnly Property IsListviewIsWmi As Boolean
        Get
            Return IsService Or IsProcess Or IsScanWmi Or Iz(Kind.DialogAndSDependencies, Kind.RemoteAndProcessHistory)
        End Get
    End Property
    Public ReadOnly Property IsListviewIsFolder As Boolean
        Get
            Return IsObsoleteDirs Or IsAdFolderProps
        End Get
    End Property
    Public ReadOnly Property IsListviewIsSam As Boolean
        Get
            Return IsRemoteUsersAndGroups Or IsScanLocal Or IsMembershipSAM
        End Get
    End Property
    Public ReadOnly Property IsListviewIsAd As Boolean
        Get
            Return IsListviewPresent AndAlso Not (IsListviewIsEvent Or IsListviewIsWmi Or IsListviewIsFolder Or IsListviewIsSam)
        End Get
    End Property
    Public ReadOnly Property IsListviewIsSecurity As Boolean
        Get
            Return IsSecurity
        End Get
    End Property
    Public ReadOnly Property IsListviewIsMultiSelect As Boolean
        Get
            Return Not (IsAsk Or IsPickFromTreeview)
        End Get
    End Property
    ' rules keep their order
    Public ReadOnly Property IsListviewIsSorting As Boolean
        Get
            Return Not IsSecurity
        End Get
    End Property
    ' entries of the View and Help menus
    Public ReadOnly Property IsMenuAddColumns As Boolean
        Get
            Return IsTool Or IsListAll Or IsSearchAd Or IsNewWindow Or IsObjectFilter Or IsCrissCross Or IsRemote Or IsScan Or IsObsoleteDirs Or Iz(Kind.EventviewerAndAll)
        End Get
    End Property
    Public ReadOnly Property IsMenuNewWindow As Boolean
        Get
            Return IsListAll Or IsSearchAd Or IsObjectFilter Or IsCrissCross
        End Get
    End Property
    Public ReadOnly Property IsMenuHelpTopics As Boolean
        Get
            Return Not (IsHelp Or IsTutorial Or IsAsk)
        End Get
    End Property
    Public ReadOnly Property IsMenuTutorial As Boolean
        Get
            Return Not (IsHelp Or IsTutorial Or IsAsk)
        End Get
    End Property
    Public ReadOnly Property IsTreeviewRightClick As Boolean
        Get
            Return IsTool Or IsAcls
        End Get
    End Property
    ' windows opened from a window about one object take that object
    Public ReadOnly Property CloneFromInheritedItem As Boolean
        Get
            Return IsExchangePart Or IsSecurityPart Or IsMembership Or IsHome Or Iz(Kind.SecurityAndChange, Kind.ExchangeAndOpenExchange, Kind.ExchangeAndCreate, Kind.SidHistoryAndSidHistory, Kind.CurUserAndLog, Kind.EnterAndAddPrinter, Kind.EnterAndChangeUNC, Kind.EnterAndChangeCommandLine, Kind.CopyToAndCopyToComputer, Kind.StartAndRemoteDesktopInstall, Kind.StartAndRemoteDesktopIcon, Kind.StartAndRemoteDesktopPorts)
        End Get
    End Property
    ' windows opened from a bulk grid take its objects
    Public ReadOnly Property CloneFromInheritedItems As Boolean
        Get
            Return IsBulkOther Or Iz(Kind.OutputBoxAndTestRun)
        End Get
    End Property
    ' dialogs of an open Exchange window
    Private ReadOnly Property IsExchangePart As Boolean
        Get
            Return IsExchange AndAlso Not Iz(Kind.ExchangeAndOpenExchange, Kind.ExchangeAndOpenFromMenu, Kind.ExchangeAndCreate, Kind.ExchangeAndCreateFromMenu, Kind.ExchangeAndDeleteFromMenu)
        End Get
    End Property
    ' dialogs of an open security window
    Private ReadOnly Property IsSecurityPart As Boolean
        Get
            Return IsSecurity AndAlso Not IsAdSecurityChange AndAlso Not IsFsSecurityChange
        End Get
    End Property
#End Region
#Region "    Window kinds    "
    Public ReadOnly Property TypeIsAboutAndMe As Boolean
        Get
            Return mKind = Kind.AboutAndMe
        End Get
    End Property
    Public ReadOnly Property TypeIsAccessTokenAndAccessTokenRoot As Boolean
        Get
            Return mKind = Kind.AccessTokenAndAccessTokenRoot
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndAskRules As Boolean
        Get
            Return mKind = Kind.AskAndAskRules
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndClearInheritance As Boolean
        Get
            Return mKind = Kind.AskAndClearInheritance
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndCopyData As Boolean
        Get
            Return mKind = Kind.AskAndCopyData
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndDeleteShare As Boolean
        Get
            Return mKind = Kind.AskAndDeleteShare
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndIncreaseEventLog As Boolean
        Get
            Return mKind = Kind.AskAndIncreaseEventLog
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndInstallPrinter As Boolean
        Get
            Return mKind = Kind.AskAndInstallPrinter
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndIsFilled As Boolean
        Get
            Return mKind = Kind.AskAndIsFilled
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndMessagebox As Boolean
        Get
            Return mKind = Kind.AskAndMessagebox
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndMessageLength As Boolean
        Get
            Return mKind = Kind.AskAndMessageLength
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndMultipleFound As Boolean
        Get
            Return mKind = Kind.AskAndMultipleFound
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndNodeToNode As Boolean
        Get
            Return mKind = Kind.AskAndNodeToNode
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndObsoleteWarning As Boolean
        Get
            Return mKind = Kind.AskAndObsoleteWarning
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndOutputboxMessage As Boolean
        Get
            Return mKind = Kind.AskAndOutputboxMessage
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndProhibit As Boolean
        Get
            Return mKind = Kind.AskAndProhibit
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndReg As Boolean
        Get
            Return mKind = Kind.AskAndReg
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndSubnet As Boolean
        Get
            Return mKind = Kind.AskAndSubnet
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndTooManyFound As Boolean
        Get
            Return mKind = Kind.AskAndTooManyFound
        End Get
    End Property
    Public ReadOnly Property TypeIsAskAndTutorial As Boolean
        Get
            Return mKind = Kind.AskAndTutorial
        End Get
    End Property
    Public ReadOnly Property TypeIsAttributeAndSet As Boolean
        Get
            Return mKind = Kind.AttributeAndSet
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkAndFillColumn As Boolean
        Get
            Return mKind = Kind.BulkAndFillColumn
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkAndFillEmptyCells As Boolean
        Get
            Return mKind = Kind.BulkAndFillEmptyCells
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkAndPrefixColumn As Boolean
        Get
            Return mKind = Kind.BulkAndPrefixColumn
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkAndReplaceColumn As Boolean
        Get
            Return mKind = Kind.BulkAndReplaceColumn
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkAndSuffixColumn As Boolean
        Get
            Return mKind = Kind.BulkAndSuffixColumn
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkImportAndComputerFromFile As Boolean
        Get
            Return mKind = Kind.BulkImportAndComputerFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkImportAndContactFromFile As Boolean
        Get
            Return mKind = Kind.BulkImportAndContactFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkImportAndGroupFromFile As Boolean
        Get
            Return mKind = Kind.BulkImportAndGroupFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkImportAndOUFromFile As Boolean
        Get
            Return mKind = Kind.BulkImportAndOUFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkImportAndUserFromFile As Boolean
        Get
            Return mKind = Kind.BulkImportAndUserFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndComputerFromFile As Boolean
        Get
            Return mKind = Kind.BulkModifyAndComputerFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndComputerObject As Boolean
        Get
            Return mKind = Kind.BulkModifyAndComputerObject
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndComputerObjects As Boolean
        Get
            Return mKind = Kind.BulkModifyAndComputerObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndContactFromFile As Boolean
        Get
            Return mKind = Kind.BulkModifyAndContactFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndContactObject As Boolean
        Get
            Return mKind = Kind.BulkModifyAndContactObject
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndContactObjects As Boolean
        Get
            Return mKind = Kind.BulkModifyAndContactObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndGroupFromFile As Boolean
        Get
            Return mKind = Kind.BulkModifyAndGroupFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndGroupObject As Boolean
        Get
            Return mKind = Kind.BulkModifyAndGroupObject
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndGroupObjects As Boolean
        Get
            Return mKind = Kind.BulkModifyAndGroupObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndOUFromFile As Boolean
        Get
            Return mKind = Kind.BulkModifyAndOUFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndOUObject As Boolean
        Get
            Return mKind = Kind.BulkModifyAndOUObject
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndOUObjects As Boolean
        Get
            Return mKind = Kind.BulkModifyAndOUObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndUserFromFile As Boolean
        Get
            Return mKind = Kind.BulkModifyAndUserFromFile
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndUserObject As Boolean
        Get
            Return mKind = Kind.BulkModifyAndUserObject
        End Get
    End Property
    Public ReadOnly Property TypeIsBulkModifyAndUserObjects As Boolean
        Get
            Return mKind = Kind.BulkModifyAndUserObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsCheckForUpdateAndCheck As Boolean
        Get
            Return mKind = Kind.CheckForUpdateAndCheck
        End Get
    End Property
    Public ReadOnly Property TypeIsColumnsAndAddColumns As Boolean
        Get
            Return mKind = Kind.ColumnsAndAddColumns
        End Get
    End Property
    Public ReadOnly Property TypeIsColumnsAndFindAdColumn As Boolean
        Get
            Return mKind = Kind.ColumnsAndFindAdColumn
        End Get
    End Property
    Public ReadOnly Property TypeIsCompareAndEffMembers As Boolean
        Get
            Return mKind = Kind.CompareAndEffMembers
        End Get
    End Property
    Public ReadOnly Property TypeIsCopyToAndCopyToComputer As Boolean
        Get
            Return mKind = Kind.CopyToAndCopyToComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsCurUserAndLog As Boolean
        Get
            Return mKind = Kind.CurUserAndLog
        End Get
    End Property
    Public ReadOnly Property TypeIsDialogAndSDependencies As Boolean
        Get
            Return mKind = Kind.DialogAndSDependencies
        End Get
    End Property
    Public ReadOnly Property TypeIsDrawAndMemberOfs As Boolean
        Get
            Return mKind = Kind.DrawAndMemberOfs
        End Get
    End Property
    Public ReadOnly Property TypeIsDrawAndmembers As Boolean
        Get
            Return mKind = Kind.DrawAndmembers
        End Get
    End Property
    Public ReadOnly Property TypeIsDrawAndmembersIncFDomains As Boolean
        Get
            Return mKind = Kind.DrawAndmembersIncFDomains
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAddMem As Boolean
        Get
            Return mKind = Kind.EnterAndAddMem
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAddObjects As Boolean
        Get
            Return mKind = Kind.EnterAndAddObjects
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAddPrinter As Boolean
        Get
            Return mKind = Kind.EnterAndAddPrinter
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAddPrinterDirect As Boolean
        Get
            Return mKind = Kind.EnterAndAddPrinterDirect
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAddProcess As Boolean
        Get
            Return mKind = Kind.EnterAndAddProcess
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndAdMove As Boolean
        Get
            Return mKind = Kind.EnterAndAdMove
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndChangeCommandLine As Boolean
        Get
            Return mKind = Kind.EnterAndChangeCommandLine
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndChangeLog As Boolean
        Get
            Return mKind = Kind.EnterAndChangeLog
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndChangeUNC As Boolean
        Get
            Return mKind = Kind.EnterAndChangeUNC
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndConnectToRemoteFileSystem As Boolean
        Get
            Return mKind = Kind.EnterAndConnectToRemoteFileSystem
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndConToDomain As Boolean
        Get
            Return mKind = Kind.EnterAndConToDomain
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDeleteObject As Boolean
        Get
            Return mKind = Kind.EnterAndDeleteObject
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDeleteService As Boolean
        Get
            Return mKind = Kind.EnterAndDeleteService
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawBoxMember As Boolean
        Get
            Return mKind = Kind.EnterAndDrawBoxMember
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawBoxMemberOf As Boolean
        Get
            Return mKind = Kind.EnterAndDrawBoxMemberOf
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawboxToBitmap As Boolean
        Get
            Return mKind = Kind.EnterAndDrawboxToBitmap
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawMembers As Boolean
        Get
            Return mKind = Kind.EnterAndDrawMembers
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawMemberships As Boolean
        Get
            Return mKind = Kind.EnterAndDrawMemberships
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDrawMembersIncFDomains As Boolean
        Get
            Return mKind = Kind.EnterAndDrawMembersIncFDomains
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDropOnLitem As Boolean
        Get
            Return mKind = Kind.EnterAndDropOnLitem
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndDropOnNode As Boolean
        Get
            Return mKind = Kind.EnterAndDropOnNode
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndFindInAcls As Boolean
        Get
            Return mKind = Kind.EnterAndFindInAcls
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndFindInCommandLine As Boolean
        Get
            Return mKind = Kind.EnterAndFindInCommandLine
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndFindInDraw As Boolean
        Get
            Return mKind = Kind.EnterAndFindInDraw
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndFindPathToExe As Boolean
        Get
            Return mKind = Kind.EnterAndFindPathToExe
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndGroupAddOther As Boolean
        Get
            Return mKind = Kind.EnterAndGroupAddOther
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndListviewToBitmap As Boolean
        Get
            Return mKind = Kind.EnterAndListviewToBitmap
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndMakeMem As Boolean
        Get
            Return mKind = Kind.EnterAndMakeMem
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndOtherAddGroup As Boolean
        Get
            Return mKind = Kind.EnterAndOtherAddGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndOtherMemOf As Boolean
        Get
            Return mKind = Kind.EnterAndOtherMemOf
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndPassword As Boolean
        Get
            Return mKind = Kind.EnterAndPassword
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndPrinters As Boolean
        Get
            Return mKind = Kind.EnterAndPrinters
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndPrintersAddOnly As Boolean
        Get
            Return mKind = Kind.EnterAndPrintersAddOnly
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndPushProcess As Boolean
        Get
            Return mKind = Kind.EnterAndPushProcess
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndSameMemOf As Boolean
        Get
            Return mKind = Kind.EnterAndSameMemOf
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndTreeviewToBitmap As Boolean
        Get
            Return mKind = Kind.EnterAndTreeviewToBitmap
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndusersandgroups As Boolean
        Get
            Return mKind = Kind.EnterAndusersandgroups
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndWin32_BaseService As Boolean
        Get
            Return mKind = Kind.EnterAndWin32_BaseService
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndWin32_Process As Boolean
        Get
            Return mKind = Kind.EnterAndWin32_Process
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndWin32_Service As Boolean
        Get
            Return mKind = Kind.EnterAndWin32_Service
        End Get
    End Property
    Public ReadOnly Property TypeIsEnterAndWmiCreds As Boolean
        Get
            Return mKind = Kind.EnterAndWmiCreds
        End Get
    End Property
    Public ReadOnly Property TypeIsEventviewerAndAll As Boolean
        Get
            Return mKind = Kind.EventviewerAndAll
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndClear As Boolean
        Get
            Return mKind = Kind.EventViewerAndClear
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndDelete As Boolean
        Get
            Return mKind = Kind.EventViewerAndDelete
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndEventCopy As Boolean
        Get
            Return mKind = Kind.EventViewerAndEventCopy
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndFind As Boolean
        Get
            Return mKind = Kind.EventViewerAndFind
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndFindInEvent As Boolean
        Get
            Return mKind = Kind.EventViewerAndFindInEvent
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndMerge As Boolean
        Get
            Return mKind = Kind.EventViewerAndMerge
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndOpenEvent As Boolean
        Get
            Return mKind = Kind.EventViewerAndOpenEvent
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndRollbackFromButton As Boolean
        Get
            Return mKind = Kind.EventViewerAndRollbackFromButton
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndRollbackFromOutputBox As Boolean
        Get
            Return mKind = Kind.EventViewerAndRollbackFromOutputBox
        End Get
    End Property
    Public ReadOnly Property TypeIsEventViewerAndUndoRollbackFromButton As Boolean
        Get
            Return mKind = Kind.EventViewerAndUndoRollbackFromButton
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCondition As Boolean
        Get
            Return mKind = Kind.ExchangeAndCondition
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCreate As Boolean
        Get
            Return mKind = Kind.ExchangeAndCreate
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCreateFromMenu As Boolean
        Get
            Return mKind = Kind.ExchangeAndCreateFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCreateNew As Boolean
        Get
            Return mKind = Kind.ExchangeAndCreateNew
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCreateNewContact As Boolean
        Get
            Return mKind = Kind.ExchangeAndCreateNewContact
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndCustomAttributes As Boolean
        Get
            Return mKind = Kind.ExchangeAndCustomAttributes
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndDelete As Boolean
        Get
            Return mKind = Kind.ExchangeAndDelete
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndDeleteFromMenu As Boolean
        Get
            Return mKind = Kind.ExchangeAndDeleteFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndDeliveryOptions As Boolean
        Get
            Return mKind = Kind.ExchangeAndDeliveryOptions
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndDeliveryRestrictions As Boolean
        Get
            Return mKind = Kind.ExchangeAndDeliveryRestrictions
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndEdit As Boolean
        Get
            Return mKind = Kind.ExchangeAndEdit
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndIlsSettings As Boolean
        Get
            Return mKind = Kind.ExchangeAndIlsSettings
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndLdapAndExchangeFilter As Boolean
        Get
            Return mKind = Kind.ExchangeAndLdapAndExchangeFilter
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndModify As Boolean
        Get
            Return mKind = Kind.ExchangeAndModify
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndNew As Boolean
        Get
            Return mKind = Kind.ExchangeAndNew
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndNewContact As Boolean
        Get
            Return mKind = Kind.ExchangeAndNewContact
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndOpenExchange As Boolean
        Get
            Return mKind = Kind.ExchangeAndOpenExchange
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndOpenFromMenu As Boolean
        Get
            Return mKind = Kind.ExchangeAndOpenFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndPreview As Boolean
        Get
            Return mKind = Kind.ExchangeAndPreview
        End Get
    End Property
    Public ReadOnly Property TypeIsExchangeAndStorageLimits As Boolean
        Get
            Return mKind = Kind.ExchangeAndStorageLimits
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingChangeMultipleHomeShare As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingChangeMultipleHomeShare
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingChangeMultipleProfileShare As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingChangeMultipleProfileShare
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingChangeSharePermissions As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingChangeSharePermissions
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingDelSubs As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingDelSubs
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingListHomeProps As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingListHomeProps
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingListHomePropsMenu As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingListHomePropsMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingListProfileProps As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingListProfileProps
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingListProfilePropsMenu As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingListProfilePropsMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingShareDir As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingShareDir
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingShareDirHome As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingShareDirHome
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingShareDirProfile As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingShareDirProfile
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingSharePermissions As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingSharePermissions
        End Get
    End Property
    Public ReadOnly Property TypeIsFileSystemAndSharingShareSubs As Boolean
        Get
            Return mKind = Kind.FileSystemAndSharingShareSubs
        End Get
    End Property
    Public ReadOnly Property TypeIsFilterAndExtendfilter As Boolean
        Get
            Return mKind = Kind.FilterAndExtendfilter
        End Get
    End Property
    Public ReadOnly Property TypeIsFolderAndHomeDirectory As Boolean
        Get
            Return mKind = Kind.FolderAndHomeDirectory
        End Get
    End Property
    Public ReadOnly Property TypeIsFolderAndObsoleteHomes As Boolean
        Get
            Return mKind = Kind.FolderAndObsoleteHomes
        End Get
    End Property
    Public ReadOnly Property TypeIsFolderAndObsoleteProfiles As Boolean
        Get
            Return mKind = Kind.FolderAndObsoleteProfiles
        End Get
    End Property
    Public ReadOnly Property TypeIsFolderAndProfilePath As Boolean
        Get
            Return mKind = Kind.FolderAndProfilePath
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndAddRight As Boolean
        Get
            Return mKind = Kind.FsSecAndAddRight
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndChange As Boolean
        Get
            Return mKind = Kind.FsSecAndChange
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndChangeFromMenu As Boolean
        Get
            Return mKind = Kind.FsSecAndChangeFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndCopyObjectToObject As Boolean
        Get
            Return mKind = Kind.FsSecAndCopyObjectToObject
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndCopyRuleToObject As Boolean
        Get
            Return mKind = Kind.FsSecAndCopyRuleToObject
        End Get
    End Property
    Public ReadOnly Property TypeIsFsSecAndEditRight As Boolean
        Get
            Return mKind = Kind.FsSecAndEditRight
        End Get
    End Property
    Public ReadOnly Property TypeIsGetAdAclsAndAclactivedirectory As Boolean
        Get
            Return mKind = Kind.GetAdAclsAndAclactivedirectory
        End Get
    End Property
    Public ReadOnly Property TypeIsGetFsAclsAndAclFileSystem As Boolean
        Get
            Return mKind = Kind.GetFsAclsAndAclFileSystem
        End Get
    End Property
    Public ReadOnly Property TypeIsGroupConvertAndConvert As Boolean
        Get
            Return mKind = Kind.GroupConvertAndConvert
        End Get
    End Property
    Public ReadOnly Property TypeIsHelpAndAdd As Boolean
        Get
            Return mKind = Kind.HelpAndAdd
        End Get
    End Property
    Public ReadOnly Property TypeIsHelpAndEdit As Boolean
        Get
            Return mKind = Kind.HelpAndEdit
        End Get
    End Property
    Public ReadOnly Property TypeIsHelpAndOpenHelp As Boolean
        Get
            Return mKind = Kind.HelpAndOpenHelp
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndBuy As Boolean
        Get
            Return mKind = Kind.LicenseAndBuy
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndEnter As Boolean
        Get
            Return mKind = Kind.LicenseAndEnter
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndJoin As Boolean
        Get
            Return mKind = Kind.LicenseAndJoin
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndReminder As Boolean
        Get
            Return mKind = Kind.LicenseAndReminder
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndShowAll As Boolean
        Get
            Return mKind = Kind.LicenseAndShowAll
        End Get
    End Property
    Public ReadOnly Property TypeIsLicenseAndTerms As Boolean
        Get
            Return mKind = Kind.LicenseAndTerms
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndDelObject As Boolean
        Get
            Return mKind = Kind.ListAllAndDelObject
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndDisMemWithOrigin As Boolean
        Get
            Return mKind = Kind.ListAllAndDisMemWithOrigin
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndEffDisMemOf As Boolean
        Get
            Return mKind = Kind.ListAllAndEffDisMemOf
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndEffMembers As Boolean
        Get
            Return mKind = Kind.ListAllAndEffMembers
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndEffMemOf As Boolean
        Get
            Return mKind = Kind.ListAllAndEffMemOf
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndEffMemsInclude As Boolean
        Get
            Return mKind = Kind.ListAllAndEffMemsInclude
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndEffSecMemOf As Boolean
        Get
            Return mKind = Kind.ListAllAndEffSecMemOf
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndList As Boolean
        Get
            Return mKind = Kind.ListAllAndList
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndMemWithOrigin As Boolean
        Get
            Return mKind = Kind.ListAllAndMemWithOrigin
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndNewWindow As Boolean
        Get
            Return mKind = Kind.ListAllAndNewWindow
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndPolicies As Boolean
        Get
            Return mKind = Kind.ListAllAndPolicies
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndPrinters As Boolean
        Get
            Return mKind = Kind.ListAllAndPrinters
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndProfiles As Boolean
        Get
            Return mKind = Kind.ListAllAndProfiles
        End Get
    End Property
    Public ReadOnly Property TypeIsListAllAndSecMemWithOrigin As Boolean
        Get
            Return mKind = Kind.ListAllAndSecMemWithOrigin
        End Get
    End Property
    Public ReadOnly Property TypeIsLoadAndFrLitemsToBulk As Boolean
        Get
            Return mKind = Kind.LoadAndFrLitemsToBulk
        End Get
    End Property
    Public ReadOnly Property TypeIsLoadAndListview As Boolean
        Get
            Return mKind = Kind.LoadAndListview
        End Get
    End Property
    Public ReadOnly Property TypeIsLoadGetAdAclsAndLoadAclactivedirectory As Boolean
        Get
            Return mKind = Kind.LoadGetAdAclsAndLoadAclactivedirectory
        End Get
    End Property
    Public ReadOnly Property TypeIsLoadGetFsAclsAndLoadAclFileSystem As Boolean
        Get
            Return mKind = Kind.LoadGetFsAclsAndLoadAclFileSystem
        End Get
    End Property
    Public ReadOnly Property TypeIsMembershipADAndMember As Boolean
        Get
            Return mKind = Kind.MembershipADAndMember
        End Get
    End Property
    Public ReadOnly Property TypeIsMembershipADAndMemberOf As Boolean
        Get
            Return mKind = Kind.MembershipADAndMemberOf
        End Get
    End Property
    Public ReadOnly Property TypeIsMembershipSamAndGroups As Boolean
        Get
            Return mKind = Kind.MembershipSamAndGroups
        End Get
    End Property
    Public ReadOnly Property TypeIsMembershipSamAndMembers As Boolean
        Get
            Return mKind = Kind.MembershipSamAndMembers
        End Get
    End Property
    Public ReadOnly Property TypeIsNewWindowAndFromItems As Boolean
        Get
            Return mKind = Kind.NewWindowAndFromItems
        End Get
    End Property
    Public ReadOnly Property TypeIsNewWindowAndFromMenuBalk As Boolean
        Get
            Return mKind = Kind.NewWindowAndFromMenuBalk
        End Get
    End Property
    Public ReadOnly Property TypeIsNoShowAndAdFound As Boolean
        Get
            Return mKind = Kind.NoShowAndAdFound
        End Get
    End Property
    Public ReadOnly Property TypeIsNoShowAndDelFound As Boolean
        Get
            Return mKind = Kind.NoShowAndDelFound
        End Get
    End Property
    Public ReadOnly Property TypeIsNoShowAndListRollBack As Boolean
        Get
            Return mKind = Kind.NoShowAndListRollBack
        End Get
    End Property
    Public ReadOnly Property TypeIsNoShowAndPickPath As Boolean
        Get
            Return mKind = Kind.NoShowAndPickPath
        End Get
    End Property
    Public ReadOnly Property TypeIsNoShowAndTerms As Boolean
        Get
            Return mKind = Kind.NoShowAndTerms
        End Get
    End Property
    Public ReadOnly Property TypeIsObsoleteAndSelect As Boolean
        Get
            Return mKind = Kind.ObsoleteAndSelect
        End Get
    End Property
    Public ReadOnly Property TypeIsOutputboxAndCopy As Boolean
        Get
            Return mKind = Kind.OutputboxAndCopy
        End Get
    End Property
    Public ReadOnly Property TypeIsOutputBoxAndTestRun As Boolean
        Get
            Return mKind = Kind.OutputBoxAndTestRun
        End Get
    End Property
    Public ReadOnly Property TypeIsPickAndBaseDN As Boolean
        Get
            Return mKind = Kind.PickAndBaseDN
        End Get
    End Property
    Public ReadOnly Property TypeIsPickAndEntryPoint As Boolean
        Get
            Return mKind = Kind.PickAndEntryPoint
        End Get
    End Property
    Public ReadOnly Property TypeIsProfileAndConvert As Boolean
        Get
            Return mKind = Kind.ProfileAndConvert
        End Get
    End Property
    Public ReadOnly Property TypeIsProfileAndCreate As Boolean
        Get
            Return mKind = Kind.ProfileAndCreate
        End Get
    End Property
    Public ReadOnly Property TypeIsProfileAndCreateFromTreeview As Boolean
        Get
            Return mKind = Kind.ProfileAndCreateFromTreeview
        End Get
    End Property
    Public ReadOnly Property TypeIsProfileAndProps As Boolean
        Get
            Return mKind = Kind.ProfileAndProps
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateComputer As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateContact As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateContact
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateDynamicDisList As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateDynamicDisList
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateGroup As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateOU As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateOU
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndCreateUser As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndCreateUser
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndDelObject As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndDelObject
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndProps As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndProps
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAdAndRename As Boolean
        Get
            Return mKind = Kind.PropertiesAdAndRename
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesAndLine As Boolean
        Get
            Return mKind = Kind.PropertiesAndLine
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesSamAndCreateLocalGroup As Boolean
        Get
            Return mKind = Kind.PropertiesSamAndCreateLocalGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesSamAndCreateLocalUser As Boolean
        Get
            Return mKind = Kind.PropertiesSamAndCreateLocalUser
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesSamAndProps As Boolean
        Get
            Return mKind = Kind.PropertiesSamAndProps
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesSamAndRename As Boolean
        Get
            Return mKind = Kind.PropertiesSamAndRename
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesWMIAndWIN32_BaseService As Boolean
        Get
            Return mKind = Kind.PropertiesWMIAndWIN32_BaseService
        End Get
    End Property
    Public ReadOnly Property TypeIsPropertiesWMIAndWIN32_Service As Boolean
        Get
            Return mKind = Kind.PropertiesWMIAndWIN32_Service
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndProcessHistory As Boolean
        Get
            Return mKind = Kind.RemoteAndProcessHistory
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndRemoteDesktop As Boolean
        Get
            Return mKind = Kind.RemoteAndRemoteDesktop
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndUsersandGroups As Boolean
        Get
            Return mKind = Kind.RemoteAndUsersandGroups
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndUsersAndGroupsFromMenu As Boolean
        Get
            Return mKind = Kind.RemoteAndUsersAndGroupsFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndWin32_BaseService As Boolean
        Get
            Return mKind = Kind.RemoteAndWin32_BaseService
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndWin32_Process As Boolean
        Get
            Return mKind = Kind.RemoteAndWin32_Process
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteAndWin32_Service As Boolean
        Get
            Return mKind = Kind.RemoteAndWin32_Service
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopAndChangeServices As Boolean
        Get
            Return mKind = Kind.RemoteDesktopAndChangeServices
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopAndDistributeServices As Boolean
        Get
            Return mKind = Kind.RemoteDesktopAndDistributeServices
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopAndFileWindow As Boolean
        Get
            Return mKind = Kind.RemoteDesktopAndFileWindow
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopAndRemoveServices As Boolean
        Get
            Return mKind = Kind.RemoteDesktopAndRemoveServices
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopAndUploadFiles As Boolean
        Get
            Return mKind = Kind.RemoteDesktopAndUploadFiles
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopConfirmDownload As Boolean
        Get
            Return mKind = Kind.RemoteDesktopConfirmDownload
        End Get
    End Property
    Public ReadOnly Property TypeIsRemoteDesktopConfirmUpload As Boolean
        Get
            Return mKind = Kind.RemoteDesktopConfirmUpload
        End Get
    End Property
    Public ReadOnly Property TypeIsSchemaAndAllAttributes As Boolean
        Get
            Return mKind = Kind.SchemaAndAllAttributes
        End Get
    End Property
    Public ReadOnly Property TypeIsSchemaAndAllClasses As Boolean
        Get
            Return mKind = Kind.SchemaAndAllClasses
        End Get
    End Property
    Public ReadOnly Property TypeIsSchemaAndAllExtendedRights As Boolean
        Get
            Return mKind = Kind.SchemaAndAllExtendedRights
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndManager As Boolean
        Get
            Return mKind = Kind.SearchAdAndManager
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndMenu As Boolean
        Get
            Return mKind = Kind.SearchAdAndMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndRDPcomputers As Boolean
        Get
            Return mKind = Kind.SearchAdAndRDPcomputers
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndRDPusers As Boolean
        Get
            Return mKind = Kind.SearchAdAndRDPusers
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSecurityAddObject As Boolean
        Get
            Return mKind = Kind.SearchAdAndSecurityAddObject
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSecurityCopyObject As Boolean
        Get
            Return mKind = Kind.SearchAdAndSecurityCopyObject
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSecurityCopyRule As Boolean
        Get
            Return mKind = Kind.SearchAdAndSecurityCopyRule
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSecurityReplaceObject As Boolean
        Get
            Return mKind = Kind.SearchAdAndSecurityReplaceObject
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSecurityReplaceRule As Boolean
        Get
            Return mKind = Kind.SearchAdAndSecurityReplaceRule
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndShareUsers As Boolean
        Get
            Return mKind = Kind.SearchAdAndShareUsers
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndSidHistory As Boolean
        Get
            Return mKind = Kind.SearchAdAndSidHistory
        End Get
    End Property
    Public ReadOnly Property TypeIsSearchAdAndToolstrip As Boolean
        Get
            Return mKind = Kind.SearchAdAndToolstrip
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndAddRight As Boolean
        Get
            Return mKind = Kind.SecurityAndAddRight
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndChange As Boolean
        Get
            Return mKind = Kind.SecurityAndChange
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndChangeFromMenu As Boolean
        Get
            Return mKind = Kind.SecurityAndChangeFromMenu
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndCopyObjectToObject As Boolean
        Get
            Return mKind = Kind.SecurityAndCopyObjectToObject
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndCopyRuleToObject As Boolean
        Get
            Return mKind = Kind.SecurityAndCopyRuleToObject
        End Get
    End Property
    Public ReadOnly Property TypeIsSecurityAndEditRight As Boolean
        Get
            Return mKind = Kind.SecurityAndEditRight
        End Get
    End Property
    Public ReadOnly Property TypeIsSettingsAndSettings As Boolean
        Get
            Return mKind = Kind.SettingsAndSettings
        End Get
    End Property
    Public ReadOnly Property TypeIsSidHistoryAndSidHistory As Boolean
        Get
            Return mKind = Kind.SidHistoryAndSidHistory
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndChangeRCPService As Boolean
        Get
            Return mKind = Kind.StartAndChangeRCPService
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndControlDesktop As Boolean
        Get
            Return mKind = Kind.StartAndControlDesktop
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndRemoteDesktop As Boolean
        Get
            Return mKind = Kind.StartAndRemoteDesktop
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndRemoteDesktopDistribute As Boolean
        Get
            Return mKind = Kind.StartAndRemoteDesktopDistribute
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndRemoteDesktopIcon As Boolean
        Get
            Return mKind = Kind.StartAndRemoteDesktopIcon
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndRemoteDesktopInstall As Boolean
        Get
            Return mKind = Kind.StartAndRemoteDesktopInstall
        End Get
    End Property
    Public ReadOnly Property TypeIsStartAndRemoteDesktopPorts As Boolean
        Get
            Return mKind = Kind.StartAndRemoteDesktopPorts
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndActiveComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndActiveComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndActiveUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndActiveUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAddToLocalGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndAddToLocalGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllContact As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllContact
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllDynList As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllDynList
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllOU As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllOU
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndAllUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndAllUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndChangePasswordFromScan As Boolean
        Get
            Return mKind = Kind.ThreadedAndChangePasswordFromScan
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndCrissCross As Boolean
        Get
            Return mKind = Kind.ThreadedAndCrissCross
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndCurrentUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndCurrentUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndCurUsers As Boolean
        Get
            Return mKind = Kind.ThreadedAndCurUsers
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndDeleteFromScan As Boolean
        Get
            Return mKind = Kind.ThreadedAndDeleteFromScan
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndDisabledComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndDisabledComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndDisabledUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndDisabledUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndDisableFromScan As Boolean
        Get
            Return mKind = Kind.ThreadedAndDisableFromScan
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndEmpty As Boolean
        Get
            Return mKind = Kind.ThreadedAndEmpty
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndEnableFromScan As Boolean
        Get
            Return mKind = Kind.ThreadedAndEnableFromScan
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndEnaDisFromScan As Boolean
        Get
            Return mKind = Kind.ThreadedAndEnaDisFromScan
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndLastLogonComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndLastLogonComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndLastLogonUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndLastLogonUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndLogoff As Boolean
        Get
            Return mKind = Kind.ThreadedAndLogoff
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndMakeLocalUserMember As Boolean
        Get
            Return mKind = Kind.ThreadedAndMakeLocalUserMember
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndNameSet As Boolean
        Get
            Return mKind = Kind.ThreadedAndNameSet
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndObsoleteComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndObsoleteComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndObsoleteUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndObsoleteUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndPasswordSet As Boolean
        Get
            Return mKind = Kind.ThreadedAndPasswordSet
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndPing As Boolean
        Get
            Return mKind = Kind.ThreadedAndPing
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndRemoveFromLocalGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndRemoveFromLocalGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndRemoveLocalUserFromGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndRemoveLocalUserFromGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndRestart As Boolean
        Get
            Return mKind = Kind.ThreadedAndRestart
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanActiveComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanActiveComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanActiveUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanActiveUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallContact As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallContact
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallDynlist As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallDynlist
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallOU As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallOU
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanallUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanallUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanCrissCross As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanCrissCross
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanDisabledComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanDisabledComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanDisabledUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanDisabledUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanEmpty As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanEmpty
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanLastLogonComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanLastLogonComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanLastLogonUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanLastLogonUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanLocalGroup As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanLocalGroup
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanLocalUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanLocalUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanObsoleteComputer As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanObsoleteComputer
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanObsoleteUser As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanObsoleteUser
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanProcess As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanProcess
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndScanService As Boolean
        Get
            Return mKind = Kind.ThreadedAndScanService
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndSendDesktopMessage As Boolean
        Get
            Return mKind = Kind.ThreadedAndSendDesktopMessage
        End Get
    End Property
    Public ReadOnly Property TypeIsThreadedAndShutdown As Boolean
        Get
            Return mKind = Kind.ThreadedAndShutdown
        End Get
    End Property
    Public ReadOnly Property TypeIsToolAdBulk As Boolean
        Get
            Return mKind = Kind.ToolAdBulk
        End Get
    End Property
    Public ReadOnly Property TypeIsToolAduc As Boolean
        Get
            Return mKind = Kind.ToolAduc
        End Get
    End Property
    Public ReadOnly Property TypeIsToolCurrentUser As Boolean
        Get
            Return mKind = Kind.ToolCurrentUser
        End Get
    End Property
    Public ReadOnly Property TypeIsToolGetAcls As Boolean
        Get
            Return mKind = Kind.ToolGetAcls
        End Get
    End Property
    Public ReadOnly Property TypeIsToolHelpDesk As Boolean
        Get
            Return mKind = Kind.ToolHelpDesk
        End Get
    End Property
    Public ReadOnly Property TypeIsToolPrint As Boolean
        Get
            Return mKind = Kind.ToolPrint
        End Get
    End Property
    Public ReadOnly Property TypeIsToolScan As Boolean
        Get
            Return mKind = Kind.ToolScan
        End Get
    End Property
    Public ReadOnly Property TypeIsTutorialAndAdd As Boolean
        Get
            Return mKind = Kind.TutorialAndAdd
        End Get
    End Property
    Public ReadOnly Property TypeIsTutorialAndEdit As Boolean
        Get
            Return mKind = Kind.TutorialAndEdit
        End Get
    End Property
    Public ReadOnly Property TypeIsTutorialAndOpenTutorial As Boolean
        Get
            Return mKind = Kind.TutorialAndOpenTutorial
        End Get
    End Property
    Public ReadOnly Property TypeIsTwoListsAndPrinters As Boolean
        Get
            Return mKind = Kind.TwoListsAndPrinters
        End Get
    End Property
    Public ReadOnly Property TypeIsTwoListsAndPrintersAddOnly As Boolean
        Get
            Return mKind = Kind.TwoListsAndPrintersAddOnly
        End Get
    End Property
    Public ReadOnly Property TypeIsWriteProcessToReg As Boolean
        Get
            Return mKind = Kind.WriteProcessToReg
        End Get
    End Property
#End Region
End Class
End Namespace
