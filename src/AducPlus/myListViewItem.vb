' A ListViewItem subclass that stands for one row in the program's list views and covers many
' kinds of object: directory entries and search results, local SAM accounts reached through a
' computer, WMI services and processes, event log entries, folders, file-system objects and
' filters. Each constructor fills some mix of AdsPath, ObjCategory, Text and an ImageKey built as
' disabled prefix, category and SecondaryStrings.Text001, and several of the directory
' constructors clean the name through FormatName. ObjCategory is the central state: the Is*
' category properties compare it against StringTableTwo entries, and lazy properties such as SID,
' DisplayName, OS, GroupType, Data and Checker read the directory or WMI on first Get and keep the
' result in a private field. Sub-item helpers find columns by PropData.Identifier, with index 0
' holding the item's own Text, and the clone methods copy state field by field into a fresh item.
Imports System.DirectoryServices
Imports System.IO
Imports System.Management
Imports System.ServiceProcess
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.Xml.XPath
Imports Localization

Namespace AducPlus

''' <summary>
''' A constructor that exits early on a Nothing argument returns an item whose path and category
''' read as empty. A constructor whose Try fails part way hands the exception to ErrControl and
''' still returns the item, with only the fields set before the failure filled in.
''' </summary>
Public Class myListViewItem : Inherits ListViewItem
    ''' <summary>
    ''' Last known owning list view. lView prefers the live ListView and refreshes this field from
    ''' it, so the stored value is used only while the item is not in a list.
    ''' </summary>
    Dim mListView As myListView
    ''' <summary>
    ''' Category string that drives the Is* tests. Each constructor sets it before anything reads
    ''' IsUser, IsLocalUser or a similar property, because those getters read it.
    ''' </summary>
    Dim mObjCategory As String
    ''' <summary>
    ''' Either empty or StringResources2.DisabledPrefix. It is placed in front of ImageKey, and
    ''' IsDisabled later decides disabled state by checking whether ImageKey starts with that
    ''' prefix.
    ''' </summary>
    Dim mDisabledPrefix As String
    ''' <summary>
    ''' String form of the object SID. The local-account constructors fill it through SidToString;
    ''' for directory items the SID property fetches it lazily.
    ''' </summary>
    Dim mSid As String
    Dim mAddDomain As AddDomain
    Dim mIsExchange As Boolean
    Dim mIsHomeDirectory As Boolean
    Dim mIsProfilePath As Boolean
    Dim mIsTombStone As Boolean
    ''' <summary>
    ''' Both path fields start equal in the constructors that set CachedAdsPath, and only an
    ''' explicit assignment changes either one afterward.
    ''' </summary>
    Dim mAdsPath As String
    Dim mCachedAdsPath As String
    Dim mOldName As String
    Dim mExchVersion As String
    ''' <summary>
    ''' Built on demand by the Data property according to category; Nothing until then.
    ''' </summary>
    Dim mData As AddData
    Dim mArrPrintersAsStrings As ArrayList
    Dim mArrPrintersAsItems As ArrayList
    ''' <summary>
    ''' Connection helper shared with tree nodes and clones; the Checker property creates one on
    ''' demand only for computer items.
    ''' </summary>
    Dim mChecker As ConnChecker
    Dim mOS As String
    Dim mIsWinVista As Boolean
    Dim mIsWin7 As Boolean
    Dim mIsWinXp As Boolean
    Dim mIsWin2k As Boolean
    Dim mIsWin2k3 As Boolean
    Dim mIsWin2k8 As Boolean

    ''' <summary>
    ''' Backing fields for the category properties below; each can also be written directly through
    ''' its property's setter.
    ''' </summary>
    Dim mIsUser As Boolean
    Dim mIsLocalUser As Boolean
    Dim mIsComputer As Boolean
    Dim mIsGroup As Boolean
    Dim mIsLocalGroup As Boolean
    Dim mIsOrganizationalUnit As Boolean
    Dim mIsContact As Boolean
    Dim mIsContainer As Boolean
    Dim mIsForeignSecurityPrincipal As Boolean
    Dim mIsGroupPolicyContainer As Boolean
    Dim mIsAd As Boolean
    Dim mSamAccountName As String
    Dim mDistinguishedName As String
    Dim mDisplayName As String
    Dim mIsProfile As Boolean
    Dim mCachedValue As String
    Dim mGroupType As String
    Dim mIsDisabled As Boolean
    Dim mIsPrintQueue As Boolean
    Dim mIsDomainDns As Boolean
    Dim mIsDelObject As Boolean
    Dim mIsShadow As Boolean
    Dim mIsDisabledPrintQueue As Boolean
    Dim mIsKnownForeignPrincipal As Boolean
    Dim mIsWin32Process As Boolean
    Dim mIsWin32Service As Boolean
    Dim mIsWin32BaseService As Boolean
    Dim mIsEvent As Boolean
    Dim mIsFolder As Boolean
    Dim mIsSharedFolder As Boolean
    Dim mIsRight As Boolean
    Dim mIsBuiltinDomain As Boolean
    Dim mIsCriticalSystemObject As Boolean
    Dim mIsLeafObject As Boolean
    Dim mIsContainerObject As Boolean
    Dim mIsDC As Boolean
    Dim mIsDynamicDistributionList As Boolean
    Dim mIsDriveLetter As Boolean
    Dim mIsExch2003 As Boolean
    Dim mIsExch2007 As Boolean
    Dim mIsExch2010 As Boolean
    Dim mIsOutPutBox As Boolean
    Dim mIsTestrunentry As Boolean
    Dim mIsBulkitem As Boolean
    Dim mIsObjCatUnknown As Boolean
    Dim mIsHelp As Boolean
    Dim mIsBook As Boolean
    Dim mIsTutorial As Boolean
    Dim mIsFunction As Boolean
    Dim mIsFilter As Boolean
    Dim mIsEmail As Boolean
    Dim mIsDomainLocal As Boolean
    Dim mIsGlobal As Boolean
    Dim mIsUniversal As Boolean
    Dim mIsWin32SystemDriver As Boolean

    ''' <summary>
    ''' Dependency lists from WMI, kept after the first query; Nothing means not yet queried.
    ''' </summary>
    Dim mArrDependOnMe As ArrayList
    Dim mArrIDependOn As ArrayList
    Dim mArrChangeStates As ArrayList

    Dim mIsDrive As Boolean
    Dim mShareData As ShareData
    Dim mCachedShareData As ShareData
    ''' <summary>
    ''' Raw name taken from the source object. FormatName cleans it in place and then copies it into
    ''' Text and CachedValue.
    ''' </summary>
    Dim mName As String

    ''' <summary>
    ''' Plain public fields with no logic. SetClone copies only a subset of them, so any field it
    ''' leaves out, for example IsNew, IsRemove or IsMoved, starts at its default on a clone.
    ''' </summary>
    Public PopularType As String
    Public Domain As String
    Public Message As String
    Public MotherAdsPath As String
    Public Computer As String
    Public UserPrincipalName As String
    Public MailTargetAddress As String
    Public MailServer As String
    Public MailMailboxStore As String
    Public MailAdministrativeorganization As String
    Public MailNickName As String
    Public SelectedImageKey As String
    Public FormType As String
    Public DoType As String
    Public Header As String
    Public DisplayText As String
    Public URL As String
    Public TreeviewName As String
    Public GroupFrom As myListViewItem
    Public PrinterData As AddPrinterData
    Public EventEntry As EventLogEntry
    Public PropData As AddProp
    Public EventID As Integer
    Public ActiveDirectoryRule As myActiveDirectoryAccessRule
    Public FileSystemRule As myFileSystemAccessRule
    Public DirInfo As DirectoryInfo
    Public Size As Long
    Public IdentityReference As IdentityReference
    Public FolderData As AddFolder
    Public Filter As AddProp
    Public FileObject As AddFilSysObj
    Public FileInfo As FileInfo
    Public ShareProps As AddShareProps
    Public Shares As List(Of AddShareProps)
    Public IsFileExchange As Boolean
    Public SamIsGenerated As Boolean
    Public UPNisGenerated As Boolean
    Public GroupTypeisGenerated As Boolean
    Public IsDontShow As Boolean
    Public IsNew As Boolean
    Public IsRemove As Boolean
    Public IsFromReg As Boolean
    Public IsCurrentUser As Boolean
    Public IsCouldNotConnect As Boolean
    Public IsDoNotOpen As Boolean
    Public IsLocal As Boolean
    Public IsDraggable As Boolean
    Public IsPing As Boolean
    Public IsAlreadyUpdated As Boolean
    Public IsDoMailExtra As Boolean
    Public IsUserAndGroup As Boolean
    Public IsOwner As Boolean
    Public IsDone As Boolean
    Public IsMoved As Boolean
    Public IsCreated As Boolean
    Public IsRenamed As Boolean
    Public IsRestored As Boolean
    Public IsEnaDis As Boolean
    Public IsGenerated As Boolean
    Public IsIncluded As Boolean
    Public IsExcluded As Boolean
    Public IsGetAcl As Boolean
    Public IsChecked As Boolean
    Public IsRightsOwner As Boolean
    Public IsFirstNode As Boolean
    Public IsKnownSid As Boolean
    Public IsUnknown As Boolean
    Public IsLoadedFromXml As Boolean
    Public IsHasRun As Boolean
    Public IsAducPlus As Boolean
    Public IsGetAcls As Boolean
    Public IsAdBulk As Boolean
    Public IsFindCurrentUser As Boolean
    Public IsScanner As Boolean
    Public IsHelpdesk As Boolean
    Public IsPrint As Boolean
    Public IsFromSidHistory As Boolean
    Public IsFromDomain As Boolean
    Public IsFromLocal As Boolean
    Public IsCriticalSystemObjectIsAsked As Boolean
    Public IsUrl As Boolean
    Public IsExternal As Boolean
    Public IsAudioExists As Boolean

