' Builds a serializable list of send entries for one folder, wrapping each file in an AddSendFile
' that shares this folder's target and overwrite flag. The constructor assigns those fields before
' collecting, because AddFile reads them. Errors are passed to ErrControl and not rethrown.
Imports System.IO
Imports System.Windows.Forms

Namespace AducPlus
<Serializable()> Public Class AddSendDir

    Public InfoCopy As DirectoryInfo
    Public TargetLocation As AddFilSysObj
    Public IsOverwrite As Boolean
    ''' <summary>
    ''' Holds AddSendFile objects. It stays empty if GetFiles fails.
    ''' </summary>
    Public ArrFiles As New ArrayList

    Public Sub New(ByVal sInfoCopy As System.IO.DirectoryInfo, ByVal sTargetLocation As AddFilSysObj, ByVal sIsOverwrite As Boolean)
        InfoCopy = sInfoCopy
        TargetLocation = sTargetLocation
        IsOverwrite = sIsOverwrite

        ' Files are collected at construction, and GetFiles returns only this folder's top-level
        ' files, not subfolders.
        Call CollectFiles()
    End Sub

    Private Sub CollectFiles()

        Try
            Dim fi As FileInfo
            For Each fi In InfoCopy.GetFiles
                Call AddFile(fi)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try

    End Sub

    Private Sub AddFile(ByVal fi As FileInfo)

        Try
            ' A failure here skips only this file, and the loop continues with the next one.
            ArrFiles.Add(New AddSendFile(fi, TargetLocation, IsOverwrite))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try

    End Sub
End Class
End Namespace
