' Writes one chosen value into one column of the asking form's data grid, either into every row or
' only into empty cells. LoadToForm reads the property name from the root row's combo cell in that
' column. It then tries its checks in a fixed order and shows the date picker, a combo box loaded
' with a matching list, or the text box. FillEntireColumn and AddValueToEmptyCells read the value
' back through SetValue, whose checks mirror LoadToForm's, so LoadToForm must run first to set
' objADProp. The root row is never written, FormBulk.PrepareColumn rebuilds the column afterwards,
' and the form closes even on error.
Namespace AducPlus
    Public Class FormBulkFillColumn

        Private FormSecond As FormSecond

        ''' <summary>
        ''' Row whose cell in the column names the property. The write loops compare rows against it
        ''' by reference and skip it.
        ''' </summary>
        Private RootRow As myDataGridViewRow

        ''' <summary>
        ''' Column index taken from the asking grid. It is used both to read the property name and
        ''' to write values.
        ''' </summary>
        Private IntColumnNumber As Integer

        Private objAddDomain As AddDomain
        Private ComBox As myComboBox
        Private Txtbox As myTextbox
        Private DateTimePicker As myDateTimePicker
        Private objADProp As AddProp
        Private DGV As myDataGridView

        ''' <summary>
        ''' String written into cells. It is set by SetValue and replaced on each fill.
        ''' </summary>
        Private Value As String

        Sub New(ByVal sForm As FormSecond)
            'Calls Class construction
            FormSecond = sForm

            'Set Variables from Defined Form
            RootRow = FormSecond.FormBulk.RootRow

            objAddDomain = FormSecond.FormBulk.myInfo.AddDomain

            'Set Variables from Calling Form
            DGV = FormSecond.AskingForm.myDataGridView1
            IntColumnNumber = sForm.AskingForm.myDataGridView1.IntColumnNumber

            'Set Variables from Defined Form
            ComBox = FormSecond.myComboBox1
            Txtbox = FormSecond.myTextbox1
            DateTimePicker = FormSecond.myDateTimePicker1
        End Sub

        ''' <summary>
        ''' Type checks come before identifier checks, so an Int64 or DateTime property always gets
        ''' the date picker, whatever its identifier. When no check matches, the text box is shown.
        ''' </summary>
        Public Sub LoadToForm()
            'Set Property Object
            objADProp = New AddProp(CType(RootRow.Cells(IntColumnNumber), myDataGridViewComboBoxCell).Value.ToString)

            If DoDateTimePicker() Then Exit Sub

            If DoLogical() Then Exit Sub

            If DoCountry() Then Exit Sub

            If DoDialIn() Then Exit Sub

            If DoGroupTypes() Then Exit Sub

            If DoUpnSuffix() Then Exit Sub

            If DoAdministrativeOrganization() Then Exit Sub

            If DoMailServer() Then Exit Sub

            If DoMailboxStore() Then Exit Sub

            If DoHomeDrive() Then Exit Sub

            If DoRights() Then Exit Sub

            TextboxOnly()
        End Sub

        ''' <summary>
        ''' Each of the three helpers below shows exactly one editor and hides the other two.
        ''' </summary>
        Private Sub TextboxOnly()
            ComBox.Visible = False
            DateTimePicker.Visible = False
            Txtbox.Visible = True
        End Sub

        Private Sub ComboboxOnly()
            Txtbox.Visible = False
            DateTimePicker.Visible = False
            ComBox.Visible = True
        End Sub

        Private Sub DateTimePickerOnly()
            ComBox.Visible = False
            Txtbox.Visible = False
            DateTimePicker.Visible = True
        End Sub

        ''' <summary>
        ''' A Function that reaches End Function without Return yields False, so a non-matching
        ''' check lets LoadToForm move on to the next one.
        ''' </summary>
        Private Function DoDateTimePicker() As Boolean
            If (objADProp.Type = TypeCode.Int64) Or (objADProp.Type = TypeCode.DateTime) Then
                DateTimePickerOnly()
                Return True
            End If
        End Function

        Private Function DoLogical() As Boolean
            If objADProp.Type = TypeCode.Boolean Then
                ' A fresh BindingContext gives the combo its own currency manager, so its
                ' selection does not follow other controls bound to the same shared list.
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = Arrs.ArrBoolean
                ComBox.DisplayMember = cStrings.strDisplayMember
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoDialIn() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrmsNPAllowDialin Then
                ComBox.BindingContext = New BindingContext
                ' No DisplayMember is set here. SetValue reads these entries back with ToString
                ' rather than through a property.
                ComBox.DataSource = Arrs.ArrDialIn
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoCountry() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrCountry Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = Arrs.ArrCountry
                ComBox.DisplayMember = cStrings.strCountryName
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoGroupTypes() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrGroupType Then
                ComBox.BindingContext = New BindingContext
                ' The group type list depends on FG.AppHelper.CurrentRoot, so it can differ
                ' between roots.
                ComBox.DataSource = Arrs.ArrGroupTypes(FG.AppHelper.CurrentRoot)
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoUpnSuffix() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrUserLogonNameSuffix Then
                ComBox.BindingContext = New BindingContext
                ' UPN suffixes come from the domain info held by FormBulk.myInfo, which was
                ' captured in the constructor.
                ComBox.DataSource = objAddDomain.arrUPNSuffixes
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoAdministrativeOrganization() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrAdministrativeOrganization Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = objAddDomain.arrAdministrativeOrganizations
                ComBox.DisplayMember = cStrings.strAdministrativeOrganization
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoMailServer() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrServer Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = objAddDomain.arrMailServers
                ComBox.DisplayMember = cStrings.strMailServer
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoMailboxStore() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrMailboxStore Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = objAddDomain.arrMailboxStores
                ComBox.DisplayMember = cStrings.strMailboxStore
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoHomeDrive() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrHomeDrive Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = Arrs.ArrHomeDrives
                ComboboxOnly()
                Return True
            End If
        End Function

        Private Function DoRights() As Boolean
            ' Home directory rights and profile directory rights share the ArrHomeRights list.
            If objADProp.Identifier = Localization.LocalizedStrings.strFrHomeDirRights Or objADProp.Identifier = Localization.LocalizedStrings.strFrProfileDirRights Then
                ComBox.BindingContext = New BindingContext
                ComBox.DataSource = Arrs.ArrHomeRights
                ComBox.DisplayMember = cStrings.strRight
                ComboboxOnly()
                Return True
            End If
        End Function

        ''' <summary>
        ''' Overwrites the cell of every non-root row, including cells that already hold a value.
        ''' Finally closes the form after any error has been reported.
        ''' </summary>
        Public Sub FillEntireColumn()
            Try
                'Get value from combobox
                SetValue()

                'Add value into rows
                AddToItems()

                'Build body of column
                PrepareColumn()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            Finally
                'Close form
                FormSecond.Close()
            End Try
        End Sub

        ''' <summary>
        ''' Same flow as FillEntireColumn, except that only cells whose text is empty receive the
        ''' value.
        ''' </summary>
        Public Sub AddValueToEmptyCells()
            Try
                'Get value from combobox
                SetValue()

                'Add value into empty rows
                AddToEmptyCells()

                'Build body of column
                PrepareColumn()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            Finally
                'Close form
                FormSecond.Close()
            End Try
        End Sub

        ''' <summary>
        ''' The checks must keep the same order and conditions as LoadToForm, because each one reads
        ''' from the control that LoadToForm made visible. A case added there without a match here
        ''' would fall through to Txtbox.Text, the hidden text box.
        ''' </summary>
        Private Sub SetValue()
            If DoBoolean() Then Exit Sub

            If DoTimeConversion() Then Exit Sub

            If SetCountry() Then Exit Sub

            If SetDialIn() Then Exit Sub

            If SetGroupTypes() Then Exit Sub

            If SetUpnSuffix() Then Exit Sub

            If SetAdministrativeOrganization() Then Exit Sub

            If SetMailServer() Then Exit Sub

            If SetMailboxStore() Then Exit Sub

            If SetHomeDrive() Then Exit Sub

            If DoRight() Then Exit Sub

            Value = Txtbox.Text
        End Sub

        ''' <summary>
        ''' RootRow is compared by reference, so a row that merely holds equal contents is still
        ''' written.
        ''' </summary>
        Private Sub AddToItems()
            Dim ChDGVRow As myDataGridViewRow

            For Each ChDGVRow In DGV.Rows
                If ChDGVRow IsNot RootRow Then
                    ChDGVRow.Cells(IntColumnNumber).Value = Value
                End If
            Next
        End Sub

        Private Sub AddToEmptyCells()
            Dim ChDGVRow As myDataGridViewRow

            For Each ChDGVRow In DGV.Rows
                If ChDGVRow IsNot RootRow Then
                    ' A cell counts as empty when its text is the empty string. A Nothing
                    ' value reads as the empty string.
                    If Convert.ToString(ChDGVRow.Cells(IntColumnNumber).Value) = String.Empty Then
                        ChDGVRow.Cells(IntColumnNumber).Value = Value
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Runs after the cells are written, so FormBulk rebuilds the column from the new values.
        ''' </summary>
        Private Sub PrepareColumn()
            FormSecond.FormBulk.PrepareColumn(IntColumnNumber)
        End Sub

        Private Function DoBoolean() As Boolean
            If objADProp.Type = TypeCode.Boolean Then
                ' Boolean list items are AddProp objects, and their Identifier is stored rather
                ' than the displayed text.
                Value = CType(ComBox.SelectedItem, AddProp).Identifier
                Return True
            End If
        End Function

        Private Function DoTimeConversion() As Boolean
            If (objADProp.Type = TypeCode.Int64) Or (objADProp.Type = TypeCode.DateTime) Then
                ' Both Int64 and DateTime properties store the picker's date as text produced by
                ' DateTime.ToString, which follows the current culture's format.
                Value = DateTimePicker.Value.ToString
                Return True
            End If
        End Function

        Private Function SetCountry() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrCountry Then
                ' Stores CountryName, the same member the combo displays through strCountryName.
                Value = CType(ComBox.SelectedItem, AddCountry).CountryName
                Return True
            End If
        End Function

        Private Function SetDialIn() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrmsNPAllowDialin Then
                Value = ComBox.SelectedItem.ToString
                Return True
            End If
        End Function

        Private Function SetGroupTypes() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrGroupType Then
                Value = ComBox.SelectedItem.ToString
                Return True
            End If
        End Function

        Private Function SetUpnSuffix() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrUserLogonNameSuffix Then
                Value = ComBox.SelectedItem.ToString
                Return True
            End If
        End Function

        Private Function SetAdministrativeOrganization() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrAdministrativeOrganization Then
                ' The Exchange lists hold AddExchange items. Each of the three setters reads the
                ' member matching its own DisplayMember.
                Value = CType(ComBox.SelectedItem, AddExchange).AdministrativeOrganization
                Return True
            End If
        End Function

        Private Function SetMailServer() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrServer Then
                Value = CType(ComBox.SelectedItem, AddExchange).MailServer
                Return True
            End If
        End Function

        Private Function SetMailboxStore() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrMailboxStore Then
                Value = CType(ComBox.SelectedItem, AddExchange).MailboxStore
                Return True
            End If
        End Function

        Private Function SetHomeDrive() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrHomeDrive Then
                Value = ComBox.SelectedItem.ToString
                Return True
            End If
        End Function

        Private Function DoRight() As Boolean
            If objADProp.Identifier = Localization.LocalizedStrings.strFrHomeDirRights Or objADProp.Identifier = Localization.LocalizedStrings.strFrProfileDirRights Then
                ' Stores the AddRight's DisplayName for either rights identifier.
                Value = CType(ComBox.SelectedItem, AddRight).DisplayName
                Return True
            End If
        End Function
    End Class
End Namespace
