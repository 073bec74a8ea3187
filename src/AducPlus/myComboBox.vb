' Extends ComboBox as a drop-down list for FormSecond forms. A selection change runs a fixed chain
' of Ui procedures, each gated by Form.FormType and often by this box's Name, which either
' delegate to a form helper or rebuild the editors beside the box. On search forms, the box named
' LabelText027 also shows the selected property's Identifier as a tooltip on hover. The owning
' form is found lazily and cached, exceptions in either handler go to ErrControl, and the cursor
' is reset in Finally.
Imports System.Windows.Forms
Imports Localization

Namespace AducPlus
Public Class myComboBox
    Inherits ComboBox

    Public ControlBuilder As BuildControl
    ''' <summary>
    ''' FScs is a second name for the same BuildControl instance as ControlBuilder.
    ''' </summary>
    Public FScs As BuildControl
    Private myForm As FormSecond
    Private TTip As ToolTip
    ''' <summary>
    ''' Holds the Identifier last shown in the tooltip; only the hover handler reads or writes it.
    ''' </summary>
    Private ElemOk As String

    Public Sub New()
        ControlBuilder = New BuildControl(Me)
        FScs = ControlBuilder
        TTip = New ToolTip
        ' DropDownList limits the box to its Items, so SelectedItem is one of them or Nothing.
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Private Sub myComboBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        Try
            If Me.Form Is Nothing Then Exit Sub

            If Not Me.Form.FormType.IsSearchAd Then Exit Sub

            If Me.Name <> LabelStrings.LabelText027 Then Exit Sub
            ' Items must be AddProp. With no selection SelectedIndex is -1, and no tooltip is set.
            If Me.SelectedIndex < 0 Then Exit Sub
            ElemOk = CType(Me.Items.Item(Me.SelectedIndex), AddProp).Identifier
            TTip.SetToolTip(CType(sender, Control), ElemOk)

        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub

    Private Sub myComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
        ' Every step runs on each selection change, and most return unless the form type matches.
        ' Steps that set DataSource or Items on sibling combo boxes can raise those boxes' own
        ' SelectedIndexChanged, which runs this chain again for them.
        Try
            If Form Is Nothing Then Exit Sub

            CurSet(True)

            UiHomeFolders()
            UiGetFsAcls()
            UiGetAdAcls()
            UiEmpty()
            UiCrissCross()
            UiAccessToken()

            UiCreateExchange()
            UiBulkActionsKostyls()
            UiAdProperties()
            UiFindAndReplace()

            UiAdAclSecurity()
            UiFsAclSecurity()
            UiStorageSettingsLanguageCheckboxes()

        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        Finally
            ' Finally runs on every exit path, including exceptions.
            CurSet(False)
        End Try
    End Sub

    ''' <summary>
    ''' Profile create/convert and AD property forms never get the cursor change; otherwise aa is
    ''' passed to Form.CurSet.
    ''' </summary>
    Private Sub CurSet(ByVal aa As Boolean)
        If Form Is Nothing Then Exit Sub
        If Form.FormType.TypeIsProfileAndCreate() Or
            Form.FormType.TypeIsProfileAndConvert() Then Exit Sub
        If Form.FormType.IsAdProperties() Then Exit Sub
        Form.CurSet(aa)
    End Sub

    'ВСПОМОГАТЕЛЬНЫЕ ПРОЦЕДУРЫ
    Private Sub UiHomeFolders()
        If Not Form.FormType.IsHome Then Exit Sub

        Form.FormHomeDirectory.ComboReact(Me)
    End Sub

    Private Sub UiGetFsAcls()
        If Not Form.FormType.IsGetFsAcls Then Exit Sub

        Form.FormGetFileSystemAcls.FilterOnCombobox()
    End Sub

    Private Sub UiGetAdAcls()
        If Not Form.FormType.IsGetAdAcls Then Exit Sub

        Form.FormGetActiveDirectoryAcls.FilterOnCombobox()
    End Sub

    Private Sub UiEmpty()
        If Not Form.FormType.IsEmpty Then Exit Sub

        Form.FormFilterAdEmptyGroups.DoComboboxEmpty()
    End Sub

    Private Sub UiCrissCross()
        If Not Form.FormType.IsCrissCross Then Exit Sub

        Form.FormFilterAdCrissCross.DoComboboxCrissCross()
    End Sub

    Private Sub UiAccessToken()
        If Not Form.FormType.TypeIsAccessTokenAndAccessTokenRoot Then Exit Sub

        Form.FormAccessToken.ComboboxChanged()
    End Sub

    Private Sub UiCreateExchange()
        If Not Form.FormType.IsCreateExchange Then Exit Sub

        ' Only the box named LabelText027 reacts. It empties myComboBox2 and refills it with the
        ' domain's mailbox stores whose ServerName equals that of the server selected in
        ' myComboBox1. Clearing first keeps repeated selections from adding stores twice. Example:
        ' a server with two stores leaves exactly those two in myComboBox2.
        If Name = LabelStrings.LabelText027 Then
            Form.myComboBox2.Items.Clear()
            Dim tbExchange As AddExchange = CType(Form.myComboBox1.SelectedItem, AddExchange)
            For Each tbDb As AddExchange In Form.InheritedItem.AddDomain.arrMailboxStores
                If tbDb.ServerName = tbExchange.ServerName Then Form.myComboBox2.Items.Add(tbDb)
            Next

        End If
    End Sub

    Private Sub UiBulkActionsKostyls()
        If Not Form.FormType.IsBulk Then Exit Sub

        ' Either delimiter box triggers the check. Both must have an AddDelimiters item selected,
        ' since their PopName values are compared, and equal delimiters only raise a warning.
        If Name = LabelStrings.LabelText027 Or Name = LabelStrings.LabelText028 Then
            If CType(Form.myComboBox1.SelectedItem, AddDelimiters).PopName =
               CType(Form.myComboBox2.SelectedItem, AddDelimiters).PopName Then
                Dim ask As New MessageAsker(Form)

                ask.AskMessageBox(InterfaceStrings.strFrInterfaceGivingthedelimitersthesamevaluecanresultininconsistentdataentry,
                                  InterfaceStrings2.strFrInterfaceInformation)

            End If
            ' FormBulk.Buttons is called with the reload caption only when the grid already has
            ' rows.
            If Form.myDataGridView1.Rows.Count > 0 Then Form.FormBulk.Buttons(InterfaceStrings2.strFrInterfaceReload)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the value editor for the attribute picked in myComboBox1, leaving exactly one of
    ''' myTextbox2, myDateTimePicker1 and myComboBox2 visible. The Boolean type test comes first.
    ''' Then the country, group-type and dial-in identifiers bind myComboBox2 to a fixed list, and
    ''' DateTime and Int64 both use the date picker. Anything else gets the text box. Example: an
    ''' Int64 attribute shows only the picker.
    ''' </summary>
    Private Sub UiAdProperties()
        If Not Form.FormType.TypeIsAttributeAndSet Then Exit Sub

        If Name <> LabelStrings.LabelText027 Then Exit Sub

        Dim tbElem As AddProp = CType(Form.myComboBox1.SelectedItem, AddProp)

        If tbElem.Type = TypeCode.Boolean Then
            Form.myComboBox2.DataSource = Arrs.ArrBoolean()
            Form.myComboBox2.DisplayMember = ResourceStrings.ResourceString08
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = False
            Form.myComboBox2.Visible = True

        ElseIf tbElem.Identifier = LocalizedStrings.strFrCountry Then
            Form.myComboBox2.DataSource = Arrs.ArrCountry()
            Form.myComboBox2.DisplayMember = ResourceStrings.ResourceString10
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = False
            Form.myComboBox2.Visible = True

        ElseIf tbElem.Identifier = LocalizedStrings.strFrGroupType Then
            Form.myComboBox2.DataSource = Arrs.ArrGroupTypes(Form.InheritedItem.AddDomain)
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = False
            Form.myComboBox2.Visible = True

        ElseIf tbElem.Identifier = LocalizedStrings.strFrmsNPAllowDialin Then
            Form.myComboBox2.DataSource = Arrs.ArrDialIn()
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = False
            Form.myComboBox2.Visible = True
        ElseIf tbElem.Type = TypeCode.DateTime Then
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = True
            Form.myComboBox2.Visible = False

        ElseIf tbElem.Type = TypeCode.Int64 Then
            Form.myTextbox2.Visible = False
            Form.myDateTimePicker1.Visible = True
            Form.myComboBox2.Visible = False

        Else
            Form.myTextbox2.Visible = True
            Form.myDateTimePicker1.Visible = False
            Form.myComboBox2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Makes the same editor choice as UiAdProperties for two sides. The box named LabelText027
    ''' drives myTextbox1, myDateTimePicker1 and myComboBox3; the box named LabelText028 drives
    ''' myTextbox2, myDateTimePicker2 and myComboBox4. There is no dial-in branch here, so that
    ''' attribute is handled by its type.
    ''' </summary>
    Private Sub UiFindAndReplace()
        If Not Form.FormType.IsFindAndReplace Then Exit Sub

        If Name = LabelStrings.LabelText029 Then Exit Sub
        If Name = LabelStrings.LabelText030 Then Exit Sub

        ' The selected item must be an AddProp; it is read from this box, not from myComboBox1,
        ' and LabelText029 and LabelText030 have already returned.
        Dim tbElem As AddProp = CType(Me.SelectedItem, AddProp)

        If tbElem.Type = TypeCode.Boolean Then
            If Name = LabelStrings.LabelText027 Then
                Form.myComboBox3.DataSource = Arrs.ArrBoolean()
                Form.myComboBox3.DisplayMember = ResourceStrings.ResourceString08
                Form.myTextbox1.Visible = False
                Form.myDateTimePicker1.Visible = False
                Form.myComboBox3.Visible = True
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myComboBox4.DataSource = Arrs.ArrBoolean()
                Form.myComboBox4.DisplayMember = ResourceStrings.ResourceString08
                Form.myTextbox2.Visible = False
                Form.myDateTimePicker2.Visible = False
                Form.myComboBox4.Visible = True
            End If

        ElseIf tbElem.Identifier = LocalizedStrings.strFrCountry Then
            If Name = LabelStrings.LabelText027 Then
                Form.myComboBox3.DataSource = Arrs.ArrCountry()
                Form.myComboBox3.DisplayMember = ResourceStrings.ResourceString10
                Form.myTextbox1.Visible = False
                Form.myDateTimePicker1.Visible = False
                Form.myComboBox3.Visible = True
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myComboBox4.DataSource = Arrs.ArrCountry()
                Form.myComboBox4.DisplayMember = ResourceStrings.ResourceString10
                Form.myTextbox2.Visible = False
                Form.myDateTimePicker2.Visible = False
                Form.myComboBox4.Visible = True
            End If

        ElseIf tbElem.Identifier = LocalizedStrings.strFrGroupType Then
            If Name = LabelStrings.LabelText027 Then
                Form.myComboBox3.DataSource = Arrs.ArrGroupTypes(Form.InheritedItem.AddDomain)
                Form.myTextbox1.Visible = False
                Form.myDateTimePicker1.Visible = False
                Form.myComboBox3.Visible = True
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myComboBox4.DataSource = Arrs.ArrGroupTypes(Form.InheritedItem.AddDomain)
                Form.myTextbox2.Visible = False
                Form.myDateTimePicker2.Visible = False
                Form.myComboBox4.Visible = True
            End If

        ElseIf tbElem.Type = TypeCode.DateTime Then
            If Name = LabelStrings.LabelText027 Then
                Form.myTextbox1.Visible = False
                Form.myDateTimePicker1.Visible = True
                Form.myComboBox3.Visible = False
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myTextbox2.Visible = False
                Form.myDateTimePicker2.Visible = True
                Form.myComboBox4.Visible = False
            End If

        ElseIf tbElem.Type = TypeCode.Int64 Then
            If Name = LabelStrings.LabelText027 Then
                Form.myTextbox1.Visible = False
                Form.myDateTimePicker1.Visible = True
                Form.myComboBox3.Visible = False
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myTextbox2.Visible = False
                Form.myDateTimePicker2.Visible = True
                Form.myComboBox4.Visible = False
            End If

        Else
            If Name = LabelStrings.LabelText027 Then
                Form.myTextbox1.Visible = True
                Form.myDateTimePicker1.Visible = False
                Form.myComboBox3.Visible = False
            ElseIf Name = LabelStrings.LabelText028 Then
                Form.myTextbox2.Visible = True
                Form.myDateTimePicker2.Visible = False
                Form.myComboBox4.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The security helpers receive the whole form rather than this box.
    ''' </summary>
    Private Sub UiAdAclSecurity()
        If Not Form.FormType.IsAdSecurity Then Exit Sub

        Form.FormAdSecurity.ComboBox(Form)
    End Sub

    Private Sub UiFsAclSecurity()
        If Not Form.FormType.IsFsSecurity Then Exit Sub

        Form.FormFsSecurity.ComboBox(Form)
    End Sub

    ''' <summary>
    ''' Runs for settings and profile forms, passing this box to FormSettings.ComboBox.
    ''' </summary>
    Private Sub UiStorageSettingsLanguageCheckboxes()
        If Not (Form.FormType.TypeIsSettingsAndSettings() Or
                    Form.FormType.IsProfile()) Then Exit Sub

        Form.FormSettings.ComboBox(Me)
    End Sub

    'свойство
    Public Property Form() As AducPlus.FormSecond
        Get
            ' Lazy lookup: FindForm is retried while it returns Nothing, and the first form found
            ' is kept. It must be a FormSecond for the implicit conversion to succeed.
            If myForm Is Nothing Then myForm = Me.FindForm
            Return myForm
        End Get
        Set(ByVal toset As AducPlus.FormSecond)
            myForm = toset
        End Set
    End Property

End Class
End Namespace
