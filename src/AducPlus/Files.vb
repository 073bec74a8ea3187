' Wraps My.Computer.FileSystem for directory and file existence tests, creation, copying, deletion
' and text reading. Most methods catch their own exceptions, report them through ErrControl and
' return a default (False, an empty string, Nothing or an empty list), so callers see failure only
' in the return value. FileDelete's Boolean overload and DeleteFile swallow exceptions without a
' report. Optional Messaging entries record successful creates, copies and deletes.
Imports System.IO

Namespace AducPlus
Public Class Files
    ''' <summary>
    ''' Calls both helpers in turn. Each one checks the flag and returns at once unless it matches,
    ''' so exactly one copy runs.
    ''' </summary>
    Public Sub CopyData(ByVal strOldDirPath As String, ByVal strNewDirPath As String, ByVal sIsShowUI As Boolean)
        CopyData_ShowUI(strOldDirPath, strNewDirPath, sIsShowUI)
        CopyData_NoUI(strOldDirPath, strNewDirPath, sIsShowUI)
    End Sub
#Region "private"
    Private Sub CopyData_ShowUI(ByVal a As String, ByVal b As String, ByVal c As Boolean)
        Try
            If Not c Then Return
            ' The interactive copy shows the standard progress and conflict dialogs, leaving
            ' overwrite decisions to the user.
            My.Computer.FileSystem.CopyDirectory(a, b, FileIO.UIOption.AllDialogs)
            Dim msg As New Messaging(a, b, Localization.StringTableOne.Text23)
            msg.DoAddMessage()
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try
    End Sub

    Private Sub CopyData_NoUI(ByVal a As String, ByVal b As String, ByVal c As Boolean)
        Try
            If c Then Return
            ' The silent copy passes True to overwrite existing files in the target.
            My.Computer.FileSystem.CopyDirectory(a, b, True)
            Dim msg As New Messaging(a, b, Localization.StringTableOne.Text23)
            msg.DoAddMessage()
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try
    End Sub
#End Region

    ''' <summary>Returns a string of the directory location</summary>
    Public Function GetDirLocs(ByVal strWinDir As String, ByVal slItem As myListViewItem, ByVal strProfileRoot As String) As String
        Dim strRepath As String = String.Empty

        Try
            If slItem Is Nothing Then Exit Try

            ' Joins the UNC prefix, the computer name from the item, the first character of the
            ' Windows directory and the drive-share suffix. From C:\Windows it takes C. An empty
            ' strWinDir makes Substring throw, so the method returns an empty string after the
            ' report.
            strRepath = Localization.StringResources2.UncPrefix & slItem.Text & Localization.Separators.BackSlash & strWinDir.Substring(0, 1) & Localization.StringResources2.DriveShareSuffix & strProfileRoot
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return strRepath
    End Function

    ''' <summary>Returns a string of the Copy directory, if it doesn't exists create it.</summary>
    Public Function GetCopyLoc(ByVal strWinDir As String, ByVal slItem As myListViewItem) As String
        Dim strRepath As String = String.Empty

        Try
            If slItem Is Nothing Then Exit Try

            ' The folder is created only when missing. If that creation fails, Exit Try leaves the
            ' result empty. The creation runs without a message, so the domain-qualified account
            ' name passed as the computer argument is not shown.
            If Not DirExists(strWinDir & Localization.StringResources2.ProfilesFolder) AndAlso Not DirCreate(strWinDir & Localization.StringResources2.ProfilesFolder, (New Naming(slItem)).ReturnDomainNamePlusSamAccountName(), slItem.AddDomain.DnsDomain, False) Then Exit Try

            strRepath = strWinDir & Localization.StringResources2.ProfilesFolder
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return strRepath
    End Function

#Region "Read"

    ''Reads the lines of a text file
    Public Function ReadLines(ByVal strDirPath As String, ByVal strFileName As String) As String
        Dim stReadLines As String = Nothing

        Try
            ' Appends the text extension to the name and returns the whole file as one string. On
            ' any failure the result stays Nothing.
            stReadLines = My.Computer.FileSystem.ReadAllText(strDirPath & Localization.Separators.BackSlash & strFileName & Localization.StringResources2.TxtExtension)
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return stReadLines
    End Function

    Public Function SubDirsToArray(ByVal strDirPath As String) As ArrayList
        Dim arLst As New ArrayList

        Try
            ' Lists only the immediate subfolders, each wrapped as a DirectoryInfo. A failure
            ' gives an empty list.
            For Each clsObj1 As String In My.Computer.FileSystem.GetDirectories(strDirPath)
                arLst.Add(My.Computer.FileSystem.GetDirectoryInfo(clsObj1))
            Next
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return arLst
    End Function

