Imports Microsoft.Win32.SafeHandles
Namespace AducPlus

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class ServiceRDP
    Inherits System.ServiceProcess.ServiceBase

    ' Richiesto da Progettazione componenti.
    Private components As System.ComponentModel.IContainer
    Public Form As Form1

    'UserService esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Annotazioni: la procedura che segue è richiesta da Progettazione componenti
    'Può essere modificata in Progettazione componenti.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.ServiceName = [of].rz.vdh
    End Sub

    Public Sub New(ByVal sForm As Form1)
        Form = sForm
        ' The RDP control is created here, since OnStart and OnStop use it without checking. sForm
        ' must not be Nothing.
        Form.Control = New RDP(Form)
        InitializeComponent()
    End Sub
    Protected Overrides Sub OnStart(ByVal args() As String)
        ' The service lifecycle drives the form's control: start here, close on stop.
        Form.Control.Start()
    End Sub
    Protected Overrides Sub OnStop()
        Form.Control.Close()
    End Sub
End Class
End Namespace
