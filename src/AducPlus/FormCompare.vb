' Compares the effective memberships of two groups named in the two text boxes of a FormSecond and
' lists the members they share. Compare validates the input first. Each name is resolved into
' firstGroup and secondGroup, and the later checks and LoadMembers read those fields, so the
' checks must run in their fixed order. The effective members of both groups are loaded into two
' lists and matched by case-insensitive AdsPath. The matches taken from the first list are added
' to the form's list view, and the result label is shown only after a completed comparison.
Namespace AducPlus

    Public Class FormCompare

        ''' <summary>
        ''' All state lives in the passed form, and nothing is resolved or loaded until Compare
        ''' runs.
        ''' </summary>
        Sub New(ByVal sForm As FormSecond)
            compareForm = sForm
        End Sub

        Private compareForm As FormSecond
        Private firstGroup As myListViewItem
        Private secondGroup As myListViewItem
        ''' <summary>
        ''' Filled by LoadMembers. commonMembers holds items taken from firstMembers whose path also
        ''' appears in secondMembers.
        ''' </summary>
        Private firstMembers As ArrayList
        Private secondMembers As ArrayList
        Private commonMembers As ArrayList

#Region " Main Run "

        ''' <summary>
        ''' Hides any label left from an earlier result before the form is shown.
        ''' </summary>
        Public Sub LoadToForm()
            ShowResultLabel(False)
            compareForm.Show()
        End Sub

        Public Sub Compare()
            Try
                ShowResultLabel(False)
                ' The list is cleared first, so a failed validation leaves an empty list and the
                ' status shows a count of 0.
                compareForm.myListView1.Items.Clear()
                ' Invalid input only refreshes the status and keeps the label hidden. The
                ' not-a-group checks show a message box, and the other checks fail without one.
                If HasInvalidInput() Then
                    UpdateStatus()
                    Exit Sub
                End If
                LoadMembers()
                FindCommonMembers()
                ShowCommonMembers()
                ShowResultLabel(True)
                UpdateStatus()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' This is a nested loop over both lists, so the cost is the first count times the second
        ''' count. A first-list item is added once for every second-list item with the same path, so
        ''' duplicate paths in secondMembers give duplicates here.
        ''' </summary>
        Private Sub FindCommonMembers()
            commonMembers = New ArrayList
            For Each firstItem As myListViewItem In firstMembers
                CompareWithSecondMembers(firstItem)
            Next
        End Sub

        Private Sub CompareWithSecondMembers(ByVal sFirstItem As myListViewItem)
            For Each sSecondItem As myListViewItem In secondMembers
                AddIfSamePath(sFirstItem, sSecondItem)
            Next
        End Sub

        Private Sub AddIfSamePath(ByVal sFirstItem As myListViewItem, ByVal sSecondItem As myListViewItem)
            If sFirstItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) <> sSecondItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Exit Sub
            End If
            commonMembers.Add(sFirstItem)
        End Sub

        Private Sub LoadMembers()
            ' Relies on firstGroup and secondGroup, which were assigned during HasInvalidInput.
            firstMembers = New ADEffMember(firstGroup.AdsPath).EffectiveMembersAsItems(True)
            secondMembers = New ADEffMember(secondGroup.AdsPath).EffectiveMembersAsItems(True)
        End Sub

        Private Sub ShowCommonMembers()
            For Each item As myListViewItem In commonMembers
                ' Each common item is added through ADListView, which is given the target list
                ' view.
                Dim qList As New ADListView(item, compareForm.myListView1)
                qList.AddItem()
            Next
        End Sub

        Private Sub ShowResultLabel(ByVal bFlag As Boolean)
            With compareForm
                .myLabel1.Visible = bFlag
            End With
        End Sub

        Private Sub UpdateStatus()
            Localization.Helpers.ToPageHelper.ToolStrip(compareForm.myListView1.Items().Count, compareForm.myToolStripStatusLabel1)
        End Sub

#End Region 'Fertig

#Region " Helper "

        ''' <summary>
        ''' Returns True on the first failing check. Reaching the end returns the Boolean default,
        ''' False. Order matters: the NotFound checks assign firstGroup and secondGroup, and the
        ''' NoGroup and SameGroup checks then dereference them.
        ''' </summary>
        Private Function HasInvalidInput() As Boolean
            If IsFirstEmpty() Then
                Return True
            End If
            If IsSecondEmpty() Then
                Return True
            End If
            If IsFirstNotFound() Then
                Return True
            End If
            If IsSecondNotFound() Then
                Return True
            End If
            If IsFirstNoGroup() Then
                Return True
            End If
            If IsSecondNoGroup() Then
                Return True
            End If
            ' Comparing a group with itself is rejected without a message.
            If IsSameGroup() Then
                Return True
            End If
        End Function

        Private Function IsFirstEmpty() As Boolean
            ' Exit Function here returns False, so only an exactly empty string counts as empty.
            ' Whitespace passes this check.
            If compareForm.myTextbox1.Text <> String.Empty Then
                Exit Function
            End If
            Return True
        End Function

        Private Function IsSecondEmpty() As Boolean
            If compareForm.myTextbox2.Text <> String.Empty Then
                Exit Function
            End If
            Return True
        End Function

        Private Function IsFirstNotFound() As Boolean
            ' Side effect: the resolved item is stored for the later checks and for LoadMembers.
            firstGroup = New Naming(compareForm.myTextbox1.Text, True, False).ReturnItem()
            If firstGroup Is Nothing Then
                Return True
            End If
        End Function

        Private Function IsSecondNotFound() As Boolean
            secondGroup = New Naming(compareForm.myTextbox2.Text, True, False).ReturnItem()
            If secondGroup Is Nothing Then
                Return True
            End If
        End Function

        Private Function IsFirstNoGroup() As Boolean
            If firstGroup.IsGroup Then
                Exit Function
            End If
            Dim qMsg As New MessageAsker(compareForm)
            qMsg.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceIsNoGroup(firstGroup.Text), Localization.InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End Function

        Private Function IsSecondNoGroup() As Boolean
            If secondGroup.IsGroup Then
                Exit Function
            End If
            Dim qMsg As New MessageAsker(compareForm)
            qMsg.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceIsNoGroup(secondGroup.Text), Localization.InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End Function

        Private Function IsSameGroup() As Boolean
            If firstGroup.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) <> secondGroup.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Exit Function
            End If
            Return True
        End Function

#End Region 'Fertig


    End Class

End Namespace