#Region " Constructors "
    ''' <summary>
    ''' Serves as the blank target the clone methods pass to SetClone. The placeholder category
    ''' StringTableTwo.Message65 and the True drag flag are both overwritten there.
    ''' </summary>
    Public Sub New()
        Me.Text = String.Empty
        Me.AdsPath = String.Empty
        mObjCategory = StringTableTwo.Message65
        Me.IsDraggable = True
    End Sub

    ''' <summary>
    ''' Text-only item with the same placeholder category but not draggable, unlike the
    ''' parameterless form.
    ''' </summary>
    Public Sub New(ByVal strText As String)
        Me.Text = strText
        Me.AdsPath = String.Empty
        mObjCategory = StringTableTwo.Message65
        Me.IsDraggable = False
    End Sub

    ''' <summary>
    ''' Builds an item for a local account read from a computer's SAM. AdsPath becomes the computer
    ''' name, Separators.iyw and the child name, and the category is StringResources2.Value061
    ''' followed by the lower-cased schema class name.
    ''' </summary>
    Public Sub New(ByVal sWorkingSet As FormRemoteSam.WorkingSet)
        Try
            Me.PropData = New AddProp(LocalizedStrings.strFrSamName)
            Me.Text = sWorkingSet.ConnChild.Name
            Me.CachedValue = sWorkingSet.ConnChild.Name
            Me.Domain = sWorkingSet.Computer
            Me.Computer = sWorkingSet.Computer
            Me.AdsPath = sWorkingSet.Computer & Separators.iyw & sWorkingSet.ConnChild.Name
            Me.CachedAdsPath = AdsPath
            mObjCategory = StringResources2.Value061 & sWorkingSet.ConnChild.SchemaClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            mAddDomain = sWorkingSet.AddDomain
            Me.IsLocal = True
            ' IsLocalUser reads the category set just above, so this check has to stay after that
            ' assignment. Only accounts in that category get the account-disabled lookup.
            If Me.IsLocalUser Then
                Dim bDisabled As Boolean = CBool(sWorkingSet.ConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrSamAccountisdisabled).PropName))
                If bDisabled Then mDisabledPrefix = StringResources2.DisabledPrefix
            End If
            ' The SID read comes before the ImageKey assignment. If InvokeGet fails or its value
            ' is not a Byte array, the Catch reports the error and the item is left without an
            ' image key.
            mSid = SidToString(CType(sWorkingSet.ConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte()))
            Me.ImageKey = mDisabledPrefix & mObjCategory & SecondaryStrings.Text001

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same build as the working-set constructor, but the computer name and AddDomain come from an
    ''' existing computer item, and that item's Checker is shared with the new one.
    ''' </summary>
    Public Sub New(ByVal sConnChild As DirectoryEntry, ByVal sComputerItem As myListViewItem)
        Try
            Me.PropData = New AddProp(LocalizedStrings.strFrSamName)
            Me.Text = sConnChild.Name
            Me.CachedValue = sConnChild.Name
            ' If sComputerItem is a computer with no checker yet, its Checker getter creates one
            ' on this first read. A Nothing checker raises an exception here, and the Catch
            ' reports it.
            Me.Domain = sComputerItem.Checker.Computer
            Me.Computer = sComputerItem.Checker.Computer
            Me.AdsPath = sComputerItem.Checker.Computer & Separators.iyw & sConnChild.Name
            Me.CachedAdsPath = AdsPath
            mObjCategory = StringResources2.Value061 & sConnChild.SchemaClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            mAddDomain = sComputerItem.AddDomain
            Me.Checker = sComputerItem.Checker
            Me.IsLocal = True
            If Me.IsLocalUser Then
                Dim bDisabled As Boolean = CBool(sConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrSamAccountisdisabled).PropName))
                If bDisabled Then mDisabledPrefix = StringResources2.DisabledPrefix
            End If
            mSid = SidToString(CType(sConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte()))
            Me.ImageKey = mDisabledPrefix & mObjCategory & SecondaryStrings.Text001

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Variant that takes the checker directly instead of reading it from a computer item.
    ''' </summary>
    Public Sub New(ByVal sConnChild As DirectoryEntry, ByVal sChecker As ConnChecker)
        Try
            Me.PropData = New AddProp(LocalizedStrings.strFrSamName)
            Me.Text = sConnChild.Name
            Me.CachedValue = sConnChild.Name
            Me.Domain = sChecker.Computer
            Me.Computer = sChecker.Computer
            Me.AdsPath = sChecker.Computer & Separators.iyw & sConnChild.Name
            Me.CachedAdsPath = AdsPath
            mObjCategory = StringResources2.Value061 & sConnChild.SchemaClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            ' mAddDomain is still Nothing at this point, so reading the AddDomain property derives
            ' it from the AdsPath built above, through ADDomain.GetDomainFromPath.
            mAddDomain = Me.AddDomain
            Me.Checker = sChecker
            Me.IsLocal = True
            If Me.IsLocalUser Then
                Dim bDisabled As Boolean = CBool(sConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrSamAccountisdisabled).PropName))
                If bDisabled Then mDisabledPrefix = StringResources2.DisabledPrefix
            End If
            mSid = SidToString(CType(sConnChild.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte()))
            Me.ImageKey = mDisabledPrefix & mObjCategory & SecondaryStrings.Text001

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' No AdsPath is set, so AdsPath reads as empty. The category is the one IsFolder tests, and a
    ''' fresh AddFolder is attached.
    ''' </summary>
    Public Sub New(ByVal sDirInfo As DirectoryInfo)
        Me.Text = sDirInfo.Name
        Me.DirInfo = sDirInfo
        Me.ObjCategory = StringTableTwo.Message56
        Me.ImageKey = SecondaryStrings.Text012
        Me.FolderData = New AddFolder
    End Sub

    ''' <summary>
    ''' Category and image key come from the caller. The item is marked as a file-exchange object
    ''' and is draggable.
    ''' </summary>
    Public Sub New(ByVal sFilSysObj As AddFilSysObj, ByVal sObjCategory As String, ByVal sImageKey As String)
        Me.Text = sFilSysObj.Name
        Me.FileObject = sFilSysObj
        Me.ObjCategory = sObjCategory
        Me.ImageKey = sImageKey
        Me.IsFileExchange = True
        Me.IsDraggable = True
    End Sub


    ''' <summary>
    ''' A Nothing entry returns at once and leaves a blank item. Otherwise the caller's category is
    ''' used, so the entry's schema class is never read here.
    ''' </summary>
    Public Sub New(ByVal sConn As DirectoryEntry, ByVal strObjCategory As String)
        Try
            If sConn Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            Me.AdsPath = sConn.Path
            mObjCategory = strObjCategory
            Me.CachedAdsPath = AdsPath
            mAddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            Me.IsDraggable = True
            mName = sConn.Name
            ' The disabled flag comes from the first value of the property named by
            ' strFrUserAccountControl. If that property is missing, Item(0) throws and the Catch
            ' stops construction before FormatName, leaving Text unset.
            If Me.IsUser Or Me.IsComputer Then mDisabledPrefix = GetDisabledPrefix(CInt((sConn.Properties.Item(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Item(0))))

            ' FormatName needs mName, mObjCategory, mAddDomain and mDisabledPrefix already set,
            ' since it builds Text and ImageKey from them.
            FormatName()

            ' Makes two passes over the multi-valued profile-data property. The first only
            ' confirms that some value contains the ObjectStateFlags.hgo marker. The second looks
            ' for one value that equals, after lower-casing, ControlNames.hxf, Labels.k and
            ' ConfigTexts.ConfigTextSix joined. Only then is SecondaryStrings.Text004 put in front
            ' of the ImageKey that FormatName built.
            If IsGroup Then
                Dim bIsProfile As Boolean
                For Each itm As String In sConn.Properties.Item(New AddProp(LocalizedStrings.strFrProfileData).PropName)
                    If itm.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(ObjectStateFlags.hgo.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then
                        bIsProfile = True
                        Exit For
                    End If
                Next
                If bIsProfile Then
                    For Each itm As String In sConn.Properties.Item(New AddProp(LocalizedStrings.strFrProfileData).PropName)
                        If itm.ToLower(System.Globalization.CultureInfo.CurrentCulture) = ControlNames.hxf.ToLower(System.Globalization.CultureInfo.CurrentCulture) & Labels.k & ConfigTexts.ConfigTextSix.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                            Me.ImageKey = SecondaryStrings.Text004 & ImageKey
                            ' Setting the flag here sends later IsProfile reads down
                            ' CheckProfile's short path, which does not query the directory again.
                            IsProfile = True
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The category comes from the entry's schema class rather than from the caller, so
    ''' GetDirectoryEntry binds to the object; it is called again for the disabled check.
    ''' </summary>
    Public Sub New(ByVal sResult As SearchResult)
        Try
            If sResult Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            Me.AdsPath = sResult.Path
            mObjCategory = sResult.GetDirectoryEntry.SchemaClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            mAddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            Me.CachedAdsPath = AdsPath
            Me.IsDraggable = True
            ' Message02 and Message04 are the categories IsUser and IsComputer test. For those,
            ' the disabled state comes from an InvokeGet on the bound entry rather than from a
            ' flag word.
            If mObjCategory = StringTableTwo.Message02 Or mObjCategory = StringTableTwo.Message04 Then
                Dim bDisabled As Boolean = CBool(sResult.GetDirectoryEntry.InvokeGet(New AddProp(LocalizedStrings.strFrSamAccountisdisabled).PropName))
                If bDisabled Then mDisabledPrefix = StringResources2.DisabledPrefix
            End If
            ' The name is the first value of the PropData property in the search result. If the
            ' search did not load that property, the indexer throws and the item keeps its path
            ' but gets no Text or ImageKey.
            mName = sResult.Properties(PropData.PropName).Item(0).ToString

            FormatName()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the previous constructor, but the caller supplies the category, so the entry is not
    ''' bound. No disabled prefix is computed, so the ImageKey never carries one.
    ''' </summary>
    Public Sub New(ByVal sResult As SearchResult, ByVal strObjCategory As String)
        Try
            If sResult Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            Me.AdsPath = sResult.Path
            mObjCategory = strObjCategory
            mAddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            Me.CachedAdsPath = AdsPath
            Me.IsDraggable = True
            mName = sResult.Properties(PropData.PropName).Item(0).ToString

            FormatName()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Builds an item from values the caller already has, without FormatName. The name is used as
    ''' given, CachedAdsPath and CachedValue stay empty, IsDraggable stays False, and ImageKey has
    ''' no disabled prefix.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal strAdsPath As String, ByVal strObjCategory As String, ByVal sAddDomain As AddDomain)
        Try
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            Me.Text = strName
            Me.AdsPath = strAdsPath
            mObjCategory = strObjCategory
            mAddDomain = sAddDomain
            Me.ImageKey = mObjCategory & SecondaryStrings.Text001

            ' Message07 is the category IsForeignSecurityPrincipal tests. For it, Text is replaced
            ' with the name FSPtoSource resolves in the given domain, the same step FormatName
            ' performs.
            If strObjCategory = StringTableTwo.Message07 Then
                Me.Text = New FSPtoSource(Text, mAddDomain).RetSourceAdName
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Like the previous constructor but routed through FormatName. The caller passes a ready-made
    ''' disabled prefix, which ends up in front of ImageKey.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal strAdsPath As String, ByVal strObjCategory As String, ByVal strDisabled As String, ByVal sAddDomain As AddDomain)
        Try
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            Me.AdsPath = strAdsPath
            Me.CachedAdsPath = AdsPath
            mObjCategory = strObjCategory
            mAddDomain = sAddDomain
            Me.IsDraggable = True
            mName = strName
            mDisabledPrefix = strDisabled

            FormatName()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four recognised categories picks the WMI property that names the object and then
    ''' returns. The three service-type categories share WmiLabels.strFrServiceName and differ only
    ''' in PopularType, while the category IsWin32_Process tests uses the process name and is the
    ''' only draggable one. Any other category leaves Text and ImageKey unset.
    ''' </summary>
    Public Sub New(ByVal sManObj As ManagementObject, ByVal strObjCategory As String, ByVal sAddDomain As AddDomain)
        Try
            If sManObj Is Nothing Then Exit Sub
            mObjCategory = strObjCategory
            mAddDomain = sAddDomain

            If mObjCategory = StringTableTwo.Message33 Then
                PropData = New AddProp(WmiLabels.strFrServiceName)
                ' ToString on a Nothing property value throws. The Catch reports it, and the item
                ' keeps its category but has no Text.
                Me.Text = sManObj.GetPropertyValue(PropData.PropName).ToString
                Me.ImageKey = mObjCategory & SecondaryStrings.Text001
                PopularType = WmiObjectTypes.strFrPopularObjTypeService
                Exit Sub
            End If

            If mObjCategory = StringTableTwo.Message59 Then
                PropData = New AddProp(WmiLabels.strFrServiceName)
                Me.Text = sManObj.GetPropertyValue(PropData.PropName).ToString
                Me.ImageKey = mObjCategory & SecondaryStrings.Text001
                PopularType = WmiObjectTypes.strFrPopularObjTypeBaseService
                Exit Sub
            End If

            If mObjCategory = StringTableTwo.Message34 Then
                PropData = New AddProp(WmiLabels.strFrServiceName)
                Me.Text = sManObj.GetPropertyValue(PropData.PropName).ToString
                Me.ImageKey = mObjCategory & SecondaryStrings.Text001
                PopularType = WmiObjectTypes.strFrPopularObjTypeSystemDriver
                Exit Sub
            End If

            If mObjCategory = StringTableTwo.Message60 Then
                PropData = New AddProp(WmiLabels.strFrProcessName)
                Me.Text = sManObj.GetPropertyValue(PropData.PropName).ToString
                Me.ImageKey = mObjCategory & SecondaryStrings.Text001
                Me.IsDraggable = True
                Exit Sub
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Text and the image key both come from the entry type's enum name. For example, an entry of
    ''' type Error gets Text "Error" and ImageKey "Error" &amp; Message35 &amp; Text001, so each
    ''' entry type can have its own image.
    ''' </summary>
    Public Sub New(ByVal sEntry As EventLogEntry)
        Me.Text = sEntry.EntryType.ToString
        mObjCategory = StringTableTwo.Message35
        Me.ImageKey = sEntry.EntryType.ToString & mObjCategory & SecondaryStrings.Text001
        Me.EventEntry = sEntry
    End Sub

    ''' <summary>
    ''' The single added sub-item holds the filter's NewValue, so sub-item 1 is the value column for
    ''' this kind of item.
    ''' </summary>
    Public Sub New(ByVal sFilter As AddProp)
        Try
            Me.Text = sFilter.Identifier
            mObjCategory = StringTableTwo.Message36
            Me.ImageKey = mObjCategory & SecondaryStrings.Text001
            Me.Filter = sFilter
            Me.SubItems.Add(New mySubItem(sFilter.NewValue))

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
#End Region

#Region " Functions & Subs "

    ''' <summary>
    ''' Removes every sub-item except index 0, which a ListViewItem keeps for its own Text. Walking
    ''' from the last index down keeps the remaining indices valid after each RemoveAt; with Count 4
    ''' it removes 3, then 2, then 1.
    ''' </summary>
    Public Sub Strip()
        Try
            If Me.SubItems.Count = 1 Then Exit Sub
            For I As Integer = Me.SubItems.Count - 1 To 1 Step -1
                Me.SubItems.RemoveAt(I)
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes only the first sub-item whose PropData.Identifier matches, and returning right after
    ''' RemoveAt keeps the loop from reading past the shortened collection. Each sub-item checked
    ''' must be a mySubItem with PropData, or the cast or the Identifier read throws; this method
    ''' has no Catch.
    ''' </summary>
    Public Sub RemoveSubItem(ByVal strIdentifier As String)
        For I As Integer = 1 To Me.SubItems.Count - 1
            If DirectCast(Me.SubItems.Item(I), mySubItem).PropData.Identifier = strIdentifier Then
                Me.SubItems.RemoveAt(I)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Blanks the text of each sub-item from index 1 on but keeps the sub-items and their PropData.
    ''' The column layout therefore stays in place, and later GetValue and SetValue lookups still
    ''' find their columns.
    ''' </summary>
    Public Sub ClearSubItems()
        For I As Integer = 1 To Me.SubItems.Count - 1
            DirectCast(Me.SubItems.Item(I), mySubItem).Text = String.Empty
        Next
    End Sub

    ''' <summary>
    ''' Copies the item's state through SetClone but no sub-items, so the clone holds only its Text
    ''' column.
    ''' </summary>
    Public Function CloneAndStrip() As myListViewItem
        Dim clItem As New myListViewItem
        SetClone(clItem)
        Return clItem
    End Function

    ''' <summary>
    ''' Copies state, then appends a clone of each sub-item from index 1. Index 0 already exists on
    ''' the new item and carries the Text set by SetClone.
    ''' </summary>
    Public Function CloneNoStrip() As myListViewItem
        Dim clItem As New myListViewItem
        Try
            SetClone(clItem)
            For I As Integer = 1 To Me.SubItems.Count - 1
                clItem.SubItems.Add(DirectCast(Me.SubItems.Item(I), mySubItem).Clone)
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return clItem
    End Function

    ''' <summary>
    ''' Overrides ListViewItem.Clone with the same steps as CloneNoStrip, so code that clones
    ''' through the base type still gets a myListViewItem with cloned mySubItems.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim clItem As New myListViewItem
        Try
            SetClone(clItem)
            For I As Integer = 1 To Me.SubItems.Count - 1
                clItem.SubItems.Add(DirectCast(Me.SubItems.Item(I), mySubItem).Clone)
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return clItem
    End Function

    ''' <summary>
    ''' Builds a tree node from the item's key fields. The node text is the computer name,
    ''' Separators.iyw and the item's Text, so computer PC1 and item Admins give PC1, the separator,
    ''' then Admins.
    ''' </summary>
    Public Function CloneToNode(ByVal strComputerName As String) As myTreeNode
        Dim Node As New myTreeNode
        Try
            Node.Checker = mChecker
            Node.Text = strComputerName & Separators.iyw & Me.Text
            Node.ImageKey = Me.ImageKey
            Node.SelectedImageKey = Me.ImageKey
            Node.AdsPath = Me.AdsPath
            ' The node's cached path is set from the item's current AdsPath, not from its
            ' CachedAdsPath.
            Node.CachedAdsPath = AdsPath
            Node.ObjCategory = mObjCategory
            Node.SID = mSid
            Node.IsDoNotOpen = Me.IsDoNotOpen
            Node.IsLocal = Me.IsLocal
            Node.AddDomain = mAddDomain
            ' mIsExchange is copied as stored, because reading the IsExchange property instead
            ' would query the directory.
            Node.IsExchange = mIsExchange
            Node.IsUnknown = Me.IsUnknown
            Node.IsKnownSid = Me.IsKnownSid
            Node.IsLoadedFromXml = Me.IsLoadedFromXml
            Node.IsExternal = Me.IsExternal
            Node.URL = Me.URL
            Node.IsAudioExists = Me.IsAudioExists
            Node.DirInfo = Me.DirInfo

            ' External items get extra fields copied by
            ' Helpers.ToolsGeneralHelper.CloneLitemToNode after the common ones.
            If Me.IsExternal Then Helpers.ToolsGeneralHelper.CloneLitemToNode(Node, Me)

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return Node
    End Function

    ''' <summary>
    ''' Copies state into slItem. Private fields are copied directly, which skips the lazy getters
    ''' that would query the directory or WMI, such as IsExchange, ArrDependOnMe and ArrIDependOn.
    ''' ArrayList and List fields are assigned by reference, so the source and the clone share the
    ''' same lists afterward.
    ''' </summary>
    Public Sub SetClone(ByVal slItem As myListViewItem)
        Try
            slItem.Text = Me.Text
            slItem.ImageKey = Me.ImageKey
            slItem.mObjCategory = mObjCategory
            slItem.mSid = mSid
            slItem.mAddDomain = mAddDomain
            slItem.mIsExchange = mIsExchange
            slItem.mChecker = mChecker
            slItem.mOS = mOS
            slItem.mIsProfile = mIsProfile
            slItem.mArrDependOnMe = mArrDependOnMe
            slItem.mArrIDependOn = mArrIDependOn
            slItem.mArrChangeStates = mArrChangeStates
            slItem.mShareData = mShareData
            slItem.mCachedShareData = mCachedShareData
            slItem.PopularType = Me.PopularType
            slItem.GroupFrom = Me.GroupFrom
            slItem.IsDraggable = Me.IsDraggable
            slItem.IsFromSidHistory = Me.IsFromSidHistory
            slItem.IsFromDomain = Me.IsFromDomain
            slItem.IsFromLocal = Me.IsFromLocal
            slItem.PrinterData = Me.PrinterData
            ' These go through the property getters, which create an empty ArrayList on the source
            ' when none exists, so both items then share that new list.
            slItem.ArrPrintersAsStrings = Me.ArrPrintersAsStrings
            slItem.ArrPrintersAsItems = Me.ArrPrintersAsItems
            slItem.CachedValue = Me.CachedValue
            slItem.AdsPath = Me.AdsPath
            ' The copy's CachedAdsPath is taken from the source's AdsPath, so any difference
            ' between the source's AdsPath and CachedAdsPath is not carried over.
            slItem.CachedAdsPath = AdsPath
            slItem.IsFromReg = Me.IsFromReg
            slItem.IsCurrentUser = Me.IsCurrentUser
            slItem.IsCouldNotConnect = Me.IsCouldNotConnect
            slItem.Computer = Me.Computer
            slItem.IsDoNotOpen = Me.IsDoNotOpen
            slItem.Domain = Me.Domain
            slItem.IsLocal = Me.IsLocal
            ' Read through the getter, which turns a Nothing OldName on the source into an empty
            ' string before copying.
            slItem.OldName = OldName
            slItem.EventEntry = Me.EventEntry
            slItem.MotherAdsPath = Me.MotherAdsPath
            slItem.IsDone = Me.IsDone
            slItem.PropData = Me.PropData
            slItem.IsDoMailExtra = Me.IsDoMailExtra
            slItem.FolderData = Me.FolderData
            slItem.IsIncluded = Me.IsIncluded
            slItem.IsExcluded = Me.IsExcluded
            slItem.IsGetAcl = Me.IsGetAcl
            slItem.IsChecked = Me.IsChecked
            slItem.IsRightsOwner = Me.IsRightsOwner
            slItem.IsUnknown = Me.IsUnknown
            slItem.IsKnownSid = Me.IsKnownSid
            slItem.IsLoadedFromXml = Me.IsLoadedFromXml
            slItem.IsHasRun = Me.IsHasRun
            ' Read through the Data getter, which may first build an AddData on the source for
            ' service, process or local-account categories; the copy then shares that object.
            slItem.Data = Me.Data
            slItem.IsExternal = Me.IsExternal
            slItem.URL = Me.URL
            slItem.IsAudioExists = Me.IsAudioExists
            slItem.IsFileExchange = Me.IsFileExchange
            slItem.DirInfo = Me.DirInfo
            slItem.FileObject = Me.FileObject
            slItem.FileInfo = Me.FileInfo
            slItem.TreeviewName = Me.TreeviewName
            slItem.ShareProps = Me.ShareProps
            slItem.Shares = Me.Shares
            ' The two access-rule objects are duplicated through their own Clone rather than
            ' shared. A Nothing rule stays Nothing on the copy.
            If Me.ActiveDirectoryRule IsNot Nothing Then
                slItem.ActiveDirectoryRule = Me.ActiveDirectoryRule.Clone
            End If

            If Me.FileSystemRule IsNot Nothing Then
                slItem.FileSystemRule = Me.FileSystemRule.Clone
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one empty mySubItem per column of sListView, skipping the column whose identifier is
    ''' LocalizedStrings.strFrAdName because the item's own Text fills it. Each column must be a
    ''' myListViewColumnHeader, and calling this twice appends a second set.
    ''' </summary>
    Public Sub AddEmpySubItems(ByVal sListView As myListView)
        For Each sColHead As myListViewColumnHeader In sListView.Columns
            If sColHead.PropData.Identifier <> LocalizedStrings.strFrAdName Then
                Me.SubItems.Add(New mySubItem(String.Empty, sColHead.PropData))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins Text and each sub-item's text with ControlNames.hwg; Text A with sub-items x and y
    ''' gives A, hwg, x, hwg, y. Empty sub-items still add a separator, so field positions stay
    ''' aligned.
    ''' </summary>
    Public Function SubItemsAsString() As String
        Dim strToRet As String = Me.Text
        For I As Integer = 1 To Me.SubItems.Count - 1
            strToRet = strToRet & ControlNames.hwg & DirectCast(Me.SubItems.Item(I), mySubItem).Text
        Next
        Return strToRet
    End Function

    ''' <summary>
    ''' Header line to match SubItemsAsString. It starts with the strFrAdName identifier for Text,
    ''' then adds each sub-item's identifier. A sub-item without PropData adds a value to
    ''' SubItemsAsString but nothing here, so the two strings line up field by field only when every
    ''' sub-item has PropData.
    ''' </summary>
    Public Function ColumnsAsString() As String
        Dim ColumnProps As New AddProp(LocalizedStrings.strFrAdName)
        Dim strToRet As String = ColumnProps.Identifier
        For I As Integer = 1 To Me.SubItems.Count - 1
            If DirectCast(Me.SubItems.Item(I), mySubItem).PropData IsNot Nothing Then
                strToRet = strToRet & ControlNames.hwg & DirectCast(Me.SubItems.Item(I), mySubItem).PropData.Identifier
            End If
        Next
        Return strToRet
    End Function

    ''' <summary>
    ''' Checks the item's own PropData, then each sub-item in turn. A Nothing PropData on the item
    ''' or a sub-item throws, and the Catch reports it; the function then returns False even if a
    ''' later sub-item would have matched.
    ''' </summary>
    Public Function SubItemExists(ByVal strIdentifier As String) As Boolean
        Try
            If Me.PropData.Identifier = strIdentifier Then Return True
            For I As Integer = 1 To Me.SubItems.Count - 1
                If DirectCast(Me.SubItems.Item(I), mySubItem).PropData.Identifier = strIdentifier Then
                    Return True
                End If
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns Text when the identifier belongs to the item's own PropData. Otherwise it returns
    ''' the text of the first sub-item with that identifier, or an empty string if none matches.
    ''' Unlike the item's PropData, a sub-item's PropData is not checked for Nothing, and that case
    ''' ends in the Catch with an empty result.
    ''' </summary>
    Public Function GetValue(ByVal strIdentifier As String) As String
        Dim strValue As String = String.Empty
        Try
            If Me.PropData IsNot Nothing Then
                If Me.PropData.Identifier = strIdentifier Then
                    strValue = Me.Text
                    Return strValue
                End If
            End If

            For I As Integer = 1 To Me.SubItems.Count - 1
                If DirectCast(Me.SubItems.Item(I), mySubItem).PropData.Identifier = strIdentifier Then
                    strValue = Me.SubItems.Item(I).Text
                    Return strValue
                End If
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return strValue
    End Function

    ''' <summary>
    ''' Same lookup as GetValue but returns the stored cached copy instead: the item's CachedValue
    ''' for its own identifier, otherwise the matching mySubItem's CachedValue.
    ''' </summary>
    Public Function GetCachedValue(ByVal strIdentifier As String) As String
        Dim strValue As String = String.Empty
        Try
            If Me.PropData IsNot Nothing Then
                If Me.PropData.Identifier = strIdentifier Then
                    strValue = Me.CachedValue.ToString
                    Return strValue
                End If
            End If
            For I As Integer = 1 To Me.SubItems.Count - 1
                If DirectCast(Me.SubItems.Item(I), mySubItem).PropData.Identifier = strIdentifier Then
                    strValue = DirectCast(Me.SubItems.Item(I), mySubItem).CachedValue
                    Exit For
                End If
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return strValue
    End Function

    ''' <summary>
    ''' Writes only to sub-items from index 1 on, so the item's own CachedValue is never changed
    ''' here. Sub-items without PropData are skipped, the first match wins, and an identifier with
    ''' no match changes nothing.
    ''' </summary>
    Public Sub SetCachedValue(ByVal strIdentifier As String, ByVal strValue As String)
        Try
            For I As Integer = 1 To Me.SubItems.Count - 1
                Dim sSubItem As mySubItem = DirectCast(Me.SubItems.Item(I), mySubItem)
                If sSubItem.PropData IsNot Nothing Then
                    If sSubItem.PropData.Identifier = strIdentifier Then
                        sSubItem.CachedValue = strValue
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same search rules as SetCachedValue, applied to the visible text. The item's own column at
    ''' index 0 is not reachable through this method; set Text directly for it.
    ''' </summary>
    Public Sub SetValue(ByVal strIdentifier As String, ByVal strValue As String)
        Try
            For I As Integer = 1 To Me.SubItems.Count - 1
                Dim sSubItem As mySubItem = DirectCast(Me.SubItems.Item(I), mySubItem)
                If sSubItem.PropData IsNot Nothing Then
                    If sSubItem.PropData.Identifier = strIdentifier Then
                        sSubItem.Text = strValue
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Tests the account-disable bit of a user-account-control value. With ADSI's value 2 for
    ''' ADS_UF_ACCOUNTDISABLE, 514 And 2 gives 2, which is non-zero, so the prefix is returned; 512
    ''' And 2 gives 0 and an empty string.
    ''' </summary>
    Private Function GetDisabledPrefix(ByVal intDisabled As Integer) As String
        Dim strToRet As String = String.Empty
        Try
            If (intDisabled And CInt(ADS_USER_FLAG_ENUM.ADS_UF_ACCOUNTDISABLE)) <> 0 Then
                strToRet = StringResources2.DisabledPrefix
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return strToRet
    End Function

    ''' <summary>
    ''' Turns the raw name in mName into display text, then sets Text, CachedValue and ImageKey from
    ''' it.
    ''' </summary>
    Private Sub FormatName()
        Try
            ' For the category IsTombStone and IsDelobject test, everything from the first
            ' StringTable.vqt() onward is dropped. Split returns the whole string as element 0
            ' when the separator is absent, so names without it pass through unchanged.
            If mObjCategory = StringTableTwo.Message30 Then
                Dim strDeletedName() As String
                strDeletedName = Split(mName, StringTable.vqt())
                mName = strDeletedName(0)
            End If

            ' Escaped characters are turned into the plain separators first, then the naming
            ' prefixes in both letter cases are removed. Replace removes every occurrence of a
            ' prefix string, wherever it appears in the name, not only at the start.
            mName = mName.Replace(StringResources2.EscapedComma, Separators.iyv)
            mName = mName.Replace(StringResources2.EscapedEquals, Separators.iyx)
            mName = mName.Replace(StringResources2.CnPrefix, String.Empty)
            mName = mName.Replace(StringResources2.DcPrefix, String.Empty)
            mName = mName.Replace(StringResources2.OuPrefix, String.Empty)
            mName = mName.Replace(StringResources2.CnPrefixLower, String.Empty)
            mName = mName.Replace(StringResources2.DcPrefixLower, String.Empty)
            mName = mName.Replace(StringResources2.OuPrefixLower, String.Empty)
            mName = mName.Replace(StringResources2.EscapedSlash, Separators.izc)
            Me.Text = mName
            ' Local users and groups are marked IsLocal here as well as in the local-account
            ' constructors.
            If IsLocalUser Or IsLocalGroup Then
                IsLocal = True
            End If

            ' The display text can differ from the cleaned name. Foreign security principals show
            ' the name FSPtoSource resolves, and group policy containers show DisplayName, which
            ' may read the directory. CachedValue below still receives the cleaned mName, not this
            ' replaced text.
            If IsForeignSecurityPrincipal Then
                Me.Text = New FSPtoSource(Text, mAddDomain).RetSourceAdName

            ElseIf IsGroupPolicyContainer Then
                HowToConvertgpcTextToDisplayName(Me)
            End If
            Me.CachedValue = mName
            ' Built last, so it uses mDisabledPrefix and mObjCategory exactly as the constructor
            ' set them.
            Me.ImageKey = mDisabledPrefix & mObjCategory & SecondaryStrings.Text001

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the item's Text to its DisplayName. That getter loads the display name from the
    ''' directory when the item is an AD object and no name is cached yet.
    ''' </summary>
    Private Sub HowToConvertgpcTextToDisplayName(ByVal sLItem As myListViewItem)
        Try
            sLItem.Text = sLItem.DisplayName

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Converts a binary SID starting at offset 0 into its string form (S-1-...). The
    ''' SecurityIdentifier constructor throws on an array that is too short or malformed, and the
    ''' calling constructors catch that.
    ''' </summary>
    Private Function SidToString(ByVal bte() As Byte) As String
        Dim sID As New SecurityIdentifier(bte, 0)
        Return sID.ToString
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' Never returns Nothing: a Nothing field is replaced by an empty string on first read, so
    ''' comparisons with String.Empty work without a null check.
    ''' </summary>
    Public Property AdsPath() As String
        Get
            If mAdsPath Is Nothing Then mAdsPath = String.Empty
            Return mAdsPath
        End Get
        Set(ByVal value As String)
            mAdsPath = value
        End Set
    End Property

    Public Property CachedAdsPath() As String
        Get
            If mCachedAdsPath Is Nothing Then mCachedAdsPath = String.Empty
            Return mCachedAdsPath
        End Get
        Set(ByVal value As String)
            mCachedAdsPath = value
        End Set
    End Property

    ''' <summary>
    ''' The directory constructors start it as the formatted name, and GetCachedValue returns it for
    ''' the item's own identifier.
    ''' </summary>
    Public Property CachedValue() As String
        Get
            If mCachedValue Is Nothing Then mCachedValue = String.Empty
            Return mCachedValue
        End Get
        Set(ByVal value As String)
            mCachedValue = value
        End Set
    End Property

    Public Property OldName() As String
        Get
            If mOldName Is Nothing Then mOldName = String.Empty
            Return mOldName
        End Get
        Set(ByVal value As String)
            mOldName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the list view that currently holds the item, cast to myListView. When the item is in
    ''' no list, it returns the last stored or assigned value.
    ''' </summary>
    Public Property lView() As myListView
        Get
            If Me.ListView IsNot Nothing Then mListView = CType(Me.ListView, myListView)
            Return mListView
        End Get
        Set(ByVal value As myListView)
            mListView = value
        End Set
    End Property

    ''' <summary>
    ''' In Visual Basic, a string compared with = Nothing is also True for an empty string, so this
    ''' treats Nothing and empty alike and never returns Nothing.
    ''' </summary>
    Public Property ObjCategory() As String
        Get
            If mObjCategory = Nothing Then mObjCategory = String.Empty
            Return mObjCategory
        End Get
        Set(ByVal value As String)
            mObjCategory = value
        End Set
    End Property

    ''' <summary>
    ''' Reads objectSID from the directory only for AD categories. Because = Nothing is also True
    ''' for an empty string, an AD item whose lookup returned empty is looked up again on every Get.
    ''' </summary>
    Public Property SID() As String
        Get
            If mSid = Nothing AndAlso IsAd Then mSid = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrObjectSID)
            If mSid = Nothing Then mSid = String.Empty
            Return mSid
        End Get
        Set(ByVal value As String)
            mSid = value
        End Set
    End Property

    ''' <summary>
    ''' Kept after the first read. The Is Nothing test, unlike the = Nothing tests elsewhere, lets
    ''' an empty result stay cached.
    ''' </summary>
    Public Property ExchVersion() As String
        Get
            If mExchVersion Is Nothing Then mExchVersion = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrmsexchVersion)
            Return mExchVersion
        End Get
        Set(ByVal value As String)
            mExchVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Asks the directory on every Get and overwrites the field, so a value given to the setter
    ''' lasts only until the next read.
    ''' </summary>
    Public Property IsExchange() As Boolean
        Get
            mIsExchange = New ADEntry(AdsPath).RetExchange()
            Return mIsExchange
        End Get
        Set(ByVal value As Boolean)
            mIsExchange = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the home-directory attribute on every Get. The flag only ever goes to True, so once an
    ''' item has shown a home directory it keeps reporting True even if the attribute is later
    ''' cleared.
    ''' </summary>
    Public Property IsHomeDirectory() As Boolean
        Get
            Dim sEntry As New ADEntry(AdsPath)
            Dim strHomeDir As String = sEntry.RetAttrToString(LocalizedStrings.strFrHomeDirectory)
            If strHomeDir <> String.Empty Then mIsHomeDirectory = True
            Return mIsHomeDirectory
        End Get
        Set(ByVal value As Boolean)
            mIsHomeDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as IsHomeDirectory, applied to the profile-path attribute.
    ''' </summary>
    Public Property IsProfilePath() As Boolean
        Get
            Dim sEntry As New ADEntry(AdsPath)
            Dim strHomeDir As String = sEntry.RetAttrToString(LocalizedStrings.strFrProfilepath)
            If strHomeDir <> String.Empty Then mIsProfilePath = True
            Return mIsProfilePath
        End Get
        Set(ByVal value As Boolean)
            mIsProfilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Combines IsExchange, which queries the directory, with ExchVersion compared against
    ''' Labels.E. The next two properties compare with Labels.f and Labels.F in the same way, and
    ''' none of the three flags is cleared once True.
    ''' </summary>
    Public Property IsExch2003() As Boolean
        Get
            If IsExchange AndAlso ExchVersion = Labels.E Then
                mIsExch2003 = True
            End If
            Return mIsExch2003
        End Get
        Set(ByVal value As Boolean)
            mIsExch2003 = value
        End Set
    End Property

    Public Property IsExch2007() As Boolean
        Get
            If IsExchange AndAlso ExchVersion = Labels.f Then
                mIsExch2007 = True
            End If
            Return mIsExch2007
        End Get
        Set(ByVal value As Boolean)
            mIsExch2007 = value
        End Set
    End Property

    Public Property IsExch2010() As Boolean
        Get
            If IsExchange AndAlso ExchVersion = Labels.F Then
                mIsExch2010 = True
            End If
            Return mIsExch2010
        End Get
        Set(ByVal value As Boolean)
            mIsExch2010 = value
        End Set
    End Property

    Public Property AddDomain() As AddDomain
        Get
            ' Derived from AdsPath on first read when none was given, then kept. An item with an
            ' empty path keeps returning Nothing.
            If mAddDomain Is Nothing AndAlso AdsPath <> String.Empty Then mAddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            Return mAddDomain
        End Get
        Set(ByVal value As AddDomain)
            mAddDomain = value
        End Set
    End Property

    ''' <summary>
    ''' Built on first Get according to category. The three service-type categories use
    ''' Arrs.ArrWmiServiceView with the extra True argument, the process category uses
    ''' ArrWmiProcessView, and local users and groups use ArrSamFilterToLoad, each for Me.Computer.
    ''' Any other category leaves it Nothing unless assigned, and each Get tries again.
    ''' </summary>
    Public Property Data() As AddData
        Get
            If mData Is Nothing Then
                If Me.ObjCategory = StringTableTwo.Message33 Then
                    mData = New AddData(Arrs.ArrWmiServiceView, Me.Computer, True)

                ElseIf Me.ObjCategory = StringTableTwo.Message59 Then
                    mData = New AddData(Arrs.ArrWmiServiceView, Me.Computer, True)

                ElseIf Me.ObjCategory = StringTableTwo.Message34 Then
                    mData = New AddData(Arrs.ArrWmiServiceView, Me.Computer, True)

                ElseIf Me.ObjCategory = StringTableTwo.Message60 Then
                    mData = New AddData(Arrs.ArrWmiProcessView, Me.Computer)

                ElseIf IsLocalUser Then
                    mData = New AddData(Arrs.ArrSamFilterToLoad, Me.Computer)

                ElseIf IsLocalGroup Then
                    mData = New AddData(Arrs.ArrSamFilterToLoad, Me.Computer)
                End If
            End If
            Return mData
        End Get
        Set(ByVal value As AddData)
            mData = value
        End Set
    End Property

    ''' <summary>
    ''' Never Nothing: an empty ArrayList is created on first read, and ArrPrintersAsItems below
    ''' follows the same rule.
    ''' </summary>
    Public Property ArrPrintersAsStrings() As ArrayList
        Get
            If mArrPrintersAsStrings Is Nothing Then mArrPrintersAsStrings = New ArrayList
            Return mArrPrintersAsStrings
        End Get
        Set(ByVal value As ArrayList)
            mArrPrintersAsStrings = value
        End Set
    End Property

    Public Property ArrPrintersAsItems() As ArrayList
        Get
            If mArrPrintersAsItems Is Nothing Then mArrPrintersAsItems = New ArrayList
            Return mArrPrintersAsItems
        End Get
        Set(ByVal value As ArrayList)
            mArrPrintersAsItems = value
        End Set
    End Property

    ''' <summary>
    ''' Created on demand only for computer items, passing this item to ConnChecker. Every other
    ''' item returns whatever was assigned, possibly Nothing, so a caller needs to assign it before
    ''' using members that call Checker, such as ArrDependOnMe.
    ''' </summary>
    Public Property Checker() As ConnChecker
        Get
            If mChecker Is Nothing AndAlso IsComputer Then mChecker = New ConnChecker(Me)
            Return mChecker
        End Get
        Set(ByVal value As ConnChecker)
            mChecker = value
        End Set
    End Property

    Public Property IsTombStone() As Boolean
        Get
            ' Uses the same deleted-object category as IsDelobject and FormatName's name trimming.
            If ObjCategory = StringTableTwo.Message30 Then mIsTombStone = True
            Return mIsTombStone
        End Get
        Set(ByVal value As Boolean)
            mIsTombStone = value
        End Set
    End Property

    Public Property OS() As String
        Get
            ' Read once from the directory for computer items, and any result, including an empty
            ' string, is kept. Items that are not computers get an empty string.
            If mOS Is Nothing AndAlso IsComputer Then mOS = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrOperatingSystem)
            If mOS Is Nothing Then mOS = String.Empty
            Return mOS
        End Get
        Set(ByVal value As String)
            mOS = value
        End Set
    End Property

    Public Property IsWinXp() As Boolean
        Get
            ' OS is lower-cased with the current culture before the case-sensitive Contains, so
            ' StringResources2.OsWindowsXp must itself be lower case to match. The other Windows
            ' version properties below follow the same rule, and a match sets a flag that the
            ' getter never clears.
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.OsWindowsXp) Then
                mIsWinXp = True
            End If
            Return mIsWinXp
        End Get
        Set(ByVal value As Boolean)
            mIsWinXp = value
        End Set
    End Property

    Public Property IsWinVista() As Boolean
        Get
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.OsVista) Then
                mIsWinVista = True
            End If
            Return mIsWinVista
        End Get
        Set(ByVal value As Boolean)
            mIsWinVista = value
        End Set
    End Property

    Public Property IsWin7() As Boolean
        Get
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.OsWindows7) Then
                mIsWin7 = True
            End If
            Return mIsWin7
        End Get
        Set(ByVal value As Boolean)
            mIsWin7 = value
        End Set
    End Property

    Public Property IsWin2k() As Boolean
        Get
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.Os2000) Then
                mIsWin2k = True
            End If
            Return mIsWin2k
        End Get
        Set(ByVal value As Boolean)
            mIsWin2k = value
        End Set
    End Property

    Public Property IsWin2k3() As Boolean
        Get
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.Os2003) Then
                mIsWin2k3 = True
            End If
            Return mIsWin2k3
        End Get
        Set(ByVal value As Boolean)
            mIsWin2k3 = value
        End Set
    End Property

    Public Property IsWin2k8() As Boolean
        Get
            Dim strLcase As String = OS.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If strLcase.Contains(StringResources2.Os2008) Then
                mIsWin2k8 = True
            End If
            Return mIsWin2k8
        End Get
        Set(ByVal value As Boolean)
            mIsWin2k8 = value
        End Set
    End Property

