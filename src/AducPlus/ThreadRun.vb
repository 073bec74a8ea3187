Imports AducPlus

Namespace AducPlus
Partial Public Class ThreadRun
    Private FForm As FormSecond
    Private FormType As BuildType
    Private nAllTheads As AllThreads
    Public Sub New(ByVal sForm As FormSecond)
        Me.FForm = sForm
        Me.FormType = Me.FForm.FormType
    End Sub

    ''' <summary>
    ''' The steps run in this order. An exception skips the remaining steps and is reported through
    ''' ErrControl.
    ''' </summary>
    Public Sub DoThreads()
        Try
            buildRunThread()
            buildSearchFillTree()
            buildSearchFillListView()
            buildSearchFillItems()
            buildStart()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    Public Sub DoThreads(ByVal sIntDiep As Integer)
        Try
            ' IntDiep is set before both tree builds run.
            Me.FForm.IntDiep = sIntDiep

            buildFillBaseTree()
            buildFillTreeCont()

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' This touches controls, so it must run on the UI thread. Refresh paints now instead of
    ''' waiting for the message loop.
    ''' </summary>
    Private Sub buildRunnable()
        Me.FForm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        Me.FForm.myToolStripStatusLabel1.Text = String.Empty
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = True
        Me.FForm.myProgressBar1.Refresh()
        Me.FForm.Refresh()
    End Sub

    Private Sub fillListView()
        Me.FForm.myListView1.Items.Clear()
        Me.FForm.ArrItems.Clear()
    End Sub

    ''' <summary>
    ''' sFinishDialog becomes the abort flag. False only cuts each task off from the UI; True also
    ''' aborts live threads.
    ''' </summary>
    Private Sub doFinish(ByVal sFinishDialog As Boolean)
        Try

            Dim a As Integer

            For a = 0 To FForm.ArrFSAllThreads.Count - 1

                Me.nAllTheads = CType(FForm.ArrFSAllThreads(a), AllThreads)


                If Not Me.nAllTheads Is Nothing Then
                    Me.nAllTheads.KillThread(sFinishDialog)
                End If


            Next
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            ' Finish runs even when a kill throws or the list is empty.
            Dim myf As New Finish
            myf.DoFinish()
        End Try
    End Sub

    Private Sub doHideProgressBar()
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = False
        Me.FForm.Refresh()
    End Sub

    Private Sub doShowProgressBar()
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = True
        Me.FForm.myProgressBar1.Refresh()
        Me.FForm.Refresh()
    End Sub
End Class
End Namespace
