Namespace AducPlus
''' <summary>
''' Group box that shows the wait cursor while its form is busy. It does this only for form types
''' that opt in.
''' </summary>
Public Class myGroupBox
    Inherits GroupBox

    Public FScs As New BuildControl(Me)
    Public ControlBuilder As BuildControl = FScs
    Public Builder As BuildControl = FScs
    Private myForm_ As FormSecond

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub myGroupBoxEnter(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.MouseEnter

        Try

            If Form Is Nothing Then Exit Sub
            If Not Form.FormType.IsCursorWaitGroupbox Then Exit Sub
            If Form.IsWait Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        Catch ex As Exception
            ' On error the cursor falls back to the default, so a failure never leaves the wait
            ' cursor showing.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the Enter check on every move, so the cursor follows IsWait changes while the
    ''' pointer stays inside.
    ''' </summary>
    Private Sub myGroupBoxMouseMove(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles MyBase.MouseMove

        Try

            If Form Is Nothing Then Exit Sub
            If Not Form.FormType.IsCursorWaitGroupbox Then Exit Sub
            If Form.IsWait Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Else
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub myGroupBoxLeave(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.MouseLeave

        Try

            If Form Is Nothing Then Exit Sub
            If Not Form.FormType.IsCursorWaitGroupbox Then Exit Sub
            ' Leaving always restores the default cursor, whatever IsWait is.
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Public Property Form() As FormSecond
        Get
            If myForm_ Is Nothing Then
                myForm_ = Me.FindForm()
            End If
            Return myForm_
        End Get
        Set(ByVal value As FormSecond)
            ' Assigning Nothing re-binds to the hosting form instead of clearing the cached form.
            If value Is Nothing Then
                value = Me.FindForm()
            End If

            myForm_ = value
        End Set
    End Property
End Class
End Namespace
