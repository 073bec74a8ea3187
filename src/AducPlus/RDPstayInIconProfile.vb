#Region "Imports"

Imports System
#End Region

Namespace AducPlus
''' <summary>
''' Copies this program to the user's profile on the remote computer and mails the user a
''' shortcut that starts it.
''' </summary>
Public Class RDPstayInIconProfile
  Inherits RDPstayIn
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    MyBase.New(sStart)
  End Sub
#End Region
#Region "Function"
  Protected Overrides Function Prepare() As Boolean
    If Not Me.PushClient(Me.Props.ProfilePushLocation) Then Return False
    Return Me.MailShortcut(Me.Props.ProfileTargetPath, Me.Props.ProfileWorkingDirectory)
  End Function
#End Region

End Class
End Namespace
