' Flushes cached messages at the end of an operation. DoFinish runs Adjust over Cache2 and logs
' Cache10, DoImmediateAdjust runs only Adjust, and EmulateHandling moves DefaultCache messages
' into Cache10 while echoing them to the output pane. Each method empties the caches it used in
' Finally, so the next batch starts clean even after a failure.
Imports Localization

Namespace AducPlus
Public Class Finish

    Public Sub DoFinish()
        Try
            Dim a As New Adjust(ListCaches.Cache2)
            a.CheckOnThread(System.Threading.Thread.CurrentThread.Name)
            Dim b As New LogHandler
            b.LogHandling()
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        Finally
            ListCaches.Cache2.Clear()
            ListCaches.Cache10.Clear()
        End Try
    End Sub

    Public Sub DoImmediateAdjust()
        Try
            If ListCaches.Cache2.Count = 0 Then
                Exit Sub
            End If
            Dim a As New Adjust(ListCaches.Cache2)
            a.CheckOnThread(System.Threading.Thread.CurrentThread.Name)
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        Finally
            ' Cache10 is left alone, so a later DoFinish can still log it.
            ListCaches.Cache2.Clear()
        End Try
    End Sub

    Public Sub EmulateHandling()
        Try
            If ListCaches.DefaultCache.Count = 0 Then
                Exit Sub
            End If
            For IntXX As Integer = 0 To ListCaches.DefaultCache.Count - 1
                ListCaches.Cache10.Add(ListCaches.DefaultCache.Item(IntXX))
                Dim objtmp As New WriteOutput
                ' Items must be AddMessage; another type ends the loop through the catch, and
                ' Finally still empties DefaultCache.
                objtmp.WriteToOutputBox(DirectCast(ListCaches.DefaultCache.Item(IntXX), AddMessage).Message)
            Next IntXX
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        Finally
            ListCaches.DefaultCache.Clear()
        End Try
    End Sub
End Class
End Namespace
