' Creates a user's home or profile directory after a fixed chain of checks, then optionally shares
' it, sets its owner, applies the prohibit setting, grants rights and copies old data into it. The
' public CreateDir overloads and TestRun store an AddDirData in myWorkingSet, expand the user-name
' variable in both paths, and hand a copy of the working set to the Shared pipeline. Each check
' reports its problem through the three-argument CreateDir and returns True to stop. A False
' return, including the implicit one at End Function, lets the pipeline continue. TestRun runs
' every check but stops before anything is created.
Imports System.DirectoryServices
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace AducPlus
''' <summary>
''' One instance serves one managed item, whose SamAccountName, SID, display text, AdsPath and
''' domain feed every step; the output target is fixed when the instance is built.
''' </summary>
Public Class DirectoryCreate

    ''' <summary>
    ''' WorkingSet is a value type, so each Shared method below receives its own copy. Changes made
    ''' inside them never reach myWorkingSet.
    ''' </summary>
    Private Structure WorkingSet
        ''' <summary>
        ''' The user the directory is created for. Its SID receives the access rule and its Text
        ''' becomes the owner.
        ''' </summary>
        Public ManagedItem As myListViewItem
        ''' <summary>
        ''' Settings for the current run. CreateDir_FillCheck rewrites its paths before the pipeline
        ''' reads them.
        ''' </summary>
        Public DirData As AddDirData
        ''' <summary>
        ''' Grid row being simulated. It is set only by TestRun and used only when IsTestRun is
        ''' True.
        ''' </summary>
        Public Row As myDataGridViewRow
        ''' <summary>
        ''' One-based row number shown in test-run messages. It is the row's zero-based Index plus
        ''' one, so index 4 is reported as row 5.
        ''' </summary>
        Public IntRow As Integer
        ''' <summary>
        ''' When True, every report goes to the output box; otherwise each report opens a message
        ''' box.
        ''' </summary>
        Public IsToOutPutBox As Boolean
        ''' <summary>
        ''' While True, the pipeline exits after the checks, and reports colour a cell and name the
        ''' row.
        ''' </summary>
        Public IsTestRun As Boolean

        ''' <summary>
        ''' DirData, Row, IntRow and IsTestRun keep their defaults (Nothing, Nothing, 0, False)
        ''' until a caller sets them.
        ''' </summary>
        Public Sub New(ByVal sManagedItem As myListViewItem, ByVal sIsToOutPutBox As Boolean)
            Me.ManagedItem = sManagedItem
            Me.IsToOutPutBox = sIsToOutPutBox
        End Sub
    End Structure

    Private myWorkingSet As WorkingSet
    ''' <summary>
    ''' When the optional argument is omitted, reports appear in message boxes rather than the
    ''' output box.
    ''' </summary>
    Public Sub New(ByVal sManagedItem As myListViewItem, Optional ByVal sIsToOutPutBox As Boolean = False)
        myWorkingSet = New WorkingSet(sManagedItem, sIsToOutPutBox)
    End Sub

    ''' <summary>
    ''' Validates one grid row's settings without creating anything. The row is stored first so that
    ''' a failing check can colour its cell and report its row number.
    ''' </summary>
    Public Sub TestRun(ByVal sIdentifier As String, ByVal sOldHomeProfPath As String,
    ByVal sNewHomeProfPath As String, ByVal sHomeDrive As String,
    ByVal sIsCreateDir As Boolean, ByVal sIsOwner As Boolean, ByVal sIsProhibit As Boolean,
    ByVal sAddRight As AddRight, ByVal sIsCreateShare As Boolean, ByVal sShareName As String,
    ByVal sIsCopyData As Boolean, ByVal sIsShowUI As Boolean, ByVal sRow As myDataGridViewRow)

        ' IsTestRun is set back to False once the simulation ends, so later CreateDir calls on this
        ' instance run for real.
        myWorkingSet.IsTestRun = True
        myWorkingSet.Row = sRow
        ' The number is derived before CreateDir runs, because the Shared reporter reads it from
        ' the copied working set.
        myWorkingSet.IntRow = sRow.Index + 1
        CreateDir(New AddDirData(sIdentifier, sOldHomeProfPath,
        sNewHomeProfPath, sHomeDrive,
        sIsCreateDir, sIsOwner, sIsProhibit, sAddRight,
        sIsCreateShare, sShareName, myWorkingSet.ManagedItem.AddDomain, sIsCopyData, sIsShowUI))
        myWorkingSet.IsTestRun = False
    End Sub

    ''' <summary>
    ''' Convenience overload that builds the AddDirData itself, taking the domain from the managed
    ''' item.
    ''' </summary>
    Public Sub CreateDir(ByVal sIdentifier As String, ByVal sOldHomeProfPath As String,
    ByVal sNewHomeProfPath As String, ByVal sHomeDrive As String,
    ByVal sIsCreateDir As Boolean, ByVal sIsOwner As Boolean, ByVal sIsProhibit As Boolean,
    ByVal sAddRight As AddRight, ByVal sIsCreateShare As Boolean, ByVal sShareName As String,
    ByVal sIsCopyData As Boolean, ByVal sIsShowUI As Boolean)

        CreateDir(New AddDirData(sIdentifier, sOldHomeProfPath,
        sNewHomeProfPath, sHomeDrive,
        sIsCreateDir, sIsOwner, sIsProhibit, sAddRight,
        sIsCreateShare, sShareName, myWorkingSet.ManagedItem.AddDomain, sIsCopyData, sIsShowUI))
    End Sub

    Public Sub CreateDir(ByVal sDirData As AddDirData)
        ' A missing AddDirData ends the call silently, with no report.
        If sDirData Is Nothing Then Exit Sub

        ' DirData must be stored before CreateDir_FillCheck, which edits myWorkingSet.DirData.
        myWorkingSet.DirData = sDirData
        CreateDir_FillCheck()
        ' The struct is passed by value, so the pipeline works on a snapshot taken after the path
        ' expansion.
        CreateDir(myWorkingSet)
    End Sub

    ''' <summary>
    ''' The replacement lowercases the whole path, not just the variable. A path holding the
    ''' variable comes back in lowercase, with the SamAccountName inserted as stored. Paths without
    ''' the variable keep their case.
    ''' </summary>
    Private Sub CreateDir_FillCheck()
        If myWorkingSet.DirData.NewDirPath.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Localization.PrimaryStrings2.UserNameVariable) Then _
            myWorkingSet.DirData.NewDirPath = myWorkingSet.DirData.NewDirPath.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.PrimaryStrings2.UserNameVariable, myWorkingSet.ManagedItem.SamAccountName)

        If myWorkingSet.DirData.OldDirPath.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Localization.PrimaryStrings2.UserNameVariable) Then _
            myWorkingSet.DirData.OldDirPath = myWorkingSet.DirData.OldDirPath.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.PrimaryStrings2.UserNameVariable, myWorkingSet.ManagedItem.SamAccountName)
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and the first failure ends the run, so at most one problem
    ''' is reported per call.
    ''' </summary>
    Private Shared Sub CreateDir(ByVal d As WorkingSet)

        ' An exception in any step is reported through ErrControl, and the remaining steps are
        ' skipped. A directory already created by then stays in place.
        Try
            ''Test if Addir should be created
            If CreateDir_NoCreateDir(d) Then Exit Sub


            ''Test the user data
            If CreateDir_NoProfileDirValue(d) Then Exit Sub

            ''Test HomeDrive
            If CreateDir_NoHomeDrive(d) Then Exit Sub

            ' The format checks come after the empty check, so an empty path gets its own message
            ' instead of a format error.
            If CreateDir_NoProfileDirStartsWithBackSlashes(d) Then Exit Sub
            If CreateDir_NoProfileDirEndsWithBackSlashes(d) Then Exit Sub

            ''Test if directories exists
            If CreateDir_NoDirParent(d) Then Exit Sub
            ' An existing target is refused, so ownership, rights and copying are only ever
            ' applied to a folder this run has just made.
            If CreateDir_DirCreateExists(d) Then Exit Sub

            ''Test Share data
            If NewDirectoyIsHome_NoShareName(d) Then Exit Sub
            ' This check runs before the contact and existence checks, so those can read
            ' ComputerItem for shares without meeting Nothing.
            If NewDirectoyIsHome_NoComputerObject(d) Then Exit Sub
            If NewDirectoyIsHome_NoContact(d) Then Exit Sub
            If NewDirectoyIsHome_ShareExists(d) Then Exit Sub

            ''Test CopyData
            If NewDirIsHome_OldAndNewIsTheSame(d) Then Exit Sub
            ' These two checks apply only when copying is requested. Otherwise both fall through
            ' and return False.
            If NewDirIsHome_OldIsEmpty(d) Then Exit Sub

            ''Simulation of DirectoryCreate
            If d.IsTestRun Then Exit Sub

            ''Create Directory
            If CreateDir_Create(d) Then Exit Sub
            ' A failed share stops the run before the owner, prohibit, rights and copy steps.
            If CreateDir_CreateShare(d) Then Exit Sub

            ''Do owner
            CreateDir_DoOwner(d)

            ''Do prohibit
            CreateDir_DoProhibit(d)

            ''Do rights
            CreateDir_DoRights(d)

            ''Copy data
            CreateDir_DoCopyData(d)

        Catch ex As Exception
            ' ErrControl reports the exception directly, bypassing the output-box or message-box
            ' choice and the test-run row marking.
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

#Region "private"

    ''' <summary>
    ''' Uses the computer item's text and domain when an item was resolved, otherwise the plain
    ''' computer name and the run's domain. These values go only to the creation message requested
    ''' by the final True. It returns True only on failure.
    ''' </summary>
    Private Shared Function CreateDir_Create(ByVal d As WorkingSet) As Boolean
        If Not Localization.Helpers.FilesHelper.DirCreate(d.DirData.NewDirPath, _
        If(d.DirData.ComputerItem Is Nothing, d.DirData.Computer, d.DirData.ComputerItem.Text),
        If(d.DirData.ComputerItem Is Nothing, d.DirData.AddDomain.DnsDomain, d.DirData.ComputerItem.AddDomain.DnsDomain), True) Then
            ' A failure is reported under the run's identifier, so a test run would colour that
            ' cell.
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceDirectorycouldnotbecreated(d.DirData.NewDirPath))
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds the share from the UNC path's folder name and local path on ComputerItem.
    ''' ComputerItem is non-null here, because NoComputerObject has already stopped any share run
    ''' that lacked it.
    ''' </summary>
    Private Shared Function CreateDir_CreateShare(ByVal d As WorkingSet) As Boolean
        If d.DirData.IsShare Then
            Dim sSh As New ApiShare(d.DirData.ComputerItem,
            d.DirData.UNCpath.RetFolderName(), d.DirData.UNCpath.RetLocalPath(),
            d.DirData.ShareName, False)

            ' If sharing fails, the directory made by CreateDir_Create is deleted without a
            ' message, so a failed share does not leave the new folder behind unshared.
            If Not sSh.CreateShare(String.Empty, -1, (New Everyone)(Localization.HomeRightsSets.TrADEveryone), d.ManagedItem.AdsPath) Then
                ''Rollback
                Localization.Helpers.FilesHelper.DirDelete(d.DirData.NewDirPath, d.DirData.ComputerItem.Text, d.DirData.ComputerItem.AddDomain.DnsDomain, False)

                CreateDir(d, CreateDir_MessageIdentifier(d), Localization.InterfaceStrings.strFrInterfaceSharecouldnotbecreated(d.DirData.ShareName))
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' The owner is set from the managed item's display text, not from its SID.
    ''' </summary>
    Private Shared Sub CreateDir_DoOwner(ByVal d As WorkingSet)
        If Not d.DirData.IsOwner Then Exit Sub

        Dim sFo As New FsSec(Nothing, New IO.DirectoryInfo(d.DirData.NewDirPath))
        sFo.DoOwnerFromDirectoryCreate(d.ManagedItem.Text)
    End Sub

    Private Shared Sub CreateDir_DoProhibit(ByVal d As WorkingSet)
        If Not d.DirData.IsProhibit Then Exit Sub

        Dim sFo As New FsSec(Nothing, New IO.DirectoryInfo(d.DirData.NewDirPath))
        ' The guard above means the value passed here is always True.
        sFo.DoProhibitFromDirectoryCreate(d.DirData.IsProhibit)
    End Sub

    ''' <summary>
    ''' There is no flag for this step: every run that reaches it grants the user's SID an Allow
    ''' rule with the rights from AddRight.
    ''' </summary>
    Private Shared Sub CreateDir_DoRights(ByVal d As WorkingSet)
        Dim sFo As New FsSec(Nothing, New IO.DirectoryInfo(d.DirData.NewDirPath))
        ' ContainerInherit and ObjectInherit with PropagationFlags.None grant the right on the
        ' folder, its subfolders and its files.
        sFo.AddAccessRule(New myFileSystemAccessRule((New SecurityIdentifier(d.ManagedItem.SID)),
            d.DirData.AddRight.FileSystemRights, AccessControlType.Allow,
            InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.None, False))
    End Sub

    ''' <summary>
    ''' DirectoryData.CopyData repeats its own checks. One of them requires the new directory to
    ''' exist, which CreateDir_Create has just ensured.
    ''' </summary>
    Private Shared Sub CreateDir_DoCopyData(ByVal d As WorkingSet)
        If Not d.DirData.IsCopyData Then Exit Sub

        Dim dirData As New DirectoryData(d.DirData)
        dirData.CopyData()
    End Sub

    ''' <summary>
    ''' Picks the home-share or profile-share label from IsHome. Share messages use it as the
    ''' identifier, so in a test run it also names the cell to colour.
    ''' </summary>
    Private Shared Function CreateDir_MessageIdentifier(ByVal d As WorkingSet) As String
        Dim sTsId As String = String.Empty
        If d.DirData.IsHome Then
            sTsId = Localization.LocalizedStrings.strFrHomeDirShareName
        Else
            sTsId = Localization.LocalizedStrings.strFrProfileDirShareName
        End If

        Return sTsId
    End Function

