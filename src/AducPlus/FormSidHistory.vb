Imports Localization

Namespace AducPlus
''' <summary>
''' The window that imports the SID of an object from a trusted domain into the SID history of
''' the inherited item. Find picks the source object into myTextbox1 (domain\name); Apply and OK
''' add its SID, OK also closes the window.
''' </summary>
Public Class FormSidHistory
    Private SecondF As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        SecondF = sForm
    End Sub

    Public Sub LoadToForm()
        CheckRestricted()
        SecondF.Show()
    End Sub

    ''' <summary>
    ''' Objects under an access restriction of the profile cannot be changed: Find, OK and Apply
    ''' stay disabled.
    ''' </summary>
    Private Sub CheckRestricted()
        Dim isr As New AppIsRestricted(SecondF.InheritedItem.AdsPath)
        If Not isr.GetIsRestricted Then Exit Sub
        SecondF.myButton1.Enabled = False
        SecondF.myButton2.Enabled = False
        SecondF.myButton4.Enabled = False
    End Sub

    Public Sub ApplyRoot()
        DoApply()
    End Sub

    Public Sub OkRoot()
        DoApply()
        SecondF.Close()
    End Sub

    ''' <summary>
    ''' The source is added to the SID history already stored, not put in its place. The change is
    ''' written, logged and shown by Finish; the text box is emptied once it is done.
    ''' </summary>
    Private Sub DoApply()
        Try
            If SecondF.myTextbox1.Text = String.Empty Then Exit Sub
            SecondF.CurSet(True)
            Dim strOld As String = New ADEntry(SecondF.InheritedItem.AdsPath).RetAttrToString(LocalizedStrings.strFrSIDHistory)
            Dim mySidHistory As New ADSidHistory(SecondF.InheritedItem, False)
            If mySidHistory.CompareAndChange(strOld, SecondF.myTextbox1.Text, True) Then SecondF.myTextbox1.Text = String.Empty
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            Dim myFinish As New Finish
            myFinish.DoFinish()
            SecondF.CurSet(False)
        End Try
    End Sub
End Class
End Namespace
