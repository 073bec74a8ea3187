' Shared helpers for a security-rights dialog built on myDataGridView. Each row holds a read-only
' name cell at index 0 and two check box cells at indices 1 and 2, and SetRow puts Allow entries
' in 1 and every other type in 2. The row builders produce that layout and mark create/read rows
' as upper and delete/write rows as lower. The boolIsUpper overloads of the set and query helpers
' use those marks to act on one half of the grid. Checking a cell through the Set helpers also
' clears the opposite column of the same row, and those helpers never change gray cells. Every
' method catches its own exceptions and passes them to ErrControl, so callers get a default result
' (False, Nothing or None) instead of an exception.
Imports System.DirectoryServices
Imports System.Management
Imports System.xml
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Globalization
Imports Localization

Imports System.Windows.Forms

Namespace AducPlus
Public Class SecShared

#Region " basic functions for user right setting "
    ''' <summary>
    ''' Returns the stored check state of the first row whose right name matches strRightName,
    ''' comparing both names in lower case with the current culture. Exit Function yields False, the
    ''' Boolean default. So the result is False when the grid's Name isn't LabelText050, when
    ''' intColumn isn't 1 or 2, when no row matches, or when the first matching row is unchecked.
    ''' Later rows with the same name are never looked at.
    ''' </summary>
    Public Shared Function IsGenericChecked(ByVal dGrid As myDataGridView, _
                                           ByVal strRightName As String, _
                                           ByVal intColumn As Integer) _
                                           As Boolean
        Try
            If dGrid.Name <> LabelStrings.LabelText050 Then Exit Function
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            For Each dRow As myDataGridViewRow In dGrid.Rows
                Dim dCell As myDataGridViewCheckBoxCell
                ' CType throws if the cell at intColumn isn't a myDataGridViewCheckBoxCell; the
                ' exception goes to ErrControl and the function returns False.
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strRightName.ToLower(CultureInfo.CurrentCulture) Then
                    If CBool(dCell.Value) Then
                        Return True
                    End If
                    Exit Function
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as the overload above, but it lets a click handler supply a value the grid
    ''' hasn't stored yet. If the name asked for is the right just clicked, that right's row returns
    ''' boolCheck instead of its cell's value. For example, asking for "Read" right after clicking
    ''' "Read" with boolCheck True returns True while the cell still holds False. If the two names
    ''' differ, the first test can never match and the result is the cell's value, as in the other
    ''' overload.
    ''' </summary>
    Public Shared Function IsGenericChecked(ByVal dGrid As myDataGridView, _
                                          ByVal strRightName As String, _
                                          ByVal intColumn As Integer, _
                                          ByVal strRightClicked As String, _
                                          ByVal boolCheck As Boolean) _
                                          As Boolean
        Try
            If dGrid.Name <> LabelStrings.LabelText050 Then Exit Function
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            For Each dRow As myDataGridViewRow In dGrid.Rows
                Dim dCell As myDataGridViewCheckBoxCell
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                ' This test comes before the cell test so that, for the clicked row, the pending
                ' value wins over whatever the cell currently stores.
                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strRightClicked.ToLower(CultureInfo.CurrentCulture) _
                    AndAlso strRightName.ToLower(CultureInfo.CurrentCulture) = strRightClicked.ToLower(CultureInfo.CurrentCulture) Then
                    If boolCheck Then
                        Return True
                    Else
                        Exit Function
                    End If
                End If

                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strRightName.ToLower(CultureInfo.CurrentCulture) Then
                    If CBool(dCell.Value) Then
                        Return True
                    Else
                        Exit Function
                    End If
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Checks intColumn and clears the opposite column in the first row named strGenericName,
    ''' leaving gray cells as they are. Like IsGenericChecked, it only acts on the grid named
    ''' LabelText050 and on columns 1 or 2.
    ''' </summary>
    Public Shared Sub SetOneGenericChecked(ByVal dGrid As myDataGridView, _
                                           ByVal strGenericName As String, _
                                           ByVal intColumn As Integer)
        Try
            Dim dCell, oCell As myDataGridViewCheckBoxCell
            Dim dRow As myDataGridViewRow
            Dim intAnything As Integer
            If dGrid.Name <> LabelStrings.LabelText050 Then Exit Sub
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            ' The opposite column: 1 maps to 2 and 2 maps to 1, so this helper never leaves an
            ' editable row checked in both columns.
            intAnything = 2
            If intColumn = 2 Then intAnything = 1

            For Each dRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                oCell = CType(dRow.Cells(intAnything), myDataGridViewCheckBoxCell)

                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strGenericName.ToLower(CultureInfo.CurrentCulture) Then
                    If Not dCell.IsGray Then dCell.Value = True

                    If Not oCell.IsGray Then oCell.Value = False
                    ' Stops after the first match, so rows further down with the same name keep
                    ' their state.
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Clears only intColumn in the first matching row. The opposite column is left alone, unlike
    ''' SetOneGenericChecked.
    ''' </summary>
    Public Shared Sub SetOneGenericUnChecked(ByVal dGrid As myDataGridView, _
                                             ByVal strGenericName As String, _
                                             ByVal intColumn As Integer)
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            Dim dRow As myDataGridViewRow
            If dGrid.Name <> LabelStrings.LabelText050 Then Exit Sub
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            For Each dRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strGenericName.ToLower(CultureInfo.CurrentCulture) Then
                    If Not dCell.IsGray Then dCell.Value = False
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the generic helpers, this one has no grid-name check and doesn't stop at the first
    ''' match. Every row with the name has its non-gray cell in intColumn cleared.
    ''' </summary>
    Public Shared Sub SetOneRightUnChecked(ByVal dGrid As myDataGridView, _
                                          ByVal strRightName As String, _
                                          ByVal intColumn As Integer)
        Try
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            For Each dRow As myDataGridViewRow In dGrid.Rows
                If dRow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = strRightName.ToLower(CultureInfo.CurrentCulture) Then
                    Dim dCell As myDataGridViewCheckBoxCell
                    dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                    If Not dCell.IsGray Then dCell.Value = False
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Checks intColumn and clears the opposite column on every row of any grid. Each cell is
    ''' tested for gray on its own, so a gray cell keeps whatever value it had while the other cell
    ''' in its row changes.
    ''' </summary>
    Public Shared Sub SetAllChecked(ByVal dGrid As myDataGridView, _
                                    ByVal intColumn As Integer)
        Try
            Dim dCell, oCell As myDataGridViewCheckBoxCell
            Dim intAnything As Integer

            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            intAnything = 2
            If intColumn = 2 Then intAnything = 1

            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                oCell = CType(dRow.Cells(intAnything), myDataGridViewCheckBoxCell)

                If Not dCell.IsGray Then dCell.Value = True

                If Not oCell.IsGray Then oCell.Value = False
            Next

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Clears intColumn on every row except where that cell is gray; the opposite column is not
    ''' touched.
    ''' </summary>
    Public Shared Sub SetAllUnChecked(ByVal dGrid As myDataGridView, _
                                      ByVal intColumn As Integer)
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If Not dCell.IsGray Then dCell.Value = False
            Next

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same as the two-argument SetAllChecked, but limited to rows marked upper (boolIsUpper True)
    ''' or lower (boolIsUpper False), the marks that ClassRow and RightsRow set. A row with neither
    ''' flag is skipped in both modes.
    ''' </summary>
    Public Shared Sub SetAllChecked(ByVal dGrid As myDataGridView, _
                                    ByVal intColumn As Integer, _
                                    ByVal boolIsUpper As Boolean)
        Try
            Dim dCell, oCell As myDataGridViewCheckBoxCell
            Dim intAnything As Integer
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            'get the other column index so it can be unchecked (can't be both ways in a security)
            intAnything = 2
            If intColumn = 2 Then intAnything = 1

            For Each dRow As myDataGridViewRow In dGrid.Rows
                'check if this is an upper or lower set of 4 rows
                If ((dRow.IsUpperRow) AndAlso (boolIsUpper)) Or _
                    ((dRow.IsLowerRow) AndAlso (Not boolIsUpper)) Then

                    'check if just the create or view or everything can be checked
                    dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                    oCell = CType(dRow.Cells(intAnything), myDataGridViewCheckBoxCell)

                    If Not dCell.IsGray Then dCell.Value = True

                    If Not oCell.IsGray Then oCell.Value = False
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Clears intColumn only in the half chosen by boolIsUpper, leaving gray cells and the opposite
    ''' column unchanged.
    ''' </summary>
    Public Shared Sub SetAllUnChecked(ByVal dGrid As myDataGridView, _
                                      ByVal intColumn As Integer, _
                                      ByVal boolIsUpper As Boolean)
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Sub

            For Each dRow As myDataGridViewRow In dGrid.Rows
                If ((dRow.IsUpperRow) AndAlso (boolIsUpper)) Or _
                    ((dRow.IsLowerRow) AndAlso (Not boolIsUpper)) Then

                    dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                    If Not dCell.IsGray Then dCell.Value = False
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when no non-gray cell in intColumn is unchecked; gray cells don't count. An
    ''' empty grid, or one whose cells in that column are all gray, gives True, while a column other
    ''' than 1 or 2 gives False. Example: rows holding True, gray False and True give True. Change
    ''' the last one to False and the loop stops there, returning False.
    ''' </summary>
    Public Shared Function IsAllChecked(ByVal dGrid As myDataGridView, _
                                       ByVal intColumn As Integer) _
                                       As Boolean
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            Dim Unchecked As Boolean = False
            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If Not dCell.IsGray Then
                    If Not CBool(dCell.Value) Then Unchecked = True : Exit For
                End If
            Next

            Return Not Unchecked
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Mirror of IsAllChecked: it returns True when no non-gray cell in intColumn is checked,
    ''' stopping at the first one that is. An empty grid gives True; a bad column gives False.
    ''' </summary>
    Public Shared Function IsAllUnChecked(ByVal dGrid As myDataGridView, _
                                          ByVal intColumn As Integer) _
                                          As Boolean
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            Dim Checked As Boolean = False
            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If Not dCell.IsGray Then
                    If CBool(dCell.Value) Then Checked = True : Exit For
                End If
            Next

            Return Not Checked
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Half-grid version of IsAllChecked. An unchecked non-gray cell counts only when its row
    ''' belongs to the half chosen by boolIsUpper. Rows from the other half, or rows with neither
    ''' flag, can never make the result False.
    ''' </summary>
    Public Shared Function IsAllChecked(ByVal dGrid As myDataGridView, _
                                        ByVal intColumn As Integer, _
                                        ByVal boolIsUpper As Boolean) _
                                        As Boolean
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            Dim Unchecked As Boolean = False
            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If Not dCell.IsGray Then
                    If Not CBool(dCell.Value) Then
                        If (dRow.IsUpperRow AndAlso boolIsUpper) Or (dRow.IsLowerRow AndAlso Not boolIsUpper) Then
                            Unchecked = True
                            Exit For
                        End If
                    End If
                End If
            Next

            Return Not Unchecked
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Half-grid version of IsAllUnChecked. Only a checked non-gray cell in a row of the chosen
    ''' half makes the result False.
    ''' </summary>
    Public Shared Function IsAllUnChecked(ByVal dGrid As myDataGridView, _
                                          ByVal intColumn As Integer, _
                                          ByVal boolIsUpper As Boolean) _
                                          As Boolean
        Try
            Dim dCell As myDataGridViewCheckBoxCell
            If intColumn <> 1 AndAlso intColumn <> 2 Then Exit Function

            Dim Checked As Boolean = False
            For Each dRow As myDataGridViewRow In dGrid.Rows
                dCell = CType(dRow.Cells(intColumn), myDataGridViewCheckBoxCell)
                If Not dCell.IsGray Then
                    If CBool(dCell.Value) Then
                        If (dRow.IsUpperRow AndAlso boolIsUpper) Or (dRow.IsLowerRow AndAlso Not boolIsUpper) Then
                            Checked = True
                            Exit For
                        End If
                    End If
                End If
            Next

            Return Not Checked
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Function

  
#End Region

#Region " misc util functions "
    ''' <summary>
    ''' Builds a SecurityIdentifier from the list item's SID. If construction throws, the error is
    ''' reported and Nothing is returned.
    ''' </summary>
    Public Shared Function GetIdentifier(ByVal lItem As myListViewItem) As IdentityReference
        Dim sID As IdentityReference = Nothing
        Try
            sID = New SecurityIdentifier(lItem.SID)
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        Return sID
    End Function

    ''' <summary>
    ''' Maps the apply-to choice in the form's combo box to inheritance flags. ThisObjectOnly gives
    ''' None, and any other choice gives ContainerInherit.
    ''' </summary>
    Public Shared Function GetInheritanceFlags(ByVal sForm As FormSecond) _
        As System.Security.AccessControl.InheritanceFlags
        Dim iFlags As System.Security.AccessControl.InheritanceFlags = InheritanceFlags.None
        Try
            Dim arr As AddRight = CType(sForm.myComboBox1.SelectedItem, AddRight)

            If arr.StringApplyTo = ApplyToNames.ThisObjectOnly Then
                iFlags = InheritanceFlags.None
                ' Exit Function returns the function's own unassigned default, which is
                ' InheritanceFlags.None, so the caller gets the same value iFlags holds.
                Exit Function
            End If

            iFlags = InheritanceFlags.ContainerInherit
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        Return iFlags
    End Function
    ''' <summary>
    ''' Maps the apply-to choice and the form's check box to an ActiveDirectorySecurityInheritance
    ''' value. ThisObjectOnly ignores the box and gives None. With the box checked, inheritance
    ''' reaches one level only: ThisObjectAndDescendants becomes SelfAndChildren instead of All, and
    ''' DescendantObjects becomes Children instead of Descendents.
    ''' </summary>
    Public Shared Function GetInheritanceType(ByVal sForm As FormSecond) _
        As ActiveDirectorySecurityInheritance
        Dim iFlags As ActiveDirectorySecurityInheritance = ActiveDirectorySecurityInheritance.None
        Try
            Dim arr As AddRight = CType(sForm.myComboBox1.SelectedItem, AddRight)
            Dim boolIsApply As Boolean = sForm.myCheckBox1.Checked

            If arr.StringApplyTo = ApplyToNames.ThisObjectOnly Then
                iFlags = ActiveDirectorySecurityInheritance.None
                Return iFlags
            End If

            If arr.StringApplyTo = ApplyToNames.ThisObjectAndDescendants Then
                If boolIsApply Then
                    iFlags = ActiveDirectorySecurityInheritance.SelfAndChildren
                Else
                    iFlags = ActiveDirectorySecurityInheritance.All
                End If

                Return iFlags
            End If

            If arr.StringApplyTo = ApplyToNames.DescendantObjects Then
                If boolIsApply Then
                    iFlags = ActiveDirectorySecurityInheritance.Children
                Else
                    iFlags = ActiveDirectorySecurityInheritance.Descendents
                End If

                Return iFlags
            End If


            'the only thing left is the single only
            If boolIsApply Then
                ' Any other apply-to value gets the same Children or Descendents result as
                ' DescendantObjects, driven by the same check box.
                iFlags = ActiveDirectorySecurityInheritance.Children
            Else
                iFlags = ActiveDirectorySecurityInheritance.Descendents
            End If

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        ' If reading the selection threw, iFlags still holds its starting None.
        Return iFlags
    End Function
    Public Shared Function GetPropagationFlags(ByVal sForm As FormSecond) _
        As System.Security.AccessControl.PropagationFlags
        Dim iFlags As System.Security.AccessControl.PropagationFlags = PropagationFlags.None
        Try
            Dim arr As AddRight = CType(sForm.myComboBox1.SelectedItem, AddRight)
            Dim boolIsApply As Boolean = sForm.myCheckBox1.Checked

            If arr.StringApplyTo = ApplyToNames.ThisObjectOnly Then
                iFlags = PropagationFlags.None
                Exit Function
            End If

            If arr.StringApplyTo = ApplyToNames.ThisObjectAndDescendants Then
                If boolIsApply Then
                Else
                End If

                Exit Function
            End If

            If arr.StringApplyTo = ApplyToNames.DescendantObjects Then
                If boolIsApply Then
                Else
                End If

                Exit Function
            End If

            'the only thing left is the single only
            If boolIsApply Then
            Else
            End If


        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        Return iFlags
    End Function
#End Region

#Region " generic rows functions for dialog boxes "
    ''' <summary>
    ''' Builds a row in the layout every other helper relies on. Cell 0 is a read-only text cell
    ''' with the right's display name, cells 1 and 2 are check box cells, and the row is 18 high. If
    ''' construction throws, the error is reported and the caller gets Nothing or a partly filled
    ''' row, because dRow is assigned before its cells are added.
    ''' </summary>
    Public Shared Function GenericRow(ByVal arr As AddRight) As myDataGridViewRow
        Dim strRightName As String
        Dim dRow As myDataGridViewRow = Nothing
        Try
            strRightName = arr.DisplayName

            dRow = New myDataGridViewRow(arr)
            dRow.Height = 18

            'fill the cells
            Dim dTextCell As New myDataGridViewTextBoxCell(strRightName)
            dRow.Cells.Add(dTextCell)
            dTextCell.ReadOnly = True
            Dim dCheckCell1 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell1)
            Dim dCheckCell2 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell2)

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        Return dRow
    End Function
    ''' <summary>
    ''' Same row layout as the AddRight overload, taking its text from a share right's DisplayName.
    ''' </summary>
    Public Shared Function GenericRow(ByVal arr As AddShareRight) As myDataGridViewRow
        Dim strRightName As String
        Dim dRow As myDataGridViewRow = Nothing
        Try
            strRightName = arr.DisplayName

            dRow = New myDataGridViewRow(arr)
            dRow.Height = 18

            'fill the cells
            Dim dTextCell As New myDataGridViewTextBoxCell(strRightName)
            dRow.Cells.Add(dTextCell)
            dTextCell.ReadOnly = True
            Dim dCheckCell1 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell1)
            Dim dCheckCell2 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell2)

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
        Return dRow
    End Function

    ''' <summary>
    ''' Builds one row of a create/delete pair. With boolIsCreate True, the text is the create
    ''' string for arr.StringApplyTo and the row is marked upper; otherwise it gets the delete
    ''' string and is marked lower. The boolIsUpper overloads use these marks to check or test the
    ''' create rows or the delete rows as a group.
    ''' </summary>
    Public Shared Function ClassRow(ByVal arr As AddRight, _
                                    ByVal boolIsCreate As Boolean) As myDataGridViewRow
        Dim dRow As myDataGridViewRow = Nothing
        Try
            dRow = New myDataGridViewRow(arr)
            dRow.Height = 18

            'we now know that for this there will be create and delete rights
            Dim strRightName As String = String.Empty
            If boolIsCreate = True Then
                strRightName = SecurityPopularStrings.strFrSecurityPopularCreate(arr.StringApplyTo)
                dRow.IsUpperRow = True
            Else
                strRightName = SecurityPopularStrings.strFrSecurityPopularDelete(arr.StringApplyTo)
                dRow.IsLowerRow = True
            End If

            'fill the cells
            Dim dTextCell As New myDataGridViewTextBoxCell(strRightName)
            dRow.Cells.Add(dTextCell)
            dTextCell.ReadOnly = True
            Dim dCheckCell1 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell1)
            Dim dCheckCell2 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell2)

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try

        Return dRow
    End Function

    ''' <summary>
    ''' Read/write counterpart of ClassRow: the read row is upper and the write row lower. Its text
    ''' is built from arr.DisplayName rather than StringApplyTo.
    ''' </summary>
    Public Shared Function RightsRow(ByVal arr As AddRight, _
                                     ByVal boolIsRead As Boolean) As myDataGridViewRow
        Dim dRow As myDataGridViewRow = Nothing
        Try
            dRow = New myDataGridViewRow(arr)
            dRow.Height = 18

            'we now know that for this there will be read and write rights
            Dim strRightName As String = String.Empty
            If boolIsRead = True Then
                strRightName = SecurityPopularStrings.strFrSecurityPopularRead(arr.DisplayName)
                dRow.IsUpperRow = True
            Else
                strRightName = SecurityPopularStrings.strFrSecurityPopularWrite(arr.DisplayName)
                dRow.IsLowerRow = True
            End If

            'fill the cells
            Dim dTextCell As New myDataGridViewTextBoxCell(strRightName)
            dRow.Cells.Add(dTextCell)
            dTextCell.ReadOnly = True
            Dim dCheckCell1 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell1)
            Dim dCheckCell2 As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSeven)
            dRow.Cells.Add(dCheckCell2)

        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try

        Return dRow
    End Function
