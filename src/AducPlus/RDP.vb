#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' The remote-control session a form holds. On the computer taken over (Form1) it runs a
''' RemoteDesktopControl on that form. The viewer's RemoteDesktopControl is an RDP itself, so the
''' file dialogs reach its sender, trees and queues through this type.
''' </summary>
Public Class RDP
#Region "Declarations"
  Public Form As Form1
  Public FormSecond As FormSecond
  Public Sender As Sender
  Public ArrConfirmDownloads As New ArrayList
  Public ArrConfirmUploads As New ArrayList
  Public ArrFileQueues As New ArrayList
  Private od_Engine As RemoteDesktopControl
#End Region
#Region "Objects"
  Public Sub New(ByVal sForm As Form1)
    Me.Form = sForm
  End Sub
  Protected Sub New()
  End Sub
#End Region
#Region "Subs"
  Public Overridable Sub Start()
    Me.od_Engine = New RemoteDesktopControl(Me.Form)
    Me.od_Engine.Start()
  End Sub
  Public Overridable Sub Close()
    If Me.od_Engine Is Nothing Then Exit Sub
    Me.od_Engine.Close()
  End Sub
  Public Sub MakeInvisible()
    Me.Form.Opacity = 0
    Me.Form.ShowInTaskbar = False
  End Sub
#End Region
#Region "Properties"
  ''' <summary>
  ''' The remote computer's pane of the open file window.
  ''' </summary>
  Public ReadOnly Property ImportTreeview() As myTreeView
    Get
      Return Me.FileWindow.myTreeView2
    End Get
  End Property
  ''' <summary>
  ''' The local computer's pane of the open file window.
  ''' </summary>
  Public ReadOnly Property MycompTreeview() As myTreeView
    Get
      Return Me.FileWindow.myTreeView1
    End Get
  End Property
  Private ReadOnly Property FileWindow() As FormSecond
    Get
      For Each item As Object In ListCaches.Cache1
        Dim oForm As FormSecond = TryCast(item, FormSecond)
        If oForm Is Nothing OrElse oForm.IsDisposed Then Continue For
        If oForm.FormType.TypeIsRemoteDesktopAndUploadFiles AndAlso oForm.AskingForm Is Me.FormSecond Then Return oForm
      Next
      Return Nothing
    End Get
  End Property
#End Region

End Class
End Namespace
