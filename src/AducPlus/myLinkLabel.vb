Namespace AducPlus
Public Class myLinkLabel
    Inherits LinkLabel

    Public FScs As New BuildControl(Me)
    Public IsTool As Boolean
    Public ProdName As String
    Public FileName As String

    Private myForm_ As FormSecond

    Public Sub New()
        MyBase.New()
        Me.AutoSize = True
    End Sub

    ''' <summary>
    ''' The tool and website checks are exclusive through IsTool. The obsolete-filter check runs
    ''' after either one.
    ''' </summary>
    Private Sub LinkLabelClicked(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Click

        Try

            CheckForTool()
            CheckForWebSite()
            CheckForClickOnline()

        Catch ex As Exception

            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub CheckForTool()

        If Not IsTool Then Exit Sub
        Urls.Redirect(ProdName, FileName)
    End Sub

    Private Sub CheckForWebSite()

        If IsTool Then Exit Sub
        Urls.Redirect(Me.Text)
    End Sub

    Private Sub CheckForClickOnline()

        ' Or evaluates both flags. If Form is Nothing this throws, and the click handler reports
        ' the error.
        If Not (Form.FormType.IsFilterOnObsolete Or Form.FormType.TypeIsAskAndObsoleteWarning) Then Exit Sub
        Form.FormFilterOnObsolete.WhatsWhat()
    End Sub

    Public Property Form() As FormSecond
        Get
            If myForm_ Is Nothing Then
                myForm_ = Me.FindForm()
            End If
            Return myForm_
        End Get
        Set(ByVal Value As FormSecond)
            myForm_ = Value
        End Set
    End Property
End Class
End Namespace
