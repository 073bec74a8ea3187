' Routes messages to the output list boxes or buffers them, depending on the calling thread.
' WriteToOutputBox writes to the boxes only on the thread named Labels.StrBackgroundThread, and
' appends to Cache9 only on other threads. A message is therefore either shown or buffered, never
' both. WriteArrayToBox later replays Cache9 and empties it. The first write on the background
' thread raises StartApp, which prints a one-time start banner.
Imports Localization

Namespace AducPlus
Public Class WriteOutput

#Region "Events"
    Private Event StartApp As StartHandler
    Private Sub StartApplication() Handles Me.StartApp
        Try
            ' The flag is set before writing, so the banner's own writes, which raise StartApp
            ' again, exit here instead of recursing.
            If RollbackFlags.BoolIsStarted = True Then
                Exit Sub
            End If
            RollbackFlags.BoolIsStarted = True
            WriteToOutputBox(InterfaceStrings.strFrInterfaceSTARTINGAPPLICATION)
            WriteToOutputBox(StringResources2.SingleSpace)
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub
#End Region

#Region "WriteArrayToBox"
    Public Sub WriteArrayToBox(ByVal sIsTestRun As Boolean, ByVal sOutPutBox As myOutPutBox)
        ' A test run replays into the given box only; otherwise every box in Cache8 receives the
        ' buffered lines.
        If sIsTestRun Then
            WriteArrayToBox(sOutPutBox)
        Else : WriteArrayToBox()
        End If
    End Sub

    Public Sub WriteArrayToBox()
        Try
            If ListCaches.Cache9.Count = 0 Then
                Exit Sub
            End If
            ' Meant for the background thread: there WriteBuffer skips re-adding, so Cache9 is not
            ' changed while it is being enumerated.
            For Each TmpItem As String In ListCaches.Cache9
                WriteToOutputBox(TmpItem)
            Next TmpItem
            ListCaches.Cache9.Clear()
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub
#End Region

#Region "WriteToOutputBox"
    Public Sub WriteToOutputBox(ByVal strMessage As String, ByVal OutPutBox As myOutPutBox)
        WriteOutPutBox(strMessage, OutPutBox)
        WriteBuffer(strMessage)
    End Sub

    Public Sub WriteToOutputBox(ByVal strMessage As String)

        If strMessage Is Nothing Then
            Exit Sub
        End If
        WriteAllOutPutBoxes(strMessage)
        WriteBuffer(strMessage)
    End Sub

#Region "Shared Subs"
    Private Sub WriteArrayToBox(ByVal a As myOutPutBox)
        Try
            If ListCaches.Cache9.Count = 0 Then
                Exit Sub
            End If
            For Each TmpItem As String In ListCaches.Cache9
                WriteToOutputBox(TmpItem, a)
            Next TmpItem
            ListCaches.Cache9.Clear()
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub

    Private Sub WriteAllOutPutBoxes(ByVal a As String)
        For Each TmpBox As myOutPutBox In ListCaches.Cache8
            WriteOutPutBox(a, TmpBox)
        Next TmpBox
    End Sub

    Private Sub WriteOutPutBox(ByVal a As String, ByVal c As myOutPutBox)
        Try
            ' Off the background thread nothing is drawn; WriteBuffer keeps the message instead.
            If System.Threading.Thread.CurrentThread.Name <> Labels.StrBackgroundThread Then
                Exit Sub
            Else : RaiseEvent StartApp()
            End If
            AddToOutputBoxInvoke(BrushFormedString(a), c)
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the OutputPrefix unless the text already starts with OutputDoublePrefix or OutputPrefix, or is the
    ''' SingleSpace banner, so the prefix is never doubled.
    ''' </summary>
    Private Function BrushFormedString(ByVal strMessage As String) As String
        If strMessage.StartsWith(StringResources2.OutputDoublePrefix) = False Then
            ' Reads as (strMessage = SingleSpace) = False.
            If strMessage = StringResources2.SingleSpace = False Then
                If strMessage.StartsWith(StringResources2.OutputPrefix) = False Then
                    strMessage = StringResources2.OutputPrefix & strMessage
                End If
            End If
        End If
        Return strMessage
    End Function

    Private Sub AddToOutputBoxInvoke(ByVal sString As String, ByVal objOBox As myOutPutBox)
        Try
            objOBox.Items.Add(New myOutputBoxItem(sString))
            ' Selecting the newest item keeps the list scrolled to it.
            objOBox.SetSelected(objOBox.Items.Count - 1, True)
            ' Width is in pixels and / gives a Double, so a 400-pixel box turns the scrollbar on
            ' for strings longer than 100 characters. Nothing here turns it off again.
            If sString.Length > objOBox.Width / 4 Then
                objOBox.HorizontalScrollbar = True
            End If
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub

    Private Sub WriteBuffer(ByVal strMessage As String)
        Try
            If System.Threading.Thread.CurrentThread.Name = Labels.StrBackgroundThread Then
                Exit Sub
            End If
            ListCaches.Cache9.Add(strMessage)
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub
#End Region
#End Region

    Private Delegate Sub StartHandler()
End Class
End Namespace
