#Region "Imports"

Imports System
#End Region

Namespace AducPlus
''' <summary>
''' Copies this program to the remote computer's system folder and puts a shortcut on the
''' desktop there; the user starts the session with it.
''' </summary>
Public Class RDPstayInIconSystem
  Inherits RDPstayIn
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    MyBase.New(sStart)
  End Sub
#End Region
#Region "Function"
  Protected Overrides Function Prepare() As Boolean
    If Not Me.PushClient(Me.Props.SystemPushLocation) Then Return False
    Dim oShortcut As New FilesShortcut(Me.Props.SystemShortCutStartDirLocation, Me.Props.SystemTargetPath, Me.Props.SystemWorkingDirectory, Me.Props.SystemLinkName)
    If Not oShortcut.Create(Me.PushProps.IconCommandLine) Then Return False
    Me.Start.AddMessage(Me.Props.MessageToSend)
    Return True
  End Function
#End Region

End Class
End Namespace
