Namespace AducPlus
''' <summary>
''' A file, folder or drive as the file lists and transfers pass it on: its name, full path, the
''' path of the folder (or computer) that holds it and whether it is a folder. Files also carry
''' their icon, size in bytes and last write time. It travels inside the serialized transfer
''' requests, so it is serializable too.
''' </summary>
<Serializable()> Public Class AddFilSysObj
    Public Name As String
    Public Path As String
    Public ParentPath As String
    Public IsFolder As Boolean
    Public Image As System.Drawing.Image
    Public Amount As Long
    Public LastWriteTime As String = String.Empty

    Public Sub New(ByVal strName As String, ByVal strPath As String, ByVal strParentPath As String, ByVal bolIsFolder As Boolean)
        Name = strName
        Path = strPath
        ParentPath = strParentPath
        IsFolder = bolIsFolder
    End Sub

    Public Sub New(ByVal strName As String, ByVal strPath As String, ByVal strParentPath As String, ByVal bolIsFolder As Boolean,
                   ByVal sImage As System.Drawing.Image, ByVal lngAmount As Long, ByVal strLastWriteTime As String)
        Me.New(strName, strPath, strParentPath, bolIsFolder)
        Image = sImage
        Amount = lngAmount
        LastWriteTime = strLastWriteTime
    End Sub
End Class
End Namespace
