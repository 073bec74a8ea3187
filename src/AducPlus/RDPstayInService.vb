#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Uses the service already installed on the remote computer. A disabled service is set to
''' manual and a stopped one is started; both are noted so the viewer undoes them at the end.
''' </summary>
Public Class RDPstayInService
  Inherits RDPstayIn
#Region "Objects"
  Public Sub New(ByVal sStart As FormRemoteDesktopStart)
    MyBase.New(sStart)
  End Sub
#End Region
#Region "Function"
  Protected Overrides Function Prepare() As Boolean
    If Me.Props.ServiceItem Is Nothing Then
      Me.Start.AddMessage(InterfaceStrings.strFrInterfacesRemoteControlServiceisnotinstalled)
      Return False
    End If
    Dim oService As New WMIservice(Me.Props.ServiceItem)
    If Me.Props.OldStartMode = MenuStrings.strFrMenuServiceStartModeDisabled Then
      oService.WmiHandleService(MenuStrings.strFrMenuServiceStartModeManual)
      Me.Props.IsEnabledService = True
    End If
    If Not Me.Props.IsStarted Then
      oService.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
      Me.Props.IsStartedService = True
    End If
    Return True
  End Function
#End Region

End Class
End Namespace
