' Creates, changes and deletes Windows network shares on a remote computer through the Net share
' API. It builds a share-level DACL from a list of permission entries, then records each outcome
' as messages and in the application's share list. Each public operation of ApiShare loads
' existing share properties where needed and stores the values to apply. It then builds the ACL,
' security descriptor and SHARE_INFO_502 in unmanaged memory, makes one Net API call and maps its
' status; in Finally it frees the unmanaged memory and runs post-processing gated on myIsChanged.
' ExplicitRule turns one SharePermissionEntry into an EXPLICIT_ACCESS, StringToPermissionList
' parses the text that SharePermissionEntry.AsString produces back into entries, and Everyone
' supplies a one-entry list for the Everyone SID.
#Region " Imports "

Imports System.Security.Principal
Imports Localization


#End Region

Namespace AducPlus
Public Class ApiShare

#Region " Private variables "

    ''' <summary>
    ''' The computer whose Text is the server name for every Net API call; its Checker feeds the WMI
    ''' lookup and its AddDomain feeds the messages.
    ''' </summary>
    Private myComputerItem As myListViewItem
    ''' <summary>
    ''' Chooses where failure texts go: True shows a message box only, False writes to the output
    ''' box only.
    ''' </summary>
    Private myIsShowMessageBox As Boolean

    ''' <summary>
    ''' Folder, share name and local path are fixed at construction; the share name and path also go
    ''' into SHARE_INFO_502 and into every message.
    ''' </summary>
    Private myFolderName As String
    Private myShareName As String
    Private myLocalPath As String

    ''' <summary>
    ''' Values to apply, set by SetProps and, for one property, by SetChange; MakeOujectBoxes writes
    ''' them and post-processing compares them with the old values.
    ''' </summary>
    Private myShareComment As String
    Private myMaximumAllowed As Integer
    Private mySharePermissions As List(Of SharePermissionEntry)
    ''' <summary>
    ''' Only CreateShare sets this; PostProcess4 attaches it to the list entry when it is not
    ''' Nothing.
    ''' </summary>
    Private myAdsPath As String

    ''' <summary>
    ''' Managed security descriptor: it is initialized, given the DACL and validated, then copied
    ''' into unmanaged memory by MakeSecurityBoxes.
    ''' </summary>
    Private mySecurityDescriptor As WindowsApi.SECURITY_DESCRIPTOR
    Private myShareInfo As WindowsApi.SHARE_INFO_502
    ''' <summary>
    ''' Status of the last Net API call, read by ShareErrorConditions.
    ''' </summary>
    Private myNetAPIStatus As WindowsApi.NET_API_STATUS

    ''' <summary>
    ''' Unmanaged copy of the security descriptor made by MakeSecurityBoxes; the share info points
    ''' to it, and it is released with FreeCoTaskMem.
    ''' </summary>
    Private myOldAcl As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' ACL grown by merging one entry at a time in IsX86AclFailed or IsX64AclFailed, or the empty
    ''' ACL from MakeEmptyAcl; it is released with FreeHGlobal and reset to zero.
    ''' </summary>
    Private myNewAcl As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Only ShareErrorConditions sets this, to True and only on NERR_Success; it is the public
    ''' methods' return value and the gate for all post-processing.
    ''' </summary>
    Private myIsChanged As Boolean

    ''' <summary>
    ''' Backing field for ShareProps; it stays Nothing until the first constructor supplies it or a
    ''' WMI lookup fills it.
    ''' </summary>
    Private myShareProps As AddShareProps

    ''' <summary>
    ''' Lazily cached old comment; Nothing means not loaded yet.
    ''' </summary>
    Private myOldComment As String
    ''' <summary>
    ''' -100 marks OldMaximumAllowed as not loaded yet, a value distinct from -1, which the share
    ''' info uses for no connection limit.
    ''' </summary>
    Private myOldMaximumAllowed As Integer = -100

#End Region

