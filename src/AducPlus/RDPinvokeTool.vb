#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Net.Sockets
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Handles one message that came in on the viewer: the other side's public key, its screen and
''' pointer, file parts for the open download dialogs, its messages and the end of the session.
''' </summary>
Public Class RDPinvokeTool
  Inherits RDPinvokeRemote
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal sClient As TcpClient)
    MyBase.New(sControl, sClient)
  End Sub
#End Region
#Region "Subs"
  Public Overrides Sub Invoke()
    If Me.Received.IsPublicKey Then
      Me.Control.ReceivePublicKey(Me.Data.ByteArray, Me.ClientAddress)
    ElseIf Me.Received.IsImage Then
      Me.Control.FormSecond.BeginInvoke(New DelShowImage(AddressOf Me.ShowImage), Me.Data.Image)
    ElseIf Me.Received.IsMouseMove Then
      Me.DrawDesktop.Pointer = New Point(Me.Received.PointerX, Me.Received.PointerY)
      Me.DrawDesktop.IsMouse = True
      Me.Repaint()
    ElseIf Me.Received.IsFileSystem Then
      If Me.Data.IsSendPart Then Me.AddPart(Me.Data.SendPart)
      If Me.Data.IsDirObject Then Me.Control.FormSecond.BeginInvoke(New DelShowDirObject(AddressOf Me.ShowFolders), Me.Data.DirObject)
      If Me.Data.IsDirWindow Then Me.Control.FormSecond.BeginInvoke(New DelShowDirObject(AddressOf Me.ShowFiles), Me.Data.DirObject)
    ElseIf Me.Received.IsString Then
      If Me.Data.IsError Then
        Dim oWriteOutput As New WriteOutput()
        oWriteOutput.WriteToOutputBox(Me.Data.InputString)
      End If
    ElseIf Me.Received.IsType Then
      If Me.Data.IsClose Then Me.Control.EndSession()
    End If
  End Sub
  ''' <summary>
  ''' Each open download dialog checks whether the part is its own.
  ''' </summary>
  Private Sub AddPart(ByVal sSendPart As AddSendPart)
    For Each oConfirm As FormRemoteDesktopConfirmDownload In Me.Control.ArrConfirmDownloads.ToArray()
      oConfirm.AddPart(sSendPart)
    Next
  End Sub
  Private Delegate Sub DelShowDirObject(ByVal sDirObject As AddDirSysObj)
  ''' <summary>
  ''' The remote computer's drives or the subfolders of one of its folders go under their node in
  ''' the remote pane of the upload window.
  ''' </summary>
  Private Sub ShowFolders(ByVal sDirObject As AddDirSysObj)
    Dim oTview As myTreeView = Me.Control.ImportTreeview
    If oTview Is Nothing Then Exit Sub
    oTview.Cursor = Cursors.Default
    Dim oNode As myTreeNode = Me.FindNode(oTview.RootNode, sDirObject.Path)
    If oNode Is Nothing Then oNode = oTview.RootNode
    oNode.Nodes.Clear()
    For Each oFileObject As AddFilSysObj In sDirObject.FileObjectArray
      oNode.Nodes.Add(New myTreeNode(oFileObject))
    Next
  End Sub
  Private Function FindNode(ByVal sNode As myTreeNode, ByVal strPath As String) As myTreeNode
    For Each oChild As myTreeNode In sNode.Nodes
      If oChild.FileObject IsNot Nothing AndAlso oChild.FileObject.Path = strPath Then Return oChild
      Dim oFound As myTreeNode = Me.FindNode(oChild, strPath)
      If oFound IsNot Nothing Then Return oFound
    Next
    Return Nothing
  End Function
  ''' <summary>
  ''' The files of a remote folder go to the file window that asked for them.
  ''' </summary>
  Private Sub ShowFiles(ByVal sDirObject As AddDirSysObj)
    For Each item As Object In Localization.ListCaches.Cache1
      Dim oForm As FormSecond = TryCast(item, FormSecond)
      If oForm Is Nothing OrElse oForm.IsDisposed OrElse Not oForm.FormType.TypeIsRemoteDesktopAndFileWindow Then Continue For
      If oForm.InheritedItem.FileObject.Path <> sDirObject.Path Then Continue For
      Dim oAddFile As New RDPfileAddFile(oForm)
      For Each oFileObject As AddFilSysObj In sDirObject.FileObjectArray
        oAddFile.AddFile(oFileObject)
      Next
    Next
  End Sub
  Private Delegate Sub DelShowImage(ByVal sImage As Image)
  ''' <summary>
  ''' Runs on the form's thread, so the image is not swapped while it is painted.
  ''' </summary>
  Private Sub ShowImage(ByVal sImage As Image)
    Me.DrawDesktop.Image = sImage
    Me.DrawDesktop.Invalidate()
  End Sub
  Private Sub Repaint()
    Me.Control.FormSecond.BeginInvoke(New MethodInvoker(AddressOf Me.DrawDesktop.Invalidate))
  End Sub
#End Region
#Region "Properties"
  Private ReadOnly Property DrawDesktop() As myDrawDesktop
    Get
      Return Me.Control.FormSecond.myDrawDesktop1
    End Get
  End Property
#End Region

End Class
End Namespace
