#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Copies this program to the remote computer, installs it as the service with the chosen
''' ports and lists, and starts it once it shows up.
''' </summary>
Public Class RDPstayInInstall
  Inherits RDPstayIn
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    MyBase.New(sStart)
  End Sub
#End Region
#Region "Function"
  Protected Overrides Function Prepare() As Boolean
    If Not Me.PushClient(Me.Props.SystemPushLocation) Then Return False
    Dim oCreate As New WMIcreate(Me.Props.Checker)
    If Not oCreate.WmiCreateService(ProcessNames.ServiceName, ProcessNames.ServiceDisplayName, _
        Me.Props.SystemTargetPath & Separators.CommandSeparator & Me.PushProps.ServiceCommandLine, _
        256, 0, MenuStrings.strFrMenuServiceStartModeManual, False, Nothing, Nothing, Nothing, Nothing, Nothing) Then
      Me.Start.AddMessage(InterfaceStrings.strFrInterfacesUnabletoinstalltheRemoteControlserviceshort)
      Return False
    End If
    Dim intCount As Integer
    Do While Me.Props.ServiceItem Is Nothing AndAlso intCount < ProcessNames.InstallWaitCount
      System.Threading.Thread.Sleep(ProcessNames.InstallWaitInterval)
      intCount += 1
    Loop
    If Me.Props.ServiceItem Is Nothing Then
      Me.Start.AddMessage(InterfaceStrings.strFrInterfacesUnabletostartaRemoteControlSession)
      Return False
    End If
    Dim oService As New WMIservice(Me.Props.ServiceItem)
    oService.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
    Return True
  End Function
#End Region

End Class
End Namespace