#Region " New "

    ''' <summary>
    ''' Uses the given share properties, so the old comment, limit and permissions come from them
    ''' without a WMI query. Revision 1 matches the revision that InitializeSecurityDescriptor
    ''' receives later.
    ''' </summary>
    Public Sub New(ByVal sComputerItem As myListViewItem, ByVal sShareProps As AddShareProps, ByVal sIsShowMessageBox As Boolean)
        myComputerItem = sComputerItem

        ' Deze voor get Props indien nodig 
        ShareProps = sShareProps

        myIsShowMessageBox = sIsShowMessageBox

        myFolderName = sShareProps.Foldername

        myLocalPath = sShareProps.LocalPath
        myShareName = sShareProps.ShareName

        mySecurityDescriptor.Revision = 1

    End Sub


    ''' <summary>
    ''' Leaves myShareProps Nothing, so the first read of ShareProps queries WMI for the share by
    ''' name; CreateShare never reads it.
    ''' </summary>
    Public Sub New(ByVal sComputerItem As myListViewItem, ByVal sFolderName As String, ByVal sLocalPath As String, _
                   ByVal sShareName As String, ByVal sIsShowMessageBox As Boolean)
        myComputerItem = sComputerItem

        myFolderName = sFolderName
        myLocalPath = sLocalPath
        myShareName = sShareName
        myIsShowMessageBox = sIsShowMessageBox

        mySecurityDescriptor.Revision = 1

    End Sub

#End Region


#Region " Get "

    ''' <summary>
    ''' On first read, when none was supplied, the share is fetched by myShareName through
    ''' WMIGetShareOnName; IsGetPropsComplete treats a Nothing result as incomplete.
    ''' </summary>
    Private Property ShareProps As AddShareProps

        Get

            ' Alleen eerste keer 
            If myShareProps Is Nothing Then

                ' Doe Props 
                myShareProps = New WMIGetShareOnName(myComputerItem.Checker, myShareName).Share

            End If

            Return myShareProps

        End Get

        Set(value As AddShareProps)
            myShareProps = value
        End Set

    End Property


    ''' <summary>
    ''' Read from the cached share properties, so it reflects the share as it was loaded before any
    ''' Net API call; a Nothing comment is re-read on every access.
    ''' </summary>
    Private ReadOnly Property OldComment As String

        Get

            If myOldComment Is Nothing Then

                ' Comment ophalen
                myOldComment = ShareProps.Comment

            End If

            Return myOldComment

        End Get

    End Property


    ''' <summary>
    ''' Example: with a loaded share limit of 10, the first read replaces -100 with 10 and later
    ''' reads return 10 without touching ShareProps.
    ''' </summary>
    Private ReadOnly Property OldMaximumAllowed As Integer

        Get

            If myOldMaximumAllowed = -100 Then

                ' MaximumAllowed ophalen
                myOldMaximumAllowed = ShareProps.MaximumAllowed

            End If

            Return myOldMaximumAllowed

        End Get

    End Property


    Private myOldSharePermissions As List(Of SharePermissionEntry)
    ''' <summary>
    ''' Keeps the list object from ShareProps as is, giving the pre-change permission list used in
    ''' comparisons.
    ''' </summary>
    Private ReadOnly Property OldSharePermissions() As List(Of SharePermissionEntry)

        Get

            If myOldSharePermissions Is Nothing Then

                ' Permissions ophalen
                myOldSharePermissions = ShareProps.SharePermissions

            End If

            Return myOldSharePermissions

        End Get

    End Property


    Private myEveryOnePermissions As List(Of SharePermissionEntry)

    ''' <summary>
    ''' A one-entry list granting read to Everyone, built once; PostProcessDelete compares the
    ''' deleted share's permissions against it.
    ''' </summary>
    Private ReadOnly Property EveryOnePermissions() As List(Of SharePermissionEntry)

        Get

            If myEveryOnePermissions Is Nothing Then

                ' Doe everyone
                myEveryOnePermissions = New Everyone().EveryoneSharePermisssions(HomeRightsSets.rkRead)

            End If

            Return myEveryOnePermissions

        End Get

    End Property
#End Region


#Region " Share verwijderen "

    ''' <summary>
    ''' Deletes the share by name and, on success, posts messages and removes it from the share
    ''' list. The old values are loaded first because PostProcessDelete reports them. It returns
    ''' False when the properties can't be loaded or the call fails, since Return Nothing in a
    ''' Boolean function yields False.
    ''' </summary>
    Public Function DeleteShare() As Boolean

        Try

            ' Reading the properties here triggers the WMI lookup when only a name was given, and
            ' that must happen before NetShareDel removes the share.
            If IsGetPropsComplete() Then

                ' Waarden
                SetProps(OldComment, OldMaximumAllowed, OldSharePermissions)

                ' Delete
                MyApiDeleteShare()

                ' Errcon, failed, fallback etc 
                ShareErrorConditions()

            Else

                ' Finally still runs, but with myIsChanged False every post-processing step exits
                ' at once.
                Return Nothing

            End If


        Catch Err As Exception

            ' Exceptions are reported here and not rethrown, so the method then returns
            ' myIsChanged.
            Dim ec As New ErrControl(Err)
            ec.FormErCon()

        Finally

            ' Runs on every path, including early returns and exceptions, so memory from a partly
            ' built descriptor is released.
            MyFreeSrd()
            PostProcessDelete()
            PostProcess3()

        End Try

        ' Compleet? 
        Return myIsChanged

    End Function


    Private Sub MyApiDeleteShare()

        ' The third argument is reserved and passed as zero; server and share name alone identify
        ' the share.
        myNetAPIStatus = WindowsApi.NetShareDel(myComputerItem.Text, myShareName, 0)

    End Sub

#End Region


#Region " Share aanmaken "

    ''' <summary>
    ''' Creates a new share with the given comment, limit and permissions; no existing properties
    ''' are loaded because the share does not exist yet. On success it posts an add message and adds
    ''' the share to the list with sAdsPath attached.
    ''' </summary>
    Public Function CreateShare(ByVal sShareComment As String, ByVal sMaximumAllowed As Integer, _
                                ByVal sSharePermissions As List(Of SharePermissionEntry), ByVal sAdsPath As String) As Boolean

        Try

            ' Add path 
            myAdsPath = sAdsPath


            ' Waarden
            SetProps(sShareComment, sMaximumAllowed, sSharePermissions)

            ' Eeste nodig?
            If IsSecurityComplete() Then

                ' Share aanmaken 
                MyApiCreateShare()

                ' Errcon, failed, fallback 
                ShareErrorConditions()

            Else

                ' A security step failed and has already shown its own message; returning False
                ' skips the API call.
                Return Nothing

            End If


        Catch Err As Exception

            Dim ec As New ErrControl(Err)
            ec.FormErCon()

        Finally

            ' PostProcess1 and PostProcess4 act only when NetShareAdd succeeded.
            MyFreeSrd()
            PostProcess1()
            PostProcess4()

        End Try


        ' Compleet?
        Return myIsChanged

    End Function


    Private Sub MyApiCreateShare()


        ' Level 502 tells NetShareAdd the buffer is a SHARE_INFO_502, which carries the security
        ' descriptor; the last argument would receive a parameter error index and is not read
        ' here.
        myNetAPIStatus = WindowsApi.NetShareAdd(myComputerItem.Text, 502, myShareInfo, Nothing)

    End Sub

#End Region


#Region " Share wijzigen "

    ''' <summary>
    ''' Replaces comment, limit and permissions of an existing share in one NetShareSetInfo call.
    ''' The old values must be loaded before the call so that PostProcess2 can compare them with the
    ''' new ones afterwards. Either check failing returns False and skips the call.
    ''' </summary>
    Public Function ChangeShare(ByVal sShareComment As String, ByVal sMaximumAllowed As Integer, _
                                      ByVal sSharePermissions As List(Of SharePermissionEntry)) As Boolean

        Try

            ' Eeste nodig?
            If IsGetPropsComplete() Then

                ' Waarden
                SetProps(sShareComment, sMaximumAllowed, sSharePermissions)

                ' Eerste nodig?
                If IsSecurityComplete() Then

                    MyApiChangeShare()

                    ' Errcon, failed, fallback etc
                    ShareErrorConditions()


                Else

                    Return Nothing

                End If

            Else

                Return Nothing

            End If


        Catch Err As Exception

            Dim ec As New ErrControl(Err)
            ec.FormErCon()


        Finally

            MyFreeSrd()
            ' PostProcess2 posts one message per changed property, and PostProcess5 updates the
            ' list entry.
            PostProcess2()
            PostProcess5()

        End Try


        ' Compleet? 
        Return myIsChanged

    End Function


    Private Sub MyApiChangeShare()

        ' Level 502 writes every field of the info to the share, including the new security
        ' descriptor.
        myNetAPIStatus = WindowsApi.NetShareSetInfo(myComputerItem.Text, myShareName, 502, myShareInfo, Nothing)

    End Sub

#End Region


#Region " Change   1 "


    ''' <summary>
    ''' Changes the one property named by sIdentifier while keeping the others. The old values are
    ''' copied into the current ones first because the level-502 set writes all fields. SetChange
    ''' then overrides only the named one, and PostProcess2 reports only what differs.
    ''' </summary>
    Public Function ChangeProp(ByVal sIdentifier As String, ByVal sNewValue As String) As Boolean

        Try

            ' Eeste nodig?
            If IsGetPropsComplete() Then

                ' Waarden
                SetProps(OldComment, OldMaximumAllowed, OldSharePermissions)

                ' Example: with the maximum-allowed label, value "5" and an old limit of -1, only
                ' myMaximumAllowed becomes 5, and PostProcess2 posts one message from -1 to 5.
                SetChange(sIdentifier, sNewValue)

                If IsSecurityComplete() Then

                    MyApiSetProp()

                    ' Errcon, failed, fallback etc
                    ShareErrorConditions()


                Else

                    Return Nothing

                End If

            Else

                Return Nothing

            End If


        Catch Err As Exception

            Dim ec As New ErrControl(Err)
            ec.FormErCon()

        Finally

            MyFreeSrd()
            PostProcess2()
            PostProcess5()

        End Try


        Return myIsChanged

    End Function

