' Switches a filter window between its idle and busy states and aborts its worker thread.
' SetForm(True) shows Run on the main button, hides the progress bar and enables the inputs.
' SetForm(False) shows Stop, shows the retrieving message, clears the status text, shows the bar
' and disables the inputs.
Namespace AducPlus
Public Class FilterAdSurround
    Public Form As FormSecond
    Private IsEnable As Boolean
    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub
    Public Sub SetForm(ByVal sIsEnable As Boolean)
        IsEnable = sIsEnable
        SetFormDo()
    End Sub
    ''' <summary>
    ''' Aborts a filter window's worker from a pool thread, so the UI thread stays free to serve a
    ''' pending Form.Invoke of that worker.
    ''' </summary>
    Public Shared Sub AbortWorker(ByVal sThread As System.Threading.Thread)
        System.Threading.ThreadPool.QueueUserWorkItem(AddressOf AbortOnPool, sThread)
    End Sub
    Private Shared Sub AbortOnPool(ByVal state As Object)
        ' The pool callback receives the thread as its untyped state object and casts it back.
        CType(state, System.Threading.Thread).Abort()
    End Sub
    Private Sub SetFormDo()
        Try
            ' The button text is what FormFilterAdAll.Buttons compares to choose Run or Stop, so
            ' it must match those strings exactly.
            If IsEnable = True Then
                Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceRun
            Else
                Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
                Form.myLabel1.Text = Localization.InterfaceStrings.strFrInterfaceRetrievingdataPleasebepatient
                Form.myToolStripStatusLabel1.Text = String.Empty
            End If
            ' Each control is checked for Nothing before use, since a given filter window may not
            ' have it; Nothing assigned to the Integer Value becomes 0.
            If Not Form.myProgressBar1 Is Nothing Then
                Form.myProgressBar1.Value = Nothing
                Form.myProgressBar1.Visible = Not IsEnable
            End If
            If Not Form.myRadioButton1 Is Nothing Then Form.myRadioButton1.Enabled = IsEnable
            If Not Form.myRadioButton2 Is Nothing Then Form.myRadioButton2.Enabled = IsEnable
            If Not Form.myRadioButton3 Is Nothing Then Form.myRadioButton3.Enabled = IsEnable
            If Not Form.myRadioButton4 Is Nothing Then Form.myRadioButton4.Enabled = IsEnable
            If Not Form.myRadioButton5 Is Nothing Then Form.myRadioButton5.Enabled = IsEnable
            If Not Form.myRadioButton6 Is Nothing Then Form.myRadioButton6.Enabled = IsEnable
            If Not Form.myDateTimePicker1 Is Nothing Then Form.myDateTimePicker1.Enabled = IsEnable
            If Not Form.myCheckBox1 Is Nothing Then Form.myCheckBox1.Enabled = IsEnable
            If Not Form.myCheckBox2 Is Nothing Then Form.myCheckBox2.Enabled = IsEnable
            If Not Form.myCheckBox3 Is Nothing Then Form.myCheckBox3.Enabled = IsEnable
            If Not Form.myComboBox1 Is Nothing Then Form.myComboBox1.Enabled = IsEnable
            If Not Form.myTextbox1 Is Nothing Then Form.myTextbox1.Enabled = IsEnable
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
End Class
End Namespace