#Region " IsDirObjs "

    ''' <summary>
    ''' The category properties in this region share one pattern: the getter sets its field to True
    ''' when ObjCategory equals one StringTableTwo entry and otherwise leaves the field as it was.
    ''' The result is therefore True if the category matches now or the flag was set earlier.
    ''' </summary>
    Public Property IsUser() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message02 Then mIsUser = True
            Return mIsUser
        End Get
        Set(ByVal value As Boolean)
            mIsUser = value
        End Set
    End Property

    Public Property IsLeafObject() As Boolean
        Get
            ' Uses Or, not OrElse, so all five category getters run and each may raise its own
            ' flag as a side effect.
            If IsUser Or IsComputer Or IsContact Or IsForeignSecurityPrincipal Or IsDynamicDistributionList Then mIsLeafObject = True
            Return mIsLeafObject
        End Get
        Set(ByVal value As Boolean)
            mIsLeafObject = value
        End Set
    End Property

    Public Property IsLocalUser() As Boolean
        Get
            ' The local-account constructors test this right after setting ObjCategory, and
            ' FormatName and Data also branch on it.
            If ObjCategory = StringTableTwo.Message63 Then mIsLocalUser = True
            Return mIsLocalUser
        End Get
        Set(ByVal value As Boolean)
            mIsLocalUser = value
        End Set
    End Property

    Public Property IsComputer() As Boolean
        Get
            ' Also gates the lazy Checker and OS properties; other items never get an automatic
            ' checker or an operating-system lookup.
            If ObjCategory = StringTableTwo.Message04 Then mIsComputer = True
            Return mIsComputer
        End Get
        Set(ByVal value As Boolean)
            mIsComputer = value
        End Set
    End Property

    Public Property IsGroup() As Boolean
        Get
            ' Gates the profile checks in CheckProfile and the directory constructor, as well as
            ' the lazy GroupType read.
            If ObjCategory = StringTableTwo.Message03 Then mIsGroup = True
            Return mIsGroup
        End Get
        Set(ByVal value As Boolean)
            mIsGroup = value
        End Set
    End Property

    Public Property IsLocalGroup() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message64 Then mIsLocalGroup = True
            Return mIsLocalGroup
        End Get
        Set(ByVal value As Boolean)
            mIsLocalGroup = value
        End Set
    End Property

    Public Property IsOrganizationalUnit() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message06 Then mIsOrganizationalUnit = True
            Return mIsOrganizationalUnit
        End Get
        Set(ByVal value As Boolean)
            mIsOrganizationalUnit = value
        End Set
    End Property

    Public Property IsContainer() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message10 Then mIsContainer = True
            Return mIsContainer
        End Get
        Set(ByVal value As Boolean)
            mIsContainer = value
        End Set
    End Property

    Public Property IsContainerObject() As Boolean
        Get
            ' True for the categories IsContainer or IsOrganizationalUnit test, and like the
            ' others it is not cleared once set.
            If IsContainer Or IsOrganizationalUnit Then mIsContainerObject = True
            Return mIsContainerObject
        End Get
        Set(ByVal value As Boolean)
            mIsContainerObject = value
        End Set
    End Property

    Public Property IsBuiltinDomain() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message40 Then mIsBuiltinDomain = True
            Return mIsBuiltinDomain
        End Get
        Set(ByVal value As Boolean)
            mIsBuiltinDomain = value
        End Set
    End Property

    Public Property IsContact() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message05 Then mIsContact = True
            Return mIsContact
        End Get
        Set(ByVal value As Boolean)
            mIsContact = value
        End Set
    End Property

    Public Property IsWin32_Process() As Boolean
        Get
            ' The four WMI category properties use the same StringTableTwo entries that the
            ' ManagementObject constructor and Data switch on.
            If ObjCategory = StringTableTwo.Message60 Then mIsWin32Process = True
            Return mIsWin32Process
        End Get
        Set(ByVal value As Boolean)
            mIsWin32Process = value
        End Set
    End Property

    Public Property IsWin32_Service() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message33 Then mIsWin32Service = True
            Return mIsWin32Service
        End Get
        Set(ByVal value As Boolean)
            mIsWin32Service = value
        End Set
    End Property

    Public Property IsWin32_BaseService() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message59 Then mIsWin32BaseService = True
            Return mIsWin32BaseService
        End Get
        Set(ByVal value As Boolean)
            mIsWin32BaseService = value
        End Set
    End Property

    Public Property IsWin32_SystemDriver() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message34 Then mIsWin32SystemDriver = True
            Return mIsWin32SystemDriver
        End Get
        Set(ByVal value As Boolean)
            mIsWin32SystemDriver = value
        End Set
    End Property

    Public Property IsEvent() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message35 Then mIsEvent = True
            Return mIsEvent
        End Get
        Set(ByVal value As Boolean)
            mIsEvent = value
        End Set
    End Property

    Public Property IsEmail() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message77 Then mIsEmail = True
            Return mIsEmail
        End Get
        Set(ByVal value As Boolean)
            mIsEmail = value
        End Set
    End Property

    Public Property IsFolder() As Boolean
        Get
            ' Matches the category the DirectoryInfo constructor assigns.
            If ObjCategory = StringTableTwo.Message56 Then mIsFolder = True
            Return mIsFolder
        End Get
        Set(ByVal value As Boolean)
            mIsFolder = value
        End Set
    End Property

    Public Property IsSharedFolder() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message57 Then mIsSharedFolder = True
            Return mIsSharedFolder
        End Get
        Set(ByVal value As Boolean)
            mIsSharedFolder = value
        End Set
    End Property

    Public Property IsDriveLetter() As Boolean
        Get
            ' IsDriveLetter and IsDrive test the same entry, Message32, but keep separate fields,
            ' so setting one through its setter does not change the other.
            If ObjCategory = StringTableTwo.Message32 Then mIsDriveLetter = True
            Return mIsDriveLetter
        End Get
        Set(ByVal value As Boolean)
            mIsDriveLetter = value
        End Set
    End Property

    Public Property IsRight() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message62 Then mIsRight = True
            Return mIsRight
        End Get
        Set(ByVal value As Boolean)
            mIsRight = value
        End Set
    End Property

    Public Property IsAd() As Boolean
        Get
            ' True once ObjCategory is in Arrs.ArrIsAd. SID, DisplayName, SamAccountName,
            ' DistinguishedName and IsDisabled use it to decide whether to read the directory or
            ' which rule applies.
            If Arrs.ArrIsAd.Contains(ObjCategory) Then
                mIsAd = True
            End If
            Return mIsAd
        End Get
        Set(ByVal value As Boolean)
            mIsAd = value
        End Set
    End Property

    Public Property DistinguishedName() As String
        Get
            ' Recomputed from AdsPath on every Get for AD items, replacing anything set through
            ' the setter. Other items return the set value, which is Nothing by default.
            If IsAd Then
                mDistinguishedName = New ADDomain().GetDistNameFromAdsPath(AdsPath)
            End If
            Return mDistinguishedName
        End Get
        Set(ByVal value As String)
            mDistinguishedName = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            ' Lazy directory read for AD items, tried again on each Get while the cached name is
            ' empty, so an empty attribute costs a lookup each time.
            If mDisplayName = Nothing Then mDisplayName = String.Empty
            If IsAd AndAlso mDisplayName = String.Empty Then
                mDisplayName = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrDisplayName)
            End If
            Return mDisplayName
        End Get
        Set(ByVal value As String)
            mDisplayName = value
        End Set
    End Property

    Public Property SamAccountName() As String
        Get
            ' Same caching rule as DisplayName, applied to the SAM account name.
            If mSamAccountName = Nothing Then mSamAccountName = String.Empty
            If IsAd AndAlso mSamAccountName = String.Empty Then
                mSamAccountName = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrSamAccountName)
            End If
            Return mSamAccountName
        End Get
        Set(ByVal value As String)
            mSamAccountName = value
        End Set
    End Property

    Public Property IsForeignSecurityPrincipal() As Boolean
        Get
            ' Drives the FSPtoSource name swap in FormatName.
            If ObjCategory = StringTableTwo.Message07 Then mIsForeignSecurityPrincipal = True
            Return mIsForeignSecurityPrincipal
        End Get
        Set(ByVal value As Boolean)
            mIsForeignSecurityPrincipal = value
        End Set
    End Property


    Public Property IsGroupPolicyContainer() As Boolean
        Get
            ' Drives the swap of Text for DisplayName in FormatName.
            If ObjCategory = StringTableTwo.Message22 Then mIsGroupPolicyContainer = True
            Return mIsGroupPolicyContainer
        End Get
        Set(ByVal value As Boolean)
            mIsGroupPolicyContainer = value
        End Set
    End Property

    Public Property IsCriticalSystemObject() As Boolean
        Get
            If Not IsCriticalSystemObjectIsAsked Then
                ' The attribute is read once per item. Clearing IsCriticalSystemObjectIsAsked
                ' forces a re-read. CBool throws on a string it cannot convert, and because the
                ' flag is set only after the conversion succeeds, the next Get tries again. A
                ' missing attribute reads as False.
                Dim strCritical As String = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrIsCriticalSystemObject)
                mIsCriticalSystemObject = strCritical <> String.Empty AndAlso CBool(strCritical)
                IsCriticalSystemObjectIsAsked = True
            End If
            Return mIsCriticalSystemObject
        End Get
        Set(ByVal value As Boolean)
            mIsCriticalSystemObject = value
        End Set
    End Property

    Public Property IsProfile() As Boolean
        Get
            ' Runs CheckProfile on every Get, which queries the directory for groups not yet known
            ' to be profiles, and then returns the field.
            CheckProfile(AdsPath)
            Return mIsProfile
        End Get
        Set(ByVal value As Boolean)
            mIsProfile = value
        End Set
    End Property

    ''' <summary>
    ''' Checks only groups. When the flag is already set, the directory is not queried and only the
    ''' image key is adjusted. Otherwise the profile-data attribute, read as one string, must
    ''' contain both the ObjectStateFlags.hgo marker and the joined ControlNames.hxf, Labels.k and
    ''' ConfigTextSix text, in lower case. That is looser than the constructor, which needs one
    ''' value equal to the joined text.
    ''' </summary>
    Private Sub CheckProfile(ByVal strAdsPath As String)
        Try
            If Not IsGroup Then Exit Sub
            If mIsProfile Then
                ' The Text004 prefix is added only when ImageKey is exactly
                ' SecondaryStrings.Text011, so a key that already carries the prefix is not
                ' prefixed twice.
                If Me.ImageKey = SecondaryStrings.Text011 Then Me.ImageKey = SecondaryStrings.Text004 & Me.ImageKey
                mIsProfile = True
                Exit Sub

            Else
                Dim sEntry As New ADEntry(strAdsPath, True)
                Dim strData As String = sEntry.RetAttrToString(New AddProp(LocalizedStrings.strFrProfileData).PropName)
                Dim strDataLcase As String = strData.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                If strDataLcase.Contains(ObjectStateFlags.hgo.ToLower(System.Globalization.CultureInfo.CurrentCulture)) AndAlso strDataLcase.Contains(ControlNames.hxf.ToLower(System.Globalization.CultureInfo.CurrentCulture) & Labels.k & ConfigTexts.ConfigTextSix.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then
                    If Me.ImageKey = SecondaryStrings.Text011 Then Me.ImageKey = SecondaryStrings.Text004 & Me.ImageKey
                    mIsProfile = True
                End If
                sEntry.DoCloseConn()
            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Public Property GroupType() As String
        Get
            ' Lazy directory read for groups, tried again on each Get while empty. Other items
            ' return the set value or an empty string.
            If mGroupType Is Nothing Then mGroupType = String.Empty
            If IsGroup AndAlso mGroupType = String.Empty Then
                mGroupType = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrGroupType)
            End If
            Return mGroupType
        End Get
        Set(ByVal value As String)
            mGroupType = value
        End Set
    End Property

    Public Property IsDomainLocal() As Boolean
        Get
            ' Compares the GroupType text with both the security and the distribution variant.
            ' IsGlobal and IsUniversal do the same with their own pair, and the first Get on a
            ' group may read the directory through GroupType.
            If GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Then mIsDomainLocal = True
            Return mIsDomainLocal
        End Get
        Set(ByVal value As Boolean)
            mIsDomainLocal = value
        End Set
    End Property

    Public Property IsGlobal() As Boolean
        Get
            If GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then mIsGlobal = True
            Return mIsGlobal
        End Get
        Set(ByVal value As Boolean)
            mIsGlobal = value
        End Set
    End Property

    Public Property IsUniversal() As Boolean
        Get
            If GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then mIsUniversal = True
            Return mIsUniversal
        End Get
        Set(ByVal value As Boolean)
            mIsUniversal = value
        End Set
    End Property

    Public Property IsDisabled() As Boolean 'Get current disabled property independent on cached
        Get
            ' Derived from ImageKey rather than the directory: True when the key starts with
            ' StringResources2.DisabledPrefix. For AD items only users, computers and print queues
            ' count; otherwise only local users do. The field is reset on each Get, so a value
            ' given to the setter has no lasting effect.
            mIsDisabled = False
            If IsAd Then
                If IsUser Or IsComputer Or IsPrintQueue Then
                    If ImageKey.StartsWith(StringResources2.DisabledPrefix) Then mIsDisabled = True
                End If
            Else
                If IsLocalUser AndAlso ImageKey.StartsWith(StringResources2.DisabledPrefix) Then
                    mIsDisabled = True
                End If
            End If
            Return mIsDisabled
        End Get
        Set(ByVal value As Boolean)
            mIsDisabled = value
        End Set
    End Property

    Public Property IsDisabledPrintQueue() As Boolean 'Get current disabled property independent on cached
        Get
            ' Same ImageKey rule as IsDisabled, limited to AD print queues.
            mIsDisabledPrintQueue = False
            If IsAd Then
                If IsPrintQueue Then
                    If ImageKey.StartsWith(StringResources2.DisabledPrefix) Then mIsDisabledPrintQueue = True
                End If
            End If
            Return mIsDisabledPrintQueue
        End Get
        Set(ByVal value As Boolean)
            mIsDisabledPrintQueue = value
        End Set
    End Property

    Public Property IsPrintQueue() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message11 Then mIsPrintQueue = True
            Return mIsPrintQueue
        End Get
        Set(ByVal value As Boolean)
            mIsPrintQueue = value
        End Set
    End Property

    Public Property IsDomainDns() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message09 Then mIsDomainDns = True
            Return mIsDomainDns
        End Get
        Set(ByVal value As Boolean)
            mIsDomainDns = value
        End Set
    End Property

    Public Property IsDelobject() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message30 Then mIsDelObject = True
            Return mIsDelObject
        End Get
        Set(ByVal value As Boolean)
            mIsDelObject = value
        End Set
    End Property

    Public Property IsShadow() As Boolean
        Get
            ' When no category is known, this fetches one from the directory and stores it through
            ' ObjCategory, which changes the result of every other category property on this item.
            If ObjCategory = String.Empty Then
                ObjCategory = New ADEntry(AdsPath).RetObjCategory
            End If
            If ObjCategory = StringTableTwo.Message61 Then mIsShadow = True
            Return mIsShadow
        End Get
        Set(ByVal value As Boolean)
            mIsShadow = value
        End Set
    End Property

    Public Property IsKnownForeignPrincipal() As Boolean
        Get
            ' Compares the item's Text against each PopName in Arrs.ArrKnownForeignPrincipals, and
            ' the first match sets the flag. For foreign security principals, FormatName has
            ' already replaced Text with the resolved name.
            If ObjCategory = StringTableTwo.Message07 Then
                For Each kSid As AddKnownSids In Arrs.ArrKnownForeignPrincipals
                    If kSid.PopName = Text Then
                        mIsKnownForeignPrincipal = True
                        Exit For
                    End If
                Next
            End If
            Return mIsKnownForeignPrincipal
        End Get
        Set(ByVal value As Boolean)
            mIsKnownForeignPrincipal = value
        End Set
    End Property

    Default Public Property IsDC(ByVal sAddDomain As AddDomain) As Boolean
        Get
            ' Declared Default, so item(domain) reads it. It compares Text with the Name of each
            ' controller in sAddDomain.arrDomainControllers without stopping at a match, and a
            ' Nothing domain throws here.
            For Each sDomCtrl As System.DirectoryServices.ActiveDirectory.DomainController In sAddDomain.arrDomainControllers
                If Text = sDomCtrl.Name Then mIsDC = True
            Next
            Return mIsDC
        End Get
        Set(ByVal value As Boolean)
            mIsDC = value
        End Set
    End Property

    Public Property IsDynamicDistributionList() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message08 Then mIsDynamicDistributionList = True
            Return mIsDynamicDistributionList
        End Get
        Set(ByVal value As Boolean)
            mIsDynamicDistributionList = value
        End Set
    End Property