#End Region


    ''' <summary>
    ''' sNewValue arrives as display text: the no-value label stands for an empty comment, the limit
    ''' is converted to an integer, and permissions are parsed from the delimited form written by
    ''' SharePermissionEntry.AsString. An identifier matching none of the three labels changes
    ''' nothing, so the share is rewritten with its old values.
    ''' </summary>
    Private Sub SetChange(ByVal sIdentifier As String, ByVal sNewValue As String)

        If sIdentifier = WmiLabels.strFrWMIcomment Then

            If sNewValue = Labels.NoValue Then

                sNewValue = String.Empty

            End If

            myShareComment = sNewValue

        ElseIf sIdentifier = WmiLabels.strFrWMImaximumAllowed Then

            myMaximumAllowed = Conversions.ObjToInt(sNewValue)

        ElseIf sIdentifier = WmiLabels.strFrWMIpermissions Then

            mySharePermissions = New StringToPermissionList(sNewValue).PermissionList

        End If

    End Sub


#Region " Share wijzigen 2 "

    Private Sub MyApiSetProp()

        ' Same level-502 call as MyApiChangeShare, built from the old values plus the one change.
        myNetAPIStatus = WindowsApi.NetShareSetInfo(myComputerItem.Text, myShareName, 502, myShareInfo, Nothing)

    End Sub

#End Region


#Region " Parameters bijwerken "

    ''' <summary>
    ''' Only stores the three values; nothing is sent until IsSecurityComplete builds the share info
    ''' from them.
    ''' </summary>
    Private Sub SetProps(ByVal sShareComment As String, ByVal sMaximumAllowed As Integer, _
                         ByVal sSharePermissions As List(Of SharePermissionEntry))

        ' Waarden
        myShareComment = sShareComment
        myMaximumAllowed = sMaximumAllowed
        mySharePermissions = sSharePermissions

    End Sub

#End Region


#Region " Functies nodig "

    ''' <summary>
    ''' Must run after the descriptor is initialized and given its DACL, because StructureToPtr
    ''' copies the descriptor as it is at that moment. fDeleteOld is False because freshly allocated
    ''' memory holds no earlier structure to release.
    ''' </summary>
    Private Sub MakeSecurityBoxes()

        ' This memory is freed by FreeOldAcl in each public method's Finally. The share info holds
        ' this pointer, so the API call that uses it must run inside the Try, before that free.
        myOldAcl = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(System.Runtime.InteropServices.Marshal.SizeOf(mySecurityDescriptor))

        System.Runtime.InteropServices.Marshal.StructureToPtr(mySecurityDescriptor, myOldAcl, False)

    End Sub


    ''' <summary>
    ''' Fills SHARE_INFO_502 from the stored values; it reads myOldAcl, so it must follow
    ''' MakeSecurityBoxes. STYPE_DISKTREE marks a disk share, no password is set, and a max_uses of
    ''' -1 means no connection limit.
    ''' </summary>
    Private Sub MakeOujectBoxes()

        myShareInfo.shi502_netname = myShareName
        myShareInfo.shi502_remark = myShareComment
        myShareInfo.shi502_path = myLocalPath
        myShareInfo.shi502_security_descriptor = myOldAcl

        myShareInfo.shi502_current_uses = 0
        myShareInfo.shi502_max_uses = myMaximumAllowed
        myShareInfo.shi502_reserved = 0
        myShareInfo.shi502_permissions = 0

        myShareInfo.shi502_type = STYPE_DISKTREE
        myShareInfo.shi502_passwd = Nothing

    End Sub


    ''' <summary>
    ''' Maps the status either to one failure message or, only on NERR_Success, to myIsChanged True.
    ''' Access denied and duplicate share get their own texts, and every other nonzero status gets
    ''' the general one.
    ''' </summary>
    Private Sub ShareErrorConditions()

        If myNetAPIStatus = WindowsApi.NET_API_STATUS.ERROR_ACCESS_DENIED Then

            ' Toegang geweigerd
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreateAccessDenied(myShareName, myLocalPath, myComputerItem.Text))


        ElseIf myNetAPIStatus = WindowsApi.NET_API_STATUS.NERR_DuplicateShare Then

            ' Bestaat al 
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreateExists(myShareName, myLocalPath, myComputerItem.Text))


        ElseIf myNetAPIStatus <> WindowsApi.NET_API_STATUS.NERR_Success Then

            ' Algemene fout 
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreate(myShareName, myLocalPath, myComputerItem.Text))

        Else

            myIsChanged = True

        End If


    End Sub

#End Region


#Region " Post-processing "

#Region " Add messages "

    ''' <summary>
    ''' Posts one add message for the new share; only CreateShare calls it.
    ''' </summary>
    Private Sub PostProcess1()

        If myIsChanged = False Then Exit Sub


        ' Verstuur correcte message 
        Dim Message As New Messaging(myFolderName, _
                                     myComputerItem.Text, _
                                     myShareName, _
                                     myLocalPath, _
                                     String.Empty, _
                                     StringTableOne.Text19, _
                                     myComputerItem.AddDomain.DnsDomain)

        Message.DoAddMessage()

    End Sub


    ''' <summary>
    ''' After a delete, reports each property whose old value differed from the baseline of no
    ''' comment, a -1 limit and Everyone read, then posts the removal message. Example: an old limit
    ''' of 10 gives a message from 10 to -1, while an old limit of -1 gives none. In VB, Nothing
    ''' compares equal to String.Empty, so a missing comment posts nothing.
    ''' </summary>
    Private Sub PostProcessDelete()

        If myIsChanged = False Then Exit Sub

        ' Comment weggehaald?
        If OldComment <> String.Empty Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMIcomment, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         OldComment, _
                                         Labels.NoValue, _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If


        ' MaximumAllowed veranderd? 
        If OldMaximumAllowed <> -1 Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMImaximumAllowed, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         OldMaximumAllowed.ToString(), _
                                         (-1).ToString(), _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If


        ' Permissions veranderd? 
        If GetPermissionsListString(OldSharePermissions) <> GetPermissionsListString(EveryOnePermissions) Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMIpermissions, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         GetPermissionsListString(OldSharePermissions), _
                                         GetPermissionsListString(EveryOnePermissions), _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If


        Dim Message1 As New Messaging(myShareName, _
                                    myComputerItem.Text, _
                                    myFolderName, _
                                    myLocalPath, _
                                    String.Empty, _
                                    StringTableOne.Text20, _
                                    myComputerItem.AddDomain.DnsDomain)

        Message1.DoAddMessage()

    End Sub


    ''' <summary>
    ''' Compares each new value with the old one and posts one message per difference. GetString
    ''' maps empty and Nothing to the no-value label on both sides, so an empty comment and a
    ''' missing one compare equal.
    ''' </summary>
    Private Sub PostProcess2()

        If myIsChanged = False Then Exit Sub

        ' Comment veranderd?
        If GetString(myShareComment) <> GetString(OldComment) Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMIcomment, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         GetString(OldComment), _
                                         GetString(myShareComment), _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If


        ' MaximumAllowed veranderd? 
        If myMaximumAllowed <> OldMaximumAllowed Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMImaximumAllowed, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         OldMaximumAllowed.ToString(), _
                                         myMaximumAllowed.ToString(), _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If


        ' Permissions veranderd? 
        If GetPermissionsListString(mySharePermissions) <> GetPermissionsListString(OldSharePermissions) Then

            ' Verstuur correcte message
            Dim Message As New Messaging(WmiLabels.strFrWMIpermissions, _
                                         myShareName, _
                                         myFolderName, _
                                         myLocalPath, _
                                         myComputerItem.Text, _
                                         GetPermissionsListString(OldSharePermissions), _
                                         GetPermissionsListString(mySharePermissions), _
                                         StringTableOne.Text44, _
                                         myComputerItem.AddDomain.DnsDomain)

            Message.DoAddMessage()

        End If

    End Sub


    ''' <summary>
    ''' Removes the deleted share from the application's share list; only DeleteShare calls it.
    ''' </summary>
    Private Sub PostProcess3()

        If myIsChanged = False Then Exit Sub

        ' Was wijziging compleet? 
        ' Dan uit list verwijderen
        Helpers.MustHaveHelper.ShareServers.RemoveShare(myComputerItem, myShareName)

    End Sub

