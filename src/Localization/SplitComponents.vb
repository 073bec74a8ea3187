' Designer-pattern component holding a private Container created by InitializeComponent. When
' built with an outer container it registers itself there, so that container's disposal also
' disposes it.
Namespace Localization
    Friend Class SplitComponents
        Inherits System.ComponentModel.Component

        Private components As System.ComponentModel.IContainer

        <DebuggerNonUserCode()>
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            ' MyClass.New calls this class's own constructor first, so InitializeComponent has run
            ' before Container.Add.
            MyClass.New()
            Container.Add(Me)
        End Sub

        <DebuggerNonUserCode()>
        Public Sub New()
            InitializeComponent()
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        <DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub
    End Class
End Namespace
