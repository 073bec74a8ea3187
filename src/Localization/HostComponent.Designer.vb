Imports System.ComponentModel

Namespace Localization
Friend Class HostComponent
Inherits Component

#Region "IDisposable Context"

    <DebuggerNonUserCode()> Public Sub New(ByVal Container As IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    <DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by a component designer.
        InitializeComponent()
    End Sub


    <DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

End Class

End Namespace