#End Region

#Region " Add in listview "

    ''' <summary>
    ''' Adds the new share to the list with the values just applied, plus the ADS path when one was
    ''' given. The two branches differ only in the Boolean argument, which is True exactly when the
    ''' limit is -1, the no-limit value.
    ''' </summary>
    Private Sub PostProcess4()

        If myIsChanged = False Then Exit Sub

        If myMaximumAllowed = -1 Then

            Dim SharePropsToAdd As New AddShareProps(Nothing, _
                                                     myFolderName, _
                                                     myShareName, _
                                                     myShareComment, _
                                                     myLocalPath, _
                                                     True, _
                                                     myMaximumAllowed, _
                                                     0, _
                                                     mySharePermissions)

            ' Met pad 
            If myAdsPath IsNot Nothing Then

                ' The path is stored on the entry that is added to the list.
                SharePropsToAdd.AdsPaths.Add(myAdsPath)

            End If

            Helpers.MustHaveHelper.ShareServers.AddShare(myComputerItem, SharePropsToAdd)

        Else

            Dim SharePropsToAdd As New AddShareProps(Nothing, _
                                                     myFolderName, _
                                                     myShareName, _
                                                     myShareComment, _
                                                     myLocalPath, _
                                                     False, _
                                                     myMaximumAllowed, _
                                                     0, _
                                                     mySharePermissions)


            ' Met pad 
            If myAdsPath IsNot Nothing Then

                SharePropsToAdd.AdsPaths.Add(myAdsPath)

            End If

            Helpers.MustHaveHelper.ShareServers.AddShare(myComputerItem, SharePropsToAdd)

        End If


    End Sub


    ''' <summary>
    ''' Updates the list entry after a change; as in PostProcess4, the Boolean argument is True only
    ''' for a limit of -1. No ADS path is passed here.
    ''' </summary>
    Private Sub PostProcess5()

        If myIsChanged = False Then Exit Sub


        If myMaximumAllowed = -1 Then

            Helpers.MustHaveHelper.ShareServers.ChangeShare(myComputerItem, _
                                         New AddShareProps(Nothing, _
                                                           myFolderName, _
                                                           myShareName, _
                                                           myShareComment, _
                                                           myLocalPath, _
                                                           True, _
                                                           myMaximumAllowed, _
                                                           0, _
                                                           mySharePermissions))

        Else

            Helpers.MustHaveHelper.ShareServers.ChangeShare(myComputerItem, _
                                         New AddShareProps(Nothing, _
                                                           myFolderName, _
                                                           myShareName, _
                                                           myShareComment, _
                                                           myLocalPath, _
                                                           False, _
                                                           myMaximumAllowed, _
                                                           0, _
                                                           mySharePermissions))

        End If

    End Sub


    ''' <summary>
    ''' Joins each entry's AsString with the save delimiter placed before each one, then removes
    ''' only the first delimiter. Example with delimiter D and entries A and B: "DADB" becomes
    ''' "ADB"; an empty list gives the empty string. The list must not be Nothing, since For Each
    ''' over Nothing throws.
    ''' </summary>
    Private Function GetPermissionsListString(ByVal sListSharePermissions As List(Of SharePermissionEntry)) As String

        Dim PermString As String = String.Empty

        For Each sSharePermission As SharePermissionEntry In sListSharePermissions

            PermString += Helpers.AppHelper.SettingSaveDelimiter + sSharePermission.AsString

        Next

        PermString = Replace(PermString, Helpers.AppHelper.SettingSaveDelimiter, String.Empty, 1, 1)

        Return PermString

    End Function


    ''' <summary>
    ''' In VB, comparing Nothing with String.Empty gives True, so Nothing also becomes the no-value
    ''' label.
    ''' </summary>
    Private Function GetString(ByVal sShareProp As String) As String

        Dim Propstring As String = sShareProp

        If Propstring = String.Empty Then Propstring = Labels.NoValue

        Return Propstring

    End Function


#End Region

#Region " Free SRD "

    ''' <summary>
    ''' Frees both unmanaged blocks; each free skips a zero pointer.
    ''' </summary>
    Private Sub MyFreeSrd()

        FreeOldAcl()
        FreeNewAcl()

    End Sub

    ''' <summary>
    ''' FreeCoTaskMem pairs with the AllocCoTaskMem in MakeSecurityBoxes.
    ''' </summary>
    Private Sub FreeOldAcl()

        If myOldAcl <> IntPtr.Zero Then

            ' Free geheugen alloasie
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(myOldAcl)

        End If

    End Sub

    ''' <summary>
    ''' FreeHGlobal pairs with the AllocHGlobal in MakeEmptyAcl and with the ACLs returned by
    ''' SetEntriesInAcl; resetting to zero turns a repeated call into a no-op.
    ''' </summary>
    Private Sub FreeNewAcl()

        If myNewAcl <> IntPtr.Zero Then

            ' Free ACL structure
            System.Runtime.InteropServices.Marshal.FreeHGlobal(myNewAcl)
            myNewAcl = IntPtr.Zero

        End If

    End Sub


    ''' <summary>
    ''' Exactly one of the two outputs happens, chosen by myIsShowMessageBox.
    ''' </summary>
    Private Sub FailMessage(ByVal sReturnMessage As String)

        RedWrite(sReturnMessage)

        ShowInMessagebox(sReturnMessage)

    End Sub


    Private Sub RedWrite(ByVal sReturnMessage As String)

        If myIsShowMessageBox = True Then Exit Sub

        Dim Write As New WriteOutput()
        Write.WriteToOutputBox(sReturnMessage)

    End Sub


    Private Sub ShowInMessagebox(ByVal sReturnMessage As String)

        If myIsShowMessageBox = True Then


            Dim AskBox As New MessageAsker(Nothing)
            AskBox.AskMessageBox(sReturnMessage, InterfaceStrings2.strFrInterfaceInformation)


        End If


    End Sub