#End Region

#Region "bool Dir"

    Public Function DirExists(ByVal strDirPath As String) As Boolean
        Dim sbResult As Boolean

        Try
            ' A Nothing or empty path returns False without touching the file system.
            If strDirPath Is Nothing OrElse strDirPath = String.Empty _
            OrElse Not My.Computer.FileSystem.DirectoryExists(strDirPath) Then Exit Try

            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    Public Function FileExists(ByVal strDirPath As String, ByVal strFileName As String) As Boolean
        Dim sbResult As Boolean

        Try
            ' The folder and name are joined with a backslash. No extension is added.
            If Not My.Computer.FileSystem.FileExists(strDirPath & Localization.Separators.BackSlash & strFileName) Then Exit Try

            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    Public Function FileExists(ByVal strFileName As String) As Boolean
        Dim sbResult As Boolean

        Try
            If Not My.Computer.FileSystem.FileExists(strFileName) Then Exit Try

            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    ''' <summary>
    ''' First test directory exists. If true, exit function. If false, create directory.
    ''' </summary>
    ''' <returns>bool</returns>
    Public Function DirCreate(ByVal strDirPath As String, ByVal strComputer As String, _
    ByVal strDnsDomain As String, ByVal sBoolMessage As Boolean) As Boolean
        Dim sbResult As Boolean

        Try
            ' A directory that already exists counts as success and produces no message, so True
            ' does not mean the call created anything.
            If Localization.Helpers.FilesHelper.DirExists(strDirPath) Then
                sbResult = True
                Exit Try
            End If

            My.Computer.FileSystem.CreateDirectory(strDirPath)

            If sBoolMessage Then
                Dim msg As New Messaging(strDirPath, strComputer, strDnsDomain, Localization.StringTableOne.Text21)
                msg.DoAddMessage()
            End If

            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    ''' <summary>
    ''' First test directory exists. If not exits, exit function. If exists then delete
    ''' </summary>
    ''' <returns>bool</returns>
    Public Function DirDelete(ByVal strDirPath As String, ByVal strComputer As String, _
    ByVal strDnsDomain As String, ByVal sIsMessage As Boolean) As Boolean
        Dim sbResult As Boolean

        Try
            If Not Localization.Helpers.FilesHelper.DirExists(strDirPath) Then
                sbResult = True
                Exit Try
            End If

            ' DeleteAllContents removes the folder with every file and subfolder in it. A missing
            ' folder returned True above, so only a thrown error yields False.
            My.Computer.FileSystem.DeleteDirectory(strDirPath, FileIO.DeleteDirectoryOption.DeleteAllContents)

            If sIsMessage Then
                Dim msg As New Messaging(strDirPath, strComputer, strDnsDomain, Localization.StringTableOne.Text45)
                msg.DoAddMessage()
            End If

            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    ''' <summary>
    ''' Creates the directory only if missing and returns nothing. Errors are reported but cannot be
    ''' detected by the caller.
    ''' </summary>
    Public Sub DirCreate(ByVal strDirPath As String)
        Try
            If Localization.Helpers.FilesHelper.DirExists(strDirPath) Then Exit Try
            My.Computer.FileSystem.CreateDirectory(strDirPath)
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike DirCreate, this returns True only when it actually created the directory. An existing
    ''' directory gives False.
    ''' </summary>
    Public Function IsDirCreate(ByVal strDirPath As String) As Boolean
        Dim sbResult As Boolean

        Try
            If Localization.Helpers.FilesHelper.DirExists(strDirPath) Then Exit Try
            My.Computer.FileSystem.CreateDirectory(strDirPath)
            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

#End Region

