' A toolstrip bound to a FormSecond that turns each click into a text command for MenuRedirect. On
' a click it calls Form.CurSet(True), copies the form's current node into a cache, takes the
' tooltip text of the enabled, selected button (when the sender is the strip itself) or the text
' of a clicked menu item, and passes that text to TextFunctions. Any exception goes to ErrControl,
' and CurSet(False) runs in Finally. MenuToolstrip adds the buttons only for matching form types,
' and on resize the Label's width follows the strip's width for remote-desktop forms.
Option Explicit On

Imports System.Windows.Forms
Imports System.ComponentModel

Namespace AducPlus

    Public Class myToolStrip

        ''' <summary>
        ''' Backing field for Form, set by the FormSecond constructor or on first read through
        ''' FindForm.
        ''' </summary>
        Private _sForm As FormSecond

        Public Label As ToolStripLabel

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyClass.New()

            'Required for Windows.Forms Class Composition Designer support
            If (container IsNot Nothing) Then
                container.Add(Me)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

        End Sub

        ''' <summary>
        ''' Holds the command text for the current click; it is reset to Nothing at the start of
        ''' each click.
        ''' </summary>
        Private toolTextItem As String

        Public Sub New(ByVal sForm As FormSecond)
            MyClass.New()
            ' Setting the owner here means Form does not depend on FindForm, which needs the strip
            ' to already be placed on a form.
            Form = sForm
            AutoSize = True
        End Sub

        'подсовываем кнопки в тулстрип
        Public Sub AddToolItems()
            If Form.FormType.IsTool = False Then Exit Sub
            Dim obj As New MenuToolstrip(Me)
            obj.LoadToolsTstrip()
        End Sub

        Public Sub AddRDPItems()
            If Form.FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
            Dim obj As New MenuToolstrip(Me)
            obj.LoadRDPTstrip()
        End Sub

        'Служебные
        Public Sub ToolStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            If Form Is Nothing Then Exit Sub

            ClearClickButton()
            PushButton(sender)
        End Sub

        Private Sub ClearClickButton()
            toolTextItem = Nothing
        End Sub

        Private Sub PushButton(ByVal button As Object)
            Try
                Form.CurSet(True)

                AddToCustomList()

                ' Both tests may set toolTextItem, but the sender has a single type, so at most
                ' one of them matches.
                TestToolStripItem(button)
                TestToolStripMenuItem(button)

                Call DoToolStripFunction()

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()

            Finally
                Form.CurSet(False)
            End Try

        End Sub

        Private Sub AddToCustomList()
            If Localization.iRightCharacter.ico = True Then Exit Sub
            If Form.PublicNode Is Nothing Then Exit Sub
            ' The cache is cleared first so that it holds only the copy of the current node.
            Localization.ListCaches.Cache3.Clear()
            Localization.ListCaches.Cache3.Add(Form.PublicNode.CloneToLitem)
        End Sub

        Private Sub TestToolStripItem(ByVal btn As Object)
            ' This is an exact type comparison, so a class derived from myToolStrip does not
            ' match.
            If btn.GetType IsNot GetType(myToolStrip) Then Exit Sub
            For Each item As Object In CType(btn, myToolStrip).Items
                TestButton(item)
            Next
        End Sub

        Private Sub TestButton(ByVal btn As Object)
            ' This is an exact type match, so a myToolStripButton, which derives from
            ' ToolStripButton, is skipped.
            If btn.GetType IsNot GetType(ToolStripButton) Then Exit Sub
            With CType(btn, ToolStripButton)
                If .Enabled = False Then Exit Sub
                If .Selected = False Then Exit Sub
                toolTextItem = .ToolTipText
            End With
        End Sub

        Private Sub TestToolStripMenuItem(ByVal btn As Object)
            If btn.GetType IsNot GetType(ToolStripMenuItem) Then Exit Sub
            toolTextItem = CType(btn, ToolStripMenuItem).Text
        End Sub

        Private Sub DoToolStripFunction()
            ' Both Nothing and an empty string mean that no command was picked.
            If toolTextItem Is Nothing Then Exit Sub
            If toolTextItem = String.Empty Then Exit Sub
            Dim obj As New MenuRedirect(Form)
            obj.TextFunctions(toolTextItem)
        End Sub

        Private Sub ResizeToolStrip(ByVal obj As Object, ByVal e As System.EventArgs) Handles Me.Resize
            If Form Is Nothing Then Exit Sub
            ResizeLabel()
        End Sub

        Private Sub ResizeLabel()
            If Form.FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
            ' Label must be assigned before any resize of a remote-desktop form's strip. For
            ' example, a strip 400 pixels wide gives 400 / 2 - 51 = 149.
            Label.Width = CInt((Me.Width / 2) - 51)
        End Sub

        Public Property Form() As FormSecond
            Get
                ' If FindForm returns Nothing, the field stays empty and the lookup is tried again
                ' on the next read. A form that is not a FormSecond makes CType throw.
                If _sForm Is Nothing Then _sForm = CType(Me.FindForm, FormSecond)
                Return _sForm
            End Get

            Set(ByVal value As FormSecond)
                _sForm = value
            End Set
        End Property

    End Class
End Namespace