#End Region

#End Region


#Region " Security "

    ''' <summary>
    ''' True only when share properties exist and carry a permission list; if either is Nothing, the
    ''' function ends without Return and yields False. Reading ShareProps here triggers the WMI
    ''' lookup.
    ''' </summary>
    Private Function IsGetPropsComplete() As Boolean

        If Not ShareProps Is Nothing Then

            If ShareProps.SharePermissions IsNot Nothing Then

                Return True

            End If

        End If

    End Function


    ''' <summary>
    ''' Runs the security steps in order and stops at the first failure, which has already shown its
    ''' message. The steps check inputs, merge the ACL, initialize the descriptor, attach the DACL
    ''' and validate, then copy the descriptor to unmanaged memory and fill the share info. The ACL
    ''' comes first because the DACL step needs myNewAcl; any failure falls through to False.
    ''' </summary>
    Private Function IsSecurityComplete() As Boolean


        If IsWizardComplete() = True Then


            If IsAclFailed() = False Then

                If IsSecurityDescriptorInitFailed() = False Then

                    If IsSecurityDescriptorDaclFailed() = False Then

                        If IsSecurityDescriptorInvalid() = False Then

                            MakeSecurityBoxes()

                            ' Object aanmaken 
                            MakeOujectBoxes()

                            Return True

                        End If

                    End If

                End If

            End If

        End If

    End Function


    ''' <summary>
    ''' Name, path and permission list must all be set; an empty permission list still passes and
    ''' leads to an empty ACL.
    ''' </summary>
    Private Function IsWizardComplete() As Boolean

        If myShareName IsNot Nothing Then

            If myLocalPath IsNot Nothing Then

                If mySharePermissions IsNot Nothing Then

                    Return True

                End If

            End If

        End If

    End Function

#Region " ACE etc "

    ''' <summary>
    ''' Merges every entry into myNewAcl and stops at the first failing one. Both platform variants
    ''' are called for each entry, and each returns False at once unless its platform flag is set.
    ''' An empty list returns False and leaves myNewAcl at zero.
    ''' </summary>
    Private Function IsAclFailed() As Boolean


        For Each myAccessEntry As SharePermissionEntry In mySharePermissions

            If IsX86AclFailed(myAccessEntry) = True Or IsX64AclFailed(myAccessEntry) = True Then

                Return True

            End If

        Next


    End Function


    ''' <summary>
    ''' On success the API returns a new ACL holding the previous entries plus this one. The
    ''' previous ACL is freed only when it existed and differs from the returned pointer, so only
    ''' the current block remains for FreeNewAcl. Any nonzero status counts as failure and is
    ''' reported with the account name.
    ''' </summary>
    Private Function IsX86AclFailed(ByVal myAccessEntry As SharePermissionEntry) As Boolean

        If Helpers.MustHaveHelper.IsX86 = False Then Exit Function


        ' One EXPLICIT_ACCESS is passed per call.
        Dim iTrusteCount As Integer = 1

        ' Explicite rule genereren via microsoft.net classes 
        Dim myExplicitAccess As WindowsApi.EXPLICIT_ACCESS = New ExplicitRule(myAccessEntry).DescendOnPermission()

        ' Bestaande ACL policy nemen; toevoegen nieuwe policy
        Dim myPrevAcl As IntPtr = myNewAcl
        Dim myStatus As UInteger = WindowsApi.SetEntriesInAclB(iTrusteCount, myExplicitAccess, myPrevAcl, myNewAcl)
        If myStatus = 0 AndAlso myPrevAcl <> IntPtr.Zero AndAlso myPrevAcl <> myNewAcl Then System.Runtime.InteropServices.Marshal.FreeHGlobal(myPrevAcl)


        ' Error returned
        If myStatus = ERROR_NONE_MAPPED Or myStatus <> 0 Then

            ' Failed to manipulaten
            FailMessage(InterfaceStrings.strFrInterfacesNoShareAccessRule(myAccessEntry.UserOrGroupName, myShareName, myLocalPath, myComputerItem.Text))

            Return True

        End If


    End Function

    ''' <summary>
    ''' Same merge as IsX86AclFailed through the other API entry point; here the status is held in a
    ''' Long.
    ''' </summary>
    Private Function IsX64AclFailed(ByVal myAccessEntry As SharePermissionEntry) As Boolean

        If Helpers.MustHaveHelper.IsX64 = False Then Exit Function


        Dim iTrusteCount As Integer = 1
        Dim ntStatus As Long

        ' Explicite rule genereren via microsoft.net classes 
        Dim myExplicitAccess As WindowsApi.EXPLICIT_ACCESS = New ExplicitRule(myAccessEntry).DescendOnPermission()

        ' Bestaande ACL policy nemen; toevoegen nieuwe policy
        Dim myPrevAcl As IntPtr = myNewAcl
        ntStatus = WindowsApi.SetEntriesInAclA(iTrusteCount, myExplicitAccess, myPrevAcl, myNewAcl)
        If ntStatus = 0 AndAlso myPrevAcl <> IntPtr.Zero AndAlso myPrevAcl <> myNewAcl Then System.Runtime.InteropServices.Marshal.FreeHGlobal(myPrevAcl)


        If ntStatus = ERROR_NONE_MAPPED Or ntStatus <> 0 Then

            ' Failed to manipulaten 
            FailMessage(InterfaceStrings.strFrInterfacesNoShareAccessRule(myAccessEntry.UserOrGroupName, myShareName, myLocalPath, myComputerItem.Text))

            Return True

        End If


    End Function

