Namespace AducPlus
''' <summary>
''' Oversees the loading of the Progress Bar.
''' </summary>
Public Class Form1ProgressBar
    Private mainForm As Form1
    ''' <summary>
    ''' Both counters are Shared, so every new Form1ProgressBar continues the same count. The total
    ''' starts at six expected steps.
    ''' </summary>
    Public Shared intTotalMessages As Integer = 6
    Public Shared intCount As Integer
    ''' <summary>
    ''' Load the Form.
    ''' </summary>
    Sub New()
        mainForm = My.Forms.Form1
    End Sub
    ''' <summary>
    ''' Aggiorna la barra di caricamento e un messaggio nella casella di testo
    ''' </summary>
    ''' <param name="strMessage"></param>
    Public Sub ProgressAndMessage(ByVal strMessage As String)
        ' IsRun is set by FormPlus.HideIfOpen and FormRDPprocess.SetForm. After that, every
        ' progress call does nothing, so the bar stays where it is.
        If IsRunning() Then Exit Sub
        ' The check runs before the increment, so a call made when the count equals the total
        ' is skipped.
        If IsCountOverTotal() Then Exit Sub
        UpdateProgressBar()
        WriteMessage(strMessage)
    End Sub
    ''' <summary>
    ''' Update the value of the loading bar only.
    ''' </summary>
    Public Sub ProgressOnly()
        If IsRunning() Then Exit Sub
        If IsCountOverTotal() Then Exit Sub
        ' Adds one to both the total and the count, so the bar moves without catching up with the
        ' total. For example, 2 of 6 (33) becomes 3 of 7 (43).
        IncrementTotal()
        UpdateProgressBar()
    End Sub
    ''' <summary>
    ''' Aggiungi una coperta al conto totale della barra di caricamento
    ''' </summary>
    Private Sub IncrementTotal()
        intTotalMessages = intTotalMessages + 1
    End Sub
    ''' <summary>
    ''' Aggiorna la barra di caricamento
    ''' </summary>
    Private Sub UpdateProgressBar()
        IncrementCount()
        SetProgressValue()
        RefreshProgressBar()
    End Sub
    ''' <summary>
    ''' Writes a message
    ''' </summary>
    ''' <param name="strMessage">The message to show.</param>
    Private Sub WriteMessage(ByVal strMessage As String)
        Dim sMsgWr As New Form1Messaging
        sMsgWr.AddMessage(strMessage)
    End Sub
    ''' <summary>
    ''' Aggiungi una coperta all'utilizzo della barra di caricamento
    ''' </summary>
    Private Sub IncrementCount()
        intCount = intCount + 1
    End Sub
    ''' <summary>
    ''' Aggiorna la coperta della barra di carico iniziando la coperta utilizzata attraverso il conto totale
    ''' </summary>
    Private Sub SetProgressValue()
        ' Visual Basic "/" divides as floating point before CInt rounds. For example, 1 of 6 gives
        ' 16.67, shown as 17, and 3 of 6 shows 50.
        mainForm.ProgressBar1.Value = CInt(intCount / intTotalMessages * 100)
    End Sub
    ''' <summary>
    ''' Aggiorna la barra di caricamento
    ''' </summary>
    Private Sub RefreshProgressBar()
        mainForm.ProgressBar1.Refresh()
    End Sub
    ''' <summary>
    ''' Controlla se la barra di carico è già iniziata
    ''' </summary>
    ''' <returns>True if the loading bar is already started.</returns>
    Private Function IsRunning() As Boolean
        ' Returns the default False until IsRun is set.
        If (IsRun) Then Return True
    End Function
    ''' <summary>
    ''' Controlla se l'utilizzo è maggiore o uguale all'importo totale
    ''' </summary>
    ''' <returns>True if the usage has reached or exceeded the total amount.</returns>
    Private Function IsCountOverTotal() As Boolean
        If intCount >= intTotalMessages Then Return True
    End Function
    Public Shared IsRun As Boolean
End Class
End Namespace
