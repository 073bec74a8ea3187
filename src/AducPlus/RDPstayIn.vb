#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' What the five ways of starting a remote-control session share: the start form's settings,
''' copying the program to the remote computer, sending a shortcut by mail and opening the
''' viewer, which then waits for the other side.
''' </summary>
Public MustInherit Class RDPstayIn
#Region "Declarations"
  Protected Start As FormRemoteDesktopStart
#End Region
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    Me.Start = sStart
  End Sub
#End Region
#Region "Subs"
  Public Sub DoStart()
    Try
      If Me.Prepare() Then Me.OpenDesktop()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      oErrControl.FormErCon()
    End Try
  End Sub
  ''' <summary>
  ''' Readies the remote computer; False when the session cannot be opened.
  ''' </summary>
  Protected MustOverride Function Prepare() As Boolean
  Private Sub OpenDesktop()
    Me.Start.FormDesktop = New FormSecond(Me.Start.Form)
    Me.Start.FormDesktop.BuildForm(PrimaryStrings.Text319)
  End Sub
  ''' <summary>
  ''' Copies this program to the given path; adds a message when that fails.
  ''' </summary>
  Protected Function PushClient(ByVal strPushLocation As String) As Boolean
    If Helpers.FilesHelper.FileCopy(Me.Props.SourceLocation, strPushLocation, True, False) Then Return True
    Me.Start.AddMessage(InterfaceStrings.strFrInterfacesClientCouldNotBePushedShort(Me.Props.ComputerItem.Text))
  End Function
  ''' <summary>
  ''' Makes a shortcut beside this program that starts the copied program with the icon command
  ''' line, and mails it to the address of the settings.
  ''' </summary>
  Protected Function MailShortcut(ByVal strTargetPath As String, ByVal strWorkingDirectory As String) As Boolean
    Dim oShortcut As New FilesShortcut(Me.Props.AppStartupPath, strTargetPath, strWorkingDirectory, Me.Props.LinkNameWithComputer)
    If Not oShortcut.Create(Me.PushProps.IconCommandLine) Then Return False
    Dim oMail As New SendMail(Me.PushProps.Email)
    If Not oMail.Send(Me.PushProps.SmtpHost, Me.PushProps.Email, Me.Props.MessageToSend, Me.Props.MessageToSend, Me.Props.ShortCutPathForEmail) Then Return False
    Me.Start.AddMessage(InterfaceStrings.strFrInterfacesSendingInfoMessage)
    Return True
  End Function
#End Region
#Region "Properties"
  Protected ReadOnly Property Props() As SFRemoteDesktopStartProps
    Get
      Return Me.Start.Props
    End Get
  End Property
  Protected ReadOnly Property PushProps() As SFRdpServiceProps
    Get
      Return Me.Start.PushProps
    End Get
  End Property
#End Region

End Class
End Namespace