#Region "HomeDirectory"

    ''' <summary>
    ''' An unrequested directory ends the run silently. This is the only check that stops without a
    ''' report.
    ''' </summary>
    Private Shared Function CreateDir_NoCreateDir(ByVal d As WorkingSet) As Boolean
        If d.DirData.IsCreateDir Then Return False

        Return True
    End Function

    Private Shared Function NewDirIsHome_OldAndNewIsTheSame(ByVal d As WorkingSet) As Boolean
        ' Both paths are lowercased with the current culture, so two paths that differ only in
        ' case count as the same.
        If d.DirData.IsCopyData AndAlso d.DirData.OldDirPath.ToLower(Globalization.CultureInfo.CurrentCulture) = d.DirData.NewDirPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceThenewvalueforisidenticaltotheoldvaluesothedatacannotbecopied(d.DirData.NewDirPath, d.DirData.Identifier))
            Return True
        End If
    End Function

    Private Shared Function NewDirIsHome_OldIsEmpty(ByVal d As WorkingSet) As Boolean
        If d.DirData.IsCopyData AndAlso d.DirData.OldDirPath = String.Empty Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceTheoldvalueforisnotpresentsothedatacannotbecopied(d.DirData.Identifier))
            Return True
        End If
    End Function

    Private Shared Function NewDirectoyIsHome_ShareExists(ByVal d As WorkingSet) As Boolean
        If Not d.DirData.IsShare Then Exit Function

        ' The existence test runs as a WMI query through the target computer's Checker.
        Dim wFo As New WMIfolder(d.DirData.ComputerItem.Checker)
        If wFo.WmiShareExists(d.DirData.ShareName) Then
            CreateDir(d, CreateDir_MessageIdentifier(d), Localization.InterfaceStrings.strFrInterfaceSharecannotbecreatedbecauseitalreadyexistsoncomputer(d.DirData.ShareName, d.DirData.Computer))
            Return True
        End If
    End Function

    Private Shared Function NewDirectoyIsHome_NoContact(ByVal d As WorkingSet) As Boolean
        If Not d.DirData.IsShare Then Exit Function
        ' Runs only when a computer item exists and its WMI connection failed. The report includes
        ' the Checker's own message.
        If d.DirData.ComputerItem Is Nothing OrElse d.DirData.ComputerItem.Checker.IsWmiConnected Then Exit Function

        CreateDir(d, CreateDir_MessageIdentifier(d), Localization.InterfaceStrings.strFrInterfaceSharecannotbecreatedbecausecomputercouldnotbecontacted(d.DirData.ShareName, d.DirData.Computer, d.DirData.ComputerItem.Checker.Message))
        Return True
    End Function

    Private Shared Function NewDirectoyIsHome_NoComputerObject(ByVal d As WorkingSet) As Boolean
        If Not d.DirData.IsShare Then Exit Function
        If d.DirData.ComputerItem IsNot Nothing Then Exit Function

        CreateDir(d, CreateDir_MessageIdentifier(d), Localization.InterfaceStrings.strFrInterfaceSharecannotbecreatedbecausecomputerdoesnotexistindomain(d.DirData.ShareName, d.DirData.Computer, d.DirData.AddDomain.DnsDomain))
        Return True
    End Function

    Private Shared Function NewDirectoyIsHome_NoShareName(ByVal d As WorkingSet) As Boolean
        If Not d.DirData.IsShare Then Exit Function
        If d.DirData.ShareName <> String.Empty Then Exit Function

        CreateDir(d, CreateDir_MessageIdentifier(d), Localization.InterfaceStrings.strFrInterfaceTheSharecannotbecreatedbecausetheShareNameisempty)
        Return True
    End Function