#Region "File bool"

    Public Function TxtFileCreate(ByVal strDirPath As String, ByVal strFileName As String, ByVal strComputer As String, ByVal sBoolMessage As Boolean) As Boolean
        Dim sbResult As Boolean

        Try
            If Localization.Helpers.FilesHelper.FileExists(strDirPath, strFileName) Then
                sbResult = True
                Exit Try
            End If

            ' Writing an empty string with append set to False creates the file under the given
            ' name, with no extension added.
            My.Computer.FileSystem.WriteAllText(strDirPath & Localization.Separators.BackSlash & strFileName, String.Empty, False)
            If sBoolMessage Then
                Dim msg As New Messaging(strDirPath & Localization.Separators.BackSlash & strFileName, strComputer, Localization.StringTableOne.Text18)
                msg.DoAddMessage()
            End If
            sbResult = True
        Catch ex As Exception
            Dim x As New ErrControl(ex)
            x.FormErCon()
        End Try

        Return sbResult
    End Function

    Public Function FileCopy(ByVal strFilePath As String, ByVal strNewPath As String, ByVal sBoolOverWrite As Boolean, ByVal sBoolMessage As Boolean) As Boolean
        Dim sbResult As Boolean

        Try
            ' A missing source returns False without any report.
            If Not Localization.Helpers.FilesHelper.FileExists(strFilePath) Then Exit Try

            ' The overwrite flag is passed through. A copy onto an existing file with the flag
            ' False throws, which the catch handles.
            My.Computer.FileSystem.CopyFile(strFilePath, strNewPath, sBoolOverWrite)
            If sBoolMessage Then
                Dim msg As New Messaging(strFilePath, strNewPath, Localization.StringTableOne.Text41)
                msg.DoAddMessage()
            End If
            sbResult = True
        Catch ex As Exception
            ' An exception whose lowercased message contains AlreadyExists counts as success and
            ' is not reported.
            If ex.Message.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Localization.SecondaryStrings2.AlreadyExists) Then
                sbResult = True
            Else
                Dim x As New ErrControl(ex)
                x.FormErCon()
            End If
        End Try

        Return sbResult
    End Function

    ''' <summary>
    ''' First test file exists. If not exits, exit function. If exists then delete
    ''' </summary>
    Public Sub FileDelete(ByVal strFilePath As String, ByVal sBoolMessage As Boolean)
        Try
            If Not Localization.Helpers.FilesHelper.FileExists(strFilePath) Then Exit Try

            My.Computer.FileSystem.DeleteFile(strFilePath)
            If Not sBoolMessage Then Exit Try
            Dim msg As New Messaging(strFilePath, String.Empty, Localization.StringTableOne.Text42)
            msg.DoAddMessage()
        Catch ex As Exception
            ' Exceptions whose lowercased message contains AlreadyExists are swallowed without a
            ' report.
            If Not ex.Message.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Localization.SecondaryStrings2.AlreadyExists) Then
                Dim x As New ErrControl(ex)
                x.FormErCon()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' First test file exists. If not exits, exit function. If exists then delete
    ''' </summary>
    Public Function FileDelete(ByVal strFilePath As String) As Boolean
        Dim sbResult As Boolean

        Try
            ' Unlike the Sub overload, this always posts a delete message. Any exception, or a
            ' missing file, returns False with no report.
            If Not Localization.Helpers.FilesHelper.FileExists(strFilePath) Then Exit Try

            My.Computer.FileSystem.DeleteFile(strFilePath)
            Dim msg As New Messaging(strFilePath, String.Empty, Localization.StringTableOne.Text42)
            msg.DoAddMessage()
            sbResult = True
        Catch ex As Exception

        End Try

        Return sbResult
    End Function

    ''' <summary>
    ''' First test file exists. If not exits, exit function. If exists then delete
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>No messaging, no errors</remarks>
    Public Function DeleteFile(ByVal strFilePath As String) As Boolean
        Dim sbResult As Boolean

        Try
            ' Same as the Boolean FileDelete but silent: no message on success and no report on
            ' failure.
            If Not Localization.Helpers.FilesHelper.FileExists(strFilePath) Then Exit Try

            My.Computer.FileSystem.DeleteFile(strFilePath)
            sbResult = True
        Catch ex As Exception

        End Try

        Return sbResult
    End Function

#End Region

End Class
End Namespace