#End Region

#Region " ACL / ACE SECURITY DESCRIPTOR "

    ''' <summary>
    ''' The second argument is the descriptor revision; a zero result from the API means failure.
    ''' </summary>
    Private Function IsSecurityDescriptorInitFailed() As Boolean

        If WindowsApi.InitializeSecurityDescriptor(mySecurityDescriptor, 1) = 0 Then

            ' Failed to initialize 
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreate(myShareName, myLocalPath, myComputerItem.Text))

            Return True

        End If

    End Function


    ''' <summary>
    ''' The caller stores the result in myNewAcl, so FreeNewAcl releases it with FreeHGlobal.
    ''' </summary>
    Private Function MakeEmptyAcl() As IntPtr

        ' An ACL without entries is only its 8-byte header: revision 2, size 8, no entries.
        Dim myEmptyAcl As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(8)
        ' Zeroes all eight bytes first, so the entry count and reserved fields stay zero after
        ' revision and size are written.
        System.Runtime.InteropServices.Marshal.WriteInt64(myEmptyAcl, 0L)
        System.Runtime.InteropServices.Marshal.WriteByte(myEmptyAcl, 0, CByte(2))
        System.Runtime.InteropServices.Marshal.WriteInt16(myEmptyAcl, 2, 8S)
        Return myEmptyAcl

    End Function


    Private Function IsSecurityDescriptorDaclFailed() As Boolean


        ' The DACL is marked present with myNewAcl. When no entry was merged, an empty ACL is
        ' used, so no access is granted.
        If myNewAcl = IntPtr.Zero Then myNewAcl = MakeEmptyAcl()
        ' The arguments mark the DACL as present and not defaulted; a zero result means failure.
        If WindowsApi.SetSecurityDescriptorDacl(mySecurityDescriptor, True, myNewAcl, False) = 0 Then

            ' Failed to add
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreate(myShareName, myLocalPath, myComputerItem.Text))

            Return True

        End If

    End Function


    Private Function IsSecurityDescriptorInvalid() As Boolean

        ' A zero result means the descriptor with its DACL is not valid.
        If WindowsApi.IsValidSecurityDesctiptor(mySecurityDescriptor) = 0 Then

            ' Invalid
            FailMessage(InterfaceStrings.strFrInterfacesNoShareCreate(myShareName, myLocalPath, myComputerItem.Text))

            Return True

        End If

    End Function

#End Region

#End Region


End Class


#Region " Explicit Rules "

''' <summary>
''' Turns one permission entry into an EXPLICIT_ACCESS: the trustee is named by the account
''' translated from the entry's SID, the mode is grant or deny, the mask follows the share
''' permission, and no inheritance is set.
''' </summary>
Public Class ExplicitRule

#Region " Private variables "

    Private mySharePermission As SharePermissionEntry

    ''' <summary>
    ''' New structures start with every field zero, so any field not set below stays zero.
    ''' </summary>
    Private myTrustee As New WindowsApi.TRUSTEE
    Private myExplicitAccess As New WindowsApi.EXPLICIT_ACCESS

#End Region

#Region " Constructors "

    Public Sub New(ByVal sSharePermission As SharePermissionEntry)
        mySharePermission = sSharePermission
    End Sub

#End Region

#Region " Descend "

    ''' <summary>
    ''' Exceptions, such as an SID string that can't be parsed or translated, are reported here. The
    ''' partly filled structure is still returned, and SetEntriesInAcl then receives it.
    ''' </summary>
    Public Function DescendOnPermission() As WindowsApi.EXPLICIT_ACCESS

        Try

            ' Boxes
            MakeBoxes()

            ' Verder 
            ExplicitBoxes()


        Catch Err As Exception

            Dim ec As New ErrControl(Err)
            ec.FormErCon()

        End Try

        Return myExplicitAccess

    End Function

#End Region

#Region " Make Boxes "

    ''' <summary>
    ''' The trustee is identified by name, so NTacc must translate first; this must run before
    ''' ExplicitBox3 assigns the trustee.
    ''' </summary>
    Private Sub MakeBoxes()

        ' Box1

        myTrustee.MultipleTrusteeOperation = WindowsApi.MULTIPLE_TRUSTEE_OPERATION.NO_MULTIPLE_TRUSTEE
        myTrustee.pMultipleTrustee = IntPtr.Zero
        myTrustee.TrusteeForm = WindowsApi.TRUSTEE_FORM.TRUSTEE_IS_NAME
        ' NTAccount.Value gives the account name in domain\name form.
        myTrustee.ptstrName = NTacc.Value
        myTrustee.TrusteeType = WindowsApi.TRUSTEE_TYPE.TRUSTEE_IS_UNKNOWN


    End Sub

#End Region


#Region " Explicite boxes "

    Private Sub ExplicitBoxes()

        ExplicitBox1()
        ExplicitBox2()
        ExplicitBox3()

    End Sub

#End Region