#End Region

#Region "Test if user data"

    Private Shared Function CreateDir_NoHomeDrive(ByVal d As WorkingSet) As Boolean
        ' Only home directories need a drive letter, so profile runs pass this check even with an
        ' empty HomeDrive.
        If Not d.DirData.IsHome OrElse d.DirData.HomeDrive <> String.Empty Then Exit Function

        CreateDir(d, Localization.LocalizedStrings.strFrHomeDrive, Localization.InterfaceStrings.strFrInterfaceThevalueforisempty(Localization.LocalizedStrings.strFrHomeDrive))
        Return True
    End Function

    Private Shared Function CreateDir_NoProfileDirValue(ByVal d As WorkingSet) As Boolean
        ''test if the string is not empty
        If d.DirData.NewDirPath = String.Empty Then
            ' A path left empty, including after user-name expansion, stops the run here.
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceThevalueforisemptyanddoesnothavetherightformat(d.DirData.Identifier))
            Return True
        End If
    End Function

    Private Shared Function CreateDir_NoProfileDirStartsWithBackSlashes(ByVal d As WorkingSet) As Boolean
        ''test if the string start with two backslashes
        If Not d.DirData.NewDirPath.StartsWith(Localization.StringResources2.UncPrefix) Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceValuefordoesnothavetherightformat(d.DirData.NewDirPath, d.DirData.Identifier))
            Return True
        End If
    End Function

    Private Shared Function CreateDir_NoProfileDirEndsWithBackSlashes(ByVal d As WorkingSet) As Boolean
        ''test if the string does not end with a backslash
        If d.DirData.NewDirPath.EndsWith(Localization.Separators.BackSlash) Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceValuefordoesnothavetherightformat(d.DirData.NewDirPath, d.DirData.Identifier))
            Return True
        End If
    End Function