#End Region

#Region " generic row set functions for listview revert to defaults "

    ''' <summary>
    ''' Marks one access entry on a row: Allow goes to cell 1, and any other type goes to cell 2. A
    ''' direct entry just checks the existing cell. An inherited one replaces the cell with a new
    ''' check box cell created from ConfigTextSix and True, then locks it read-only.
    ''' </summary>
    Public Shared Sub SetRow(ByVal sRow As myDataGridViewRow, _
                             ByVal AccessControlType As AccessControlType, _
                             ByVal IsInherited As Boolean)
        Try

            If AccessControlType = System.Security.AccessControl.AccessControlType.Allow Then
                If Not IsInherited Then
                    sRow.Cells(1).Value = True
                Else
                    Dim dCheckCell As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSix, True)
                    sRow.Cells(1) = dCheckCell
                    ' Marking the new cell read-only is what lets ClearAll leave inherited entries
                    ' checked.
                    sRow.Cells(1).ReadOnly = True
                End If
            Else
                If Not IsInherited Then
                    sRow.Cells(2).Value = True
                Else
                    Dim dCheckCell As New myDataGridViewCheckBoxCell(ConfigTexts.ConfigTextSix, True)
                    sRow.Cells(2) = dCheckCell
                    sRow.Cells(2).ReadOnly = True
                End If
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub

#End Region

#Region " text comparision "

    ''' <summary>
    ''' Unchecks both columns on every row but skips read-only cells, so entries that SetRow locked
    ''' as inherited keep their check. It tests ReadOnly, not IsGray as the Set helpers do, and it
    ''' has no grid-name check.
    ''' </summary>
    Public Shared Sub ClearAll(ByVal dGrid As myDataGridView)
        Try
            For Each dRow As myDataGridViewRow In dGrid.Rows
                If dRow.Cells(1).ReadOnly <> True Then
                    dRow.Cells(1).Value = False
                End If

                If dRow.Cells(2).ReadOnly <> True Then
                    dRow.Cells(2).Value = False
                End If
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex)
            e.FormErCon()
        End Try
    End Sub

#End Region

End Class
End Namespace