#Region " Explicit boxes vulen "
    Private Sub ExplicitBox1()

        ' Box3 
        If mySharePermission.IsAllow = True Then

            myExplicitAccess.grfAccessMode = WindowsApi.ACCESS_MODE.GRANT_ACCESS

        Else

            myExplicitAccess.grfAccessMode = WindowsApi.ACCESS_MODE.DENY_ACCESS

        End If

    End Sub

    ''' <summary>
    ''' Each of the three share permissions maps to one fixed access mask; any other value leaves
    ''' the mask at zero.
    ''' </summary>
    Private Sub ExplicitBox2()

        ' Box5 
        If mySharePermission.Permission = WindowsApi.SHARE_PERMISSIONS.Read Then

            myExplicitAccess.grfAccessPermissions = &HA0020000UI

        ElseIf mySharePermission.Permission = WindowsApi.SHARE_PERMISSIONS.Change Then

            myExplicitAccess.grfAccessPermissions = &H1301BF

        ElseIf mySharePermission.Permission = WindowsApi.SHARE_PERMISSIONS.FullControl Then

            myExplicitAccess.grfAccessPermissions = &H10000000

        End If

    End Sub

    Private Sub ExplicitBox3()

        ' Box6 
        myExplicitAccess.grfInheritance = NO_INHERITANCE

        ' Box7 
        myExplicitAccess.Trustee = myTrustee


    End Sub


#End Region


#Region " Sid to Nt Account "

    Private mySecIdentifier As SecurityIdentifier
    ''' <summary>
    ''' Parses the stored SID text once; an invalid string throws here.
    ''' </summary>
    Private ReadOnly Property SecIdentifier() As SecurityIdentifier
        Get

            If mySecIdentifier Is Nothing Then

                mySecIdentifier = New SecurityIdentifier(mySharePermission.SIDstring)

            End If

            Return mySecIdentifier

        End Get

    End Property


    Private myNTac As NTAccount
    ''' <summary>
    ''' Translates the SID once to the type named by TertiaryStrings2.NTAccountTypeName; an SID with
    ''' no account mapping throws.
    ''' </summary>
    Private ReadOnly Property NTacc() As NTAccount
        Get

            If myNTac Is Nothing Then

                myNTac = SecIdentifier.Translate(Type.GetType(TertiaryStrings2.NTAccountTypeName))

            End If

            Return myNTac

        End Get
    End Property

#End Region

End Class

#End Region

#Region " SharePermissionEntry Class "

''' <summary>
''' One trustee's share right: SID, domain and account name, right name and allow or deny flag, with
''' cached text forms used for storage, comparison and the list item.
''' </summary>
Public Class SharePermissionEntry

#Region " Public variables "


    Public SIDstring As String

    Public DomainName As String
    Public UserOrGroupName As String

    Public RightName As String

    Public IsAllow As Boolean


#End Region

#Region " Private variables; values "

    Private myDomUsername As String
    ''' <summary>
    ''' Built once from DomainName and the resolved list item's text, so reading it can trigger the
    ''' directory lookup in Litem; Litem.Text may differ from UserOrGroupName.
    ''' </summary>
    Public ReadOnly Property DomainUsername As String

        Get

            If myDomUsername Is Nothing Then

                myDomUsername = DomainName + Separators.DomainSeparator + Litem.Text

            End If

            Return myDomUsername

        End Get

    End Property


    Private myLitem As myListViewItem
    ''' <summary>
    ''' Resolved once: looks up the domain by name and searches it for an object with this SID.
    ''' Otherwise it builds a placeholder item that carries UserOrGroupName and the SID and is
    ''' marked not to open. The same placeholder is used when the domain is not found.
    ''' </summary>
    Public Property Litem As myListViewItem
        Get

            If myLitem Is Nothing Then

                Dim myShareDomain As AddDomain = (New ADDomain)(DomainName)

                If Not myShareDomain Is Nothing Then

                    myLitem = New ADFind(myShareDomain.LdapDom, _
                                         String.Empty, _
                                         LocalizedStrings.strFrObjectSID, _
                                         SIDstring).FindOneRetItem

                    If myLitem Is Nothing Then

                        myLitem = New myListViewItem(UserOrGroupName, _
                                                     String.Empty, _
                                                     StringTableTwo.Message03, _
                                                     Helpers.AppHelper.Root)

                        myLitem.SID = SIDstring
                        myLitem.IsDoNotOpen = True

                    End If

                Else

                    myLitem = New myListViewItem(UserOrGroupName, _
                                                 String.Empty, _
                                                 StringTableTwo.Message03, _
                                                 Helpers.AppHelper.Root)
                    myLitem.SID = SIDstring
                    myLitem.IsDoNotOpen = True

                End If

            End If

            Return myLitem

        End Get

        Set(value As myListViewItem)
            myLitem = value
        End Set
    End Property


    Private myPermission As WindowsApi.SHARE_PERMISSIONS
    ''' <summary>
    ''' Recomputed on each read by comparing RightName case-insensitively with the full-control,
    ''' change and read names. When none matches, the value from the previous read remains, which
    ''' before any match is the enum's default.
    ''' </summary>
    Public ReadOnly Property Permission() As WindowsApi.SHARE_PERMISSIONS

        Get

            ' RightName must not be Nothing, since ToLower is called on it.
            Select Case RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture)

                Case HomeRightsSets.rkFullControl.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                    myPermission = WindowsApi.SHARE_PERMISSIONS.FullControl
                Case HomeRightsSets.rkChange.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                    myPermission = WindowsApi.SHARE_PERMISSIONS.Change
                Case HomeRightsSets.rkRead.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                    myPermission = WindowsApi.SHARE_PERMISSIONS.Read

            End Select

            Return myPermission

        End Get

    End Property


    Private myStringTextValue As String
    Public ReadOnly Property AsString() As String

        Get

            If myStringTextValue Is Nothing Then

                myStringTextValue = DomainUsername + Helpers.AppHelper.SettingInstringDelimiter + SIDstring + Helpers.AppHelper.SettingInstringDelimiter + RightName + Helpers.AppHelper.SettingInstringDelimiter + AllowAsString

            End If

            Return myStringTextValue

        End Get

    End Property


    Private myStringAdValue As String
    ''' <summary>
    ''' Same as AsString but without the SID.
    ''' </summary>
    Public ReadOnly Property AsAdString() As String

        Get

            If myStringAdValue Is Nothing Then

                myStringAdValue = DomainUsername + Helpers.AppHelper.SettingInstringDelimiter + RightName + Helpers.AppHelper.SettingInstringDelimiter + AllowAsString

            End If

            Return myStringAdValue

        End Get

    End Property


    Private myAllowAsString As String
    ''' <summary>
    ''' Localized allow or deny label, cached at first read; ToBoolean in StringToPermissionList
    ''' maps it back.
    ''' </summary>
    Public ReadOnly Property AllowAsString As String
        Get

            If myAllowAsString Is Nothing Then

                If IsAllow = True Then

                    myAllowAsString = LocalizedStrings.strFrAllow

                Else

                    myAllowAsString = LocalizedStrings.strFrDeny

                End If

            End If

            Return myAllowAsString

        End Get

    End Property