#End Region

#Region "Directory exists"

    Private Shared Function CreateDir_NoDirParent(ByVal d As WorkingSet) As Boolean
        ' The parent must already exist, so the pipeline never builds missing intermediate
        ' folders.
        If Not Localization.Helpers.FilesHelper.DirExists(d.DirData.DirParentPath) Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceLocationcouldnotbefound(d.DirData.DirParentPath))
            Return True
        End If
    End Function

    Private Shared Function CreateDir_DirCreateExists(ByVal d As WorkingSet) As Boolean
        If Localization.Helpers.FilesHelper.DirExists(d.DirData.NewDirPath) Then
            CreateDir(d, d.DirData.Identifier, Localization.InterfaceStrings.strFrInterfaceDirectoryalreadyexists(d.DirData.NewDirPath))
            Return True
        End If
    End Function

#End Region

    ''' <summary>
    ''' Central reporter. Argument e names what failed, and f is the message text.
    ''' </summary>
    Private Shared Sub CreateDir(ByVal d As WorkingSet, ByVal e As String, ByVal f As String)
        If d.IsTestRun Then
            ' In a test run, e selects the cell to colour, and the message is wrapped with the row
            ' number and e.
            d.Row.SetCellColor(e)
            f = Localization.InterfaceStrings.strFrInterfaceOnrowforThreeTexts(d.IntRow.ToString(), e, f)
        End If

        ' Because the reporter shows every report through the same output target, callers can
        ' switch a whole batch to the output box at construction.
        If d.IsToOutPutBox Then
            Dim wri As New WriteOutput
            wri.WriteToOutputBox(f)
        Else
            Dim mBox As New MessageAsker(Nothing)
            mBox.AskMessageBox(f, Localization.InterfaceStrings2.strFrInterfaceInformation)
        End If
    End Sub

#End Region

End Class
End Namespace
