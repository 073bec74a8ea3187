#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Copies this program to the shared folder of the settings and mails the user a shortcut that
''' starts it from there.
''' </summary>
Public Class RDPstayInIconFolder
  Inherits RDPstayIn
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    MyBase.New(sStart)
  End Sub
#End Region
#Region "Function"
  Protected Overrides Function Prepare() As Boolean
    Dim strPushLocation As String = Me.PushProps.UNCfolder & StringResources2.SingleBackslash & ProcessNames.ProcessName03
    If Not Me.PushClient(strPushLocation) Then Return False
    Return Me.MailShortcut(strPushLocation, Me.PushProps.UNCfolder)
  End Function
#End Region

End Class
End Namespace