#End Region

#Region " New "

    ''' <summary>
    ''' Takes SID, domain and name from the list item and stores the item directly, so Litem does no
    ''' lookup.
    ''' </summary>
    Public Sub New(ByVal sLitem As myListViewItem, ByVal sRightName As String, ByVal sIsAllow As Boolean)

        Litem = sLitem

        SIDstring = sLitem.SID
        DomainName = sLitem.AddDomain.DomainName
        UserOrGroupName = sLitem.Text

        RightName = sRightName
        IsAllow = sIsAllow

    End Sub


    ''' <summary>
    ''' Leaves Litem unset, so the first read of DomainUsername or AsString triggers the directory
    ''' lookup.
    ''' </summary>
    Public Sub New(ByVal sSIDstring As String, ByVal sDomainName As String, ByVal sAccountName As String, ByVal sRightName As String, ByVal sIsAllow As Boolean)

        SIDstring = sSIDstring

        DomainName = sDomainName
        UserOrGroupName = sAccountName

        RightName = sRightName
        IsAllow = sIsAllow

    End Sub

#End Region

End Class


''' <summary>
''' Parses serialized permission text: items separated by the save delimiter, each holding four
''' parts separated by the in-string delimiter.
''' </summary>
Public Class StringToPermissionList

#Region " Public variables and Propertys "

    Public PermissionString As String

#End Region

#Region " Private variables "

    Private myListPermission As List(Of SharePermissionEntry)
    Private myItemList As List(Of String)

#End Region

#Region " New "

    Public Sub New(ByVal sPermissionString As String)
        PermissionString = sPermissionString
    End Sub

#End Region

#Region " Get "

    ''' <summary>
    ''' Built on the first read only; the parse runs just then.
    ''' </summary>
    Public ReadOnly Property PermissionList As List(Of SharePermissionEntry)
        Get

            If myListPermission Is Nothing Then

                myListPermission = New List(Of SharePermissionEntry)

                ' Doe dit
                StringToList()

            End If


            Return myListPermission

        End Get
    End Property

    ''' <summary>
    ''' Keeps every piece Split returns, including empty ones.
    ''' </summary>
    Public ReadOnly Property ItemList As List(Of String)
        Get

            If myItemList Is Nothing Then

                myItemList = New List(Of String)

                Dim s As String

                For Each s In Split(PermissionString, Helpers.AppHelper.SettingSaveDelimiter)

                    myItemList.Add(s)

                Next


            End If

            Return myItemList

        End Get
    End Property

#End Region

#Region " String to List "

    Private Sub StringToList()

        Dim s As String

        For Each s In ItemList

            DoStringsSplit(s)

        Next


    End Sub


    ''' <summary>
    ''' Example with in-string delimiter D and domain separator S: "domSuserDsidDReadDallowtext"
    ''' gives ss of domSuser, sid, Read and allowtext, and ts of dom and user. Each item needs at
    ''' least four parts, and its first part needs a domain separator, or the indexing throws.
    ''' </summary>
    Private Sub DoStringsSplit(ByVal sString As String)

        ' Doe eerste pass; verdeel strings
        Dim ss() As String = Split(sString, Helpers.AppHelper.SettingInstringDelimiter)


        Dim ts() As String = Split(ss(0), Separators.DomainSeparator)


        ' Doet pass2
        myListPermission.Add(New SharePermissionEntry(ss(1), ts(0), ts(1), ss(2), ToBoolean(ss(3))))


    End Sub

#End Region

#Region " ToBoolean "

    ''' <summary>
    ''' Compares case-insensitively with the localized allow label; any other text yields False,
    ''' since Nothing converts to False for a Boolean.
    ''' </summary>
    Private Function ToBoolean(ByVal sBooleanstring As String) As Boolean

        If sBooleanstring.ToLower(System.Globalization.CultureInfo.CurrentCulture) = _
          LocalizedStrings.strFrAllow.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then

            Return True

        Else

            Return Nothing

        End If

    End Function


#End Region

End Class


''' <summary>
''' Supplies the Everyone group as a list item and as a one-entry permission list.
''' </summary>
Public Class Everyone

#Region " Private variabels "

    Private myEveryOne As myListViewItem
    Private myEveryoneSharePermission As List(Of SharePermissionEntry)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Searches the root domain once for the Everyone SID; when nothing is found, it builds a
    ''' placeholder item that carries that SID and is marked not to open.
    ''' </summary>
    Public ReadOnly Property EveryOne As myListViewItem

        Get

            If myEveryOne Is Nothing Then

                ' Doet zoekfunc
                myEveryOne = New ADFind( _
                            Helpers.AppHelper.Root.LdapDom, _
                            String.Empty, _
                            LocalizedStrings.strFrObjectSID, _
                            LocalNameMarkers.EveryoneSid).FindOneRetItem()

                If myEveryOne Is Nothing Then

                    myEveryOne = New myListViewItem(AltStringResources.Value001, _
                                                    String.Empty, _
                                                    StringTableTwo.Message03, _
                                                    Helpers.AppHelper.Root)
                    myEveryOne.SID = LocalNameMarkers.EveryoneSid
                    myEveryOne.IsDoNotOpen = True
                End If
            End If

            Return myEveryOne

        End Get

    End Property


    ''' <summary>
    ''' Built on the first read only, as a single allow entry; later reads return the same list
    ''' whatever right is passed.
    ''' </summary>
    Default Public ReadOnly Property EveryoneSharePermisssions(ByVal strRight As String) As List(Of SharePermissionEntry)

        Get

            If myEveryoneSharePermission Is Nothing Then

                myEveryoneSharePermission = New List(Of SharePermissionEntry)

                myEveryoneSharePermission.Add(New SharePermissionEntry(EveryOne, strRight, True))

            End If

            Return myEveryoneSharePermission

        End Get

    End Property

#End Region

End Class

#End Region

End Namespace
