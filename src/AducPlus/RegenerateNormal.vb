' Refreshes every item of a list view in place on the calling thread. Creating an instance stamps
' the list with a new random ThreadNumber. Any RegenerateThread still running on that list then
' stops at its next CanContinue check. DoAll suspends drawing, trims each item back to the default
' columns and sends it to the first matching refresher. Services and processes go to WMI, local
' items to FormRemoteSam and directory items to ADListView.
Namespace AducPlus

    Public Class RegenerateNormal
        Sub New(ByVal sListView As myListView)
            targetListView = sListView
            targetListView.ThreadNumber = ThreadNumber
        End Sub

        Private targetListView As myListView
        ''' <summary>
        ''' The value -100 marks a number not yet chosen. Random.Next(1, ValueUpperD) returns 1 to
        ''' ValueUpperD - 1, so the result never equals the marker and stays fixed for the instance.
        ''' </summary>
        Private threadNumberValue As Integer = -100

        Private ReadOnly Property ThreadNumber() As Integer
            Get
                If threadNumberValue = -100 Then
                    Dim qRandom As New Random
                    threadNumberValue = qRandom.Next(1, Localization.NumericLimits.ValueUpperD)
                End If
                Return threadNumberValue
            End Get
        End Property

#Region " Main Run "

        Public Sub DoAll()
            Try
                BeginListUpdate()
                RegenerateItems()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                ' Finally restores drawing and clears the wait cursor even when the item loop
                ' throws.
                EndListUpdate()
                SetWaitCursor(False)
            End Try
        End Sub

        Private Sub RegenerateItems()
            For Each item As myListViewItem In targetListView.Items()
                RegenerateItem(item)
            Next
        End Sub

        Private Sub RegenerateItem(ByVal item As myListViewItem)
            ' Errors are caught per item, so one failing item does not stop the rest.
            Try
                RemoveExtraSubItems(item)
                If TryUpdateService(item) Then
                    Exit Sub
                End If
                If TryUpdateProcess(item) Then
                    Exit Sub
                End If
                ' The last two checks split on IsLocal, so every item that is not a service or
                ' process is handled by one of them.
                If TryRegenerateLocal(item) Then
                    Exit Sub
                End If
                If TryRegenerateDirectory(item) Then
                    Exit Sub
                End If
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub RemoveExtraSubItems(ByVal item As myListViewItem)
            ' Removes from the end down to DefaultColumnCount so the indices stay valid. For
            ' example, 7 subitems with 4 default columns removes indices 6, 5 and 4. With Count at
            ' or below the default the loop does not run.
            For i As Integer = item.SubItems.Count() - 1 To targetListView.DefaultColumnCount Step -1
                item.SubItems.RemoveAt(i)
            Next
        End Sub

        ''' <summary>
        ''' Returns the Boolean default, False, when the item is not a service, letting
        ''' RegenerateItem try the next refresher.
        ''' </summary>
        Private Function TryUpdateService(ByVal sItem As myListViewItem) As Boolean
            If sItem.IsWin32_Service Then
                Dim qWMISHow As New WMIshow(sItem)
                qWMISHow.UpdateItem(targetListView)
                Return True
            End If
        End Function

        Private Function TryUpdateProcess(ByVal sItem As myListViewItem) As Boolean
            If sItem.IsWin32_Process Then
                Dim qWMISHow As New WMIshow(sItem)
                qWMISHow.UpdateItem(targetListView)
                Return True
            End If
        End Function

        Private Function TryRegenerateLocal(ByVal sItem As myListViewItem) As Boolean
            If sItem.IsLocal Then
                targetListView.Form.FormRemoteSam.RegenerateLocalItem(sItem, targetListView)
                Return True
            End If
        End Function

        Private Function TryRegenerateDirectory(ByVal sItem As myListViewItem) As Boolean
            If Not sItem.IsLocal Then
                Dim qAdList As New ADListView(sItem, targetListView)
                qAdList.AddAttrs()
                Return True
            End If
        End Function

#End Region 'Fertig

#Region " Helper "

        ''' <summary>
        ''' It is very imortant for performance to have lstListView.BeginUpdate and lstListView.EndUpdate.
        ''' </summary>
        Private Sub BeginListUpdate()
            targetListView.BeginUpdate()
        End Sub

        ''' <summary>
        ''' It is very important for performance to use BeginUpdate() and EndUpdate().
        ''' </summary>
        Private Sub EndListUpdate()
            targetListView.EndUpdate()
        End Sub

        Private Sub SetWaitCursor(ByVal bFlag As Boolean)
            targetListView.UseWaitCursor = bFlag
            ' The one-pixel move makes Windows redraw the cursor so the change shows at once.
            Cursor.Position = New Point(Cursor.Position.X + 1, Cursor.Position.Y + 1)
        End Sub

#End Region 'Fertig

    End Class

End Namespace
