' Stores the three ports from text boxes 3, 4 and 5 into PushProps and closes the form;
' FormRemoteDesktopProps has already checked the ports before this Ok runs.
Namespace AducPlus
Public Class LoadRDPOkPorts

Private ThisForm As FormSecond
Private PushProps As SFRdpServiceProps

Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
  ThisForm = RemoteDesktopService.Form
  PushProps = RemoteDesktopService.PushProps
End Sub

Public Sub Ok()
  Try
    PushProps.Port1 = GetPort1()
    PushProps.Port2 = GetPort2()
    PushProps.Port3 = GetPort3()
    ' Close is skipped when reading a port throws, and ErrControl reports the error.
    ThisForm.Close()
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  End Try
End Sub

Private ReadOnly Property GetPort1() As AddPort
  Get
    Return ThisForm.MyTextbox3.Port
  End Get
End Property

Private ReadOnly Property GetPort2() As AddPort
  Get
    Return ThisForm.MyTextbox4.Port
  End Get
End Property

Private ReadOnly Property GetPort3() As AddPort
  Get
    Return ThisForm.MyTextbox5.Port
  End Get
End Property
End Class
End Namespace