#End Region

#Region " IsWmiObjs "

    Public Property ArrDependOnMe() As ArrayList
        Get
            'wmic service where Name="browser" assoc /resultClass:Win32_Service /assocClass:Win32_DependentService
            'wmic service where Name="browser" assoc /assocClass:Win32_DependentService
            If Checker.IsWmiConnected Then
                ' Runs the WMI associators query only while Checker reports a connection and no
                ' list is stored. The query is built from the category and Data.ServiceShortName,
                ' so Data must resolve for this category. Without a connection, the stored list or
                ' Nothing is returned.
                If mArrDependOnMe Is Nothing Then
                    Dim strAssociatorsAntecedent As String = WmiQueries.strFrAssociatorsAntecedent(ObjCategory, Data.ServiceShortName)
                    mArrDependOnMe = New WMIget(Checker).ReturnDependencies(strAssociatorsAntecedent, QuaternaryStrings.QuaternarySlot05)
                End If
            End If
            Return mArrDependOnMe
        End Get
        Set(ByVal value As ArrayList)
            mArrDependOnMe = value
        End Set
    End Property

    Public Property ArrIDependOn() As ArrayList
        Get
            'wmic service where name="Dhcp" assoc /resultClass:Win32_service /assocClass:Win32_DependentService
            'wmic service where name="Dhcp" assoc /assocClass:Win32_DependentService
            If Checker.IsWmiConnected Then
                ' Same as ArrDependOnMe, but with the dependent-side query and
                ' QuaternaryStrings.QuaternarySlot04.
                If mArrIDependOn Is Nothing Then
                    Dim strAssociatorsDependent As String = WmiQueries.strFrstrFrAssociatorsDependent(ObjCategory, Data.ServiceShortName)
                    mArrIDependOn = New WMIget(Checker).ReturnDependencies(strAssociatorsDependent, QuaternaryStrings.QuaternarySlot04)
                End If
            End If
            Return mArrIDependOn
        End Get
        Set(ByVal value As ArrayList)
            mArrIDependOn = value
        End Set
    End Property

    Public Property ArrChangeStates() As ArrayList
        Get
            ' Never Nothing: an empty ArrayList is created on first read.
            If mArrChangeStates Is Nothing Then mArrChangeStates = New ArrayList
            Return mArrChangeStates
        End Get
        Set(ByVal value As ArrayList)
            mArrChangeStates = value
        End Set
    End Property

#End Region

#Region " IsWscObjs "

    Public Property IsOutPutBox() As Boolean
        Get
            ' The properties in this region follow the same category pattern, with Message69,
            ' Message70 and Message78.
            If ObjCategory = StringTableTwo.Message69 Then mIsOutPutBox = True
            Return mIsOutPutBox
        End Get
        Set(ByVal value As Boolean)
            mIsOutPutBox = value
        End Set
    End Property

    Public Property IsTestrunentry() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message70 Then mIsTestrunentry = True
            Return mIsTestrunentry
        End Get
        Set(ByVal value As Boolean)
            mIsTestrunentry = value
        End Set
    End Property

    Public Property IsBulkitem() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message78 Then mIsBulkitem = True
            Return mIsBulkitem
        End Get
        Set(ByVal value As Boolean)
            mIsBulkitem = value
        End Set
    End Property

#End Region

#Region " IsLocals "

    Public Property IsObjCatUnknown() As Boolean
        Get
            ' The properties in this region follow the same category pattern. IsFilter matches the
            ' category the filter constructor assigns.
            If ObjCategory = StringTableTwo.Message58 Then mIsObjCatUnknown = True
            Return mIsObjCatUnknown
        End Get
        Set(ByVal value As Boolean)
            mIsObjCatUnknown = value
        End Set
    End Property

    Public Property IsHelp() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message72 Then mIsHelp = True
            Return mIsHelp
        End Get
        Set(ByVal value As Boolean)
            mIsHelp = value
        End Set
    End Property

    Public Property IsBook() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message71 Then mIsBook = True
            Return mIsBook
        End Get
        Set(ByVal value As Boolean)
            mIsBook = value
        End Set
    End Property

    Public Property IsTutorial() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message73 Then mIsTutorial = True
            Return mIsTutorial
        End Get
        Set(ByVal value As Boolean)
            mIsTutorial = value
        End Set
    End Property

    Public Property IsFunction() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message74 Then mIsFunction = True
            Return mIsFunction
        End Get
        Set(ByVal value As Boolean)
            mIsFunction = value
        End Set
    End Property

    Public Property IsFilter() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message36 Then mIsFilter = True
            Return mIsFilter
        End Get
        Set(ByVal value As Boolean)
            mIsFilter = value
        End Set
    End Property

    Public Property IsDrive() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message32 Then mIsDrive = True
            Return mIsDrive
        End Get
        Set(ByVal value As Boolean)
            mIsDrive = value
        End Set
    End Property

    Public ReadOnly Property ShareData() As ShareData
        Get
            ' Read-only and created on first read with this item as its argument. SetClone copies
            ' the field, so a clone made after the first read shares the same ShareData object.
            If mShareData Is Nothing Then mShareData = New ShareData(Me)
            Return mShareData
        End Get
    End Property

#End Region

#End Region

    ''' <summary>
    ''' True for a domain controller of the item's own domain: its local groups are the domain's
    ''' built-in groups, so the computer adds no built-in groups of its own to a token.
    ''' </summary>
    Public ReadOnly Property IsAddDomainComputer() As Boolean
        Get
            ' IsDC loops over the domain's controllers without a null check, so a missing domain
            ' returns False here first. The AddDomain getter may still derive one from AdsPath
            ' before this test.
            If Me.AddDomain Is Nothing Then Return False
            Return Me.IsDC(Me.AddDomain)
        End Get
    End Property

End Class
End Namespace
