' Builds one grid row for an Active Directory view in one of two shapes. The first is a one-cell
' listing row for an object, made from a SearchResult or DirectoryEntry, whose display name
' FormatText cleans up. The second is a two-cell property row, made from a parent grid and a
' property identifier, whose label and editor cells AddCells picks by property. The object
' constructors read the path, derive the domain and image key, and add a single read-only cell.
' Property rows copy the path, image key, category and domain from the grid, and may then mark the
' grid's home drive row read-only. Lookup methods find cells by their PropData identifier, and
' every string property reads Nothing back as an empty string.
Imports System.ComponentModel
Imports System.DirectoryServices
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Namespace AducPlus
Public Class myDataGridViewRow
    Inherits DataGridViewRow

    ''' <summary>
    ''' Holds the text the row last formatted or loaded: FormatText and the fallback branch of
    ''' AddCells store the displayed text here, and the AddProp constructor seeds it with the raw
    ''' input text.
    ''' </summary>
    Private mCachedValue As String
    Private mAdsPath As String
    Private mOldName As String
    Private mText As String
    Private mImageKey As String
    Private mObjCategory As String
    Private mComputer As String
    Private mMotherAdsPath As String
    Private mArray As ArrayList
    ''' <summary>
    ''' Only the DirectoryEntry constructor overwrites this default; FormatText tests ObjCategory,
    ''' not this field.
    ''' </summary>
    Public strObjCategory As String = Localization.StringTableTwo.Message30
    ''' <summary>
    ''' Raw name from the directory, rewritten in place by FormatText before it becomes Text.
    ''' </summary>
    Public strText As String = String.Empty
    ''' <summary>
    ''' Disabled-account prefix from GetAccountDisabled; FormatText puts it in front of the image
    ''' key, so a disabled account gets a different image key.
    ''' </summary>
    Public strDis As String = String.Empty

    Public AddDomain As AddDomain
    Public PropData As AddProp
    Public Right As AddRight
    Public ShareRight As AddShareRight
    Public Checker As ConnChecker
    Public IsUp As Boolean
    Public IsUpperRow As Boolean
    Public IsLowerRow As Boolean
    Public IsCreate As Boolean
    Public IsDelete As Boolean

    ''' <summary>
    ''' Empty row with no cells; every string property starts as an empty string.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Text = String.Empty
        Me.ImageKey = String.Empty
        Me.ObjCategory = String.Empty
        Me.CachedValue = String.Empty
        Me.AdsPath = String.Empty
    End Sub
    ''' <summary>
    ''' Same as the empty constructor but also keeps the computer name; still no cells are added.
    ''' </summary>
    Public Sub New(ByVal strComputer As String)
        MyBase.New()
        Me.Text = String.Empty
        Me.ImageKey = String.Empty
        Me.ObjCategory = String.Empty
        Me.CachedValue = String.Empty
        Me.AdsPath = String.Empty
        Me.Computer = strComputer
    End Sub
    ''' <summary>
    ''' Listing row built from a search hit. strDis stays empty here, so the image key never carries
    ''' the disabled prefix, and the public strObjCategory field keeps its default.
    ''' </summary>
    Public Sub New(ByVal sResult As SearchResult, ByVal strObjCategory As String)
        MyBase.New()
        Try
            Me.PropData = New AddProp(Localization.LocalizedStrings.strFrAdName)
            Me.AdsPath = sResult.Path
            Me.ObjCategory = strObjCategory
            ' The domain is worked out from the object's own path.
            Me.AddDomain = New ADDomain().GetDomainFromPath(Me.AdsPath)
            ' Takes the first value of the property named by the strFrAdName AddProp; an absent
            ' property throws here, so the catch reports it and the row is left without cells.
            Me.strText = sResult.Properties.Item(New AddProp(Localization.LocalizedStrings.strFrAdName).PropName)(0).ToString
            FormatText()
            ' FormatText has already filled mCachedValue, so the single cell shows the cleaned
            ' name.
            Me.Cells.Add(New myDataGridViewTextBoxCell(Me.mCachedValue.ToString))
            ' The name cell cannot be edited and starts unselected.
            Me.Cells(0).ReadOnly = True
            Me.Cells(0).Selected = False
        Catch ex As Exception
            ' Any failure is handed to ErrControl, and the row keeps whatever state it had
            ' reached.
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    Public Sub New(ByVal sConn As DirectoryEntry, ByVal strObjCategory As String)
        MyBase.New()
        Try
            ' A Nothing entry yields a row with no cells and empty properties; this Return inside
            ' Try is not treated as an error.
            If sConn Is Nothing Then Return
            Me.strObjCategory = strObjCategory
            Me.ObjCategory = strObjCategory
            Me.PropData = New AddProp(Localization.LocalizedStrings.strFrAdName)
            Me.AdsPath = sConn.Path
            Me.AddDomain = New ADDomain().GetDomainFromPath(Me.AdsPath)
            ' The entry's relative name still holds its naming prefix, which FormatText removes.
            Me.strText = sConn.Name
            ' userAccountControl is read only for the Message02 and Message04 categories; its
            ' first value is converted with CInt and tested for the disabled bit. For any other
            ' category strDis stays empty.
            If strObjCategory = Localization.StringTableTwo.Message02 Or strObjCategory = Localization.StringTableTwo.Message04 Then
                Me.strDis = GetAccountDisabled(CInt(sConn.Properties(New AddProp(Localization.LocalizedStrings.strFrUserAccountControl).PropName)(0)))
            End If
            FormatText()
            Me.Cells.Add(New myDataGridViewTextBoxCell(Me.mCachedValue.ToString))
            Me.Cells(0).ReadOnly = True
            Me.Cells(0).Selected = False
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Property row for a detail grid: the identifier builds a fresh AddProp, and the grid supplies
    ''' the path, image key, category and domain. AddCells must run after these copies because it
    ''' reads AdsPath and AddDomain for the group type and UPN suffix editors.
    ''' </summary>
    Public Sub New(ByVal sDataGrid As myDataGridView, ByVal strInpText As String, ByVal strIdentifier As String)
        MyBase.New()
        Try
            Me.PropData = New AddProp(strIdentifier)
            Me.Text = strInpText
            Me.AdsPath = sDataGrid.AdsPath
            Me.ImageKey = sDataGrid.ImageKey
            Me.ObjCategory = sDataGrid.ObjCategory
            Me.AddDomain = sDataGrid.AddDomain
            AddCells(Me.PropData, sDataGrid.IsLocal)
            ' Runs after the cells exist, so the grid's home drive row can be locked when the home
            ' directory is empty.
            SetHomeDriveReadOnly(sDataGrid)
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Works like the identifier constructor, but PropData is built from an existing AddProp and
    ''' CachedValue starts as the raw input text. The fallback branch of AddCells may later replace
    ''' that with the defaulted text.
    ''' </summary>
    Public Sub New(ByVal sDataGrid As myDataGridView, ByVal strInpText As String, ByVal sPropData As AddProp)
        MyBase.New()
        Try
            Me.PropData = New AddProp(sPropData)
            Me.Text = strInpText
            Me.CachedValue = strInpText
            Me.AdsPath = sDataGrid.AdsPath
            Me.ImageKey = sDataGrid.ImageKey
            Me.ObjCategory = sDataGrid.ObjCategory
            Me.AddDomain = sDataGrid.AddDomain
            AddCells(Me.PropData, sDataGrid.IsLocal)
            SetHomeDriveReadOnly(sDataGrid)
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' A rights-list row holds only the right object; no cells or paths are set.
    ''' </summary>
    Public Sub New(ByVal sRight As AddRight)
        MyBase.New()
        Me.Right = sRight
    End Sub
    ''' <summary>
    ''' A share-rights row likewise holds only the right object.
    ''' </summary>
    Public Sub New(ByVal sRight As AddShareRight)
        MyBase.New()
        Me.ShareRight = sRight
    End Sub

    ''' <summary>
    ''' Returns the cell in the given column converted to a check box cell; if that cell is of
    ''' another type, the conversion throws InvalidCastException.
    ''' </summary>
    Public Function CheckBoxCell(ByVal sIntColumn As Integer) As myDataGridViewCheckBoxCell
        Return Me.Cells(sIntColumn)
    End Function
    ''' <summary>
    ''' Removes every cell except the first, turning a property row back into a label-only row.
    ''' </summary>
    Public Sub Strip()
        Try
            If Me.Cells.Count = 1 Then Return
            ' Walking from the last index down keeps the remaining indices valid while cells are
            ' removed; with zero cells the loop body never runs.
            For Integer1 As Integer = Me.Cells.Count - 1 To 1 Step -1
                Me.Cells.RemoveAt(Integer1)
            Next
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Copies only the category and image key into a new list item; the text and path are not
    ''' carried over.
    ''' </summary>
    Public Function CloneToLitem() As myListViewItem
        Dim Litem As New myListViewItem
        Try
            Litem.ObjCategory = Me.ObjCategory
            Litem.ImageKey = Me.ImageKey
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
        Return Litem
    End Function
    ''' <summary>
    ''' Returns True when the loop finishes. When a non-empty value is found, GoTo L0 jumps past
    ''' that Return to the end of the function, which returns the Boolean default False. As a side
    ''' effect, cells holding Nothing are set to an empty string.
    ''' </summary>
    Public Function IsAllEmptyTextBoxCells() As Boolean
        For Each sCell As myDataGridViewTextBoxCell In Me.Cells
            If sCell.Value Is Nothing Then sCell.Value = String.Empty
            If Not sCell.Value Is String.Empty Then GoTo L0
        Next
        Return True
L0:
    End Function
    ''' <summary>
    ''' Paints the matching cell orange and every other cell yellow, but an orange cell is never
    ''' turned back. Orange marks therefore build up: calling with A and then B leaves both A and B
    ''' orange and the rest yellow.
    ''' </summary>
    Public Sub SetCellColor(ByVal strIdentifier As String)
        For Each sCell As myDataGridViewTextBoxCell In Me.Cells
            If sCell.PropData.Identifier = strIdentifier Then
                sCell.Style.BackColor = Color.Orange
            ElseIf sCell.Style.BackColor = Color.Orange Then
                'do nothing
            Else
                sCell.Style.BackColor = Color.Yellow
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes only the first cell whose identifier matches, and GoTo L0 leaves the loop after that
    ''' write. When nothing matches, the Return exits without any change.
    ''' </summary>
    Public Sub SetValue(ByVal strIdentifier As String, ByVal strNewValue As String)
        Try
            For Each sCell As myDataGridViewTextBoxCell In Me.Cells
                If sCell.PropData.Identifier = strIdentifier Then
                    sCell.Value = strNewValue
                    GoTo L0
                End If
            Next
            Return
L0:
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the value of the first cell with a matching identifier, or Nothing when none matches
    ''' or an error is reported. A matching cell that holds Nothing is set to an empty string before
    ''' it is read, so a match never returns Nothing.
    ''' </summary>
    Public Function GetValue(ByVal strIdentifier As String) As String
        Dim strGetValue As String = Nothing
        Try
            For Each sCell As myDataGridViewTextBoxCell In Me.Cells
                If sCell.PropData.Identifier = strIdentifier Then
                    If sCell.Value Is Nothing Then sCell.Value = String.Empty
                    strGetValue = sCell.Value.ToString
                    GoTo L0
                End If
            Next
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
L0:
        Return strGetValue
    End Function

    ''' <summary>
    ''' Tests bit 2 of userAccountControl, the account-disabled flag. For example, 514 (512 + 2)
    ''' gives DisabledPrefix, and 512 gives an empty string.
    ''' </summary>
    Private Function GetAccountDisabled(ByVal intInp As Integer) As String
        Dim AccountEnabled As String = String.Empty
        Try
            If (intInp And CInt(ADS_USER_FLAG_ENUM.ADS_UF_ACCOUNTDISABLE)) <> 0 Then
                AccountEnabled = Localization.StringResources2.DisabledPrefix
            End If
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
        Return AccountEnabled
    End Function
    ''' <summary>
    ''' Turns a raw directory name into display text, then sets Text, the cached value and the image
    ''' key from it. ObjCategory and strDis must be set before this runs, because both feed the
    ''' result.
    ''' </summary>
    Private Sub FormatText()
        Try
            ' For the Message30 category only the part before the FSP suffix is kept; without the
            ' suffix, Split returns one element and the whole text remains.
            If Me.ObjCategory = Localization.StringTableTwo.Message30 Then
                Dim arrstr() As String = Split(Me.strText, Localization.StringTable.GetFspSuffix())
                Me.strText = arrstr(0)
            End If
            ' The escaped comma and equals become plain separators first. Each naming prefix is
            ' then deleted wherever it occurs, upper-case forms before lower-case ones.
            Me.strText = Me.strText.Replace(Localization.StringResources2.EscapedComma, Localization.Separators.SeparatorA)
            Me.strText = Me.strText.Replace(Localization.StringResources2.EscapedEquals, Localization.Separators.SeparatorB)
            Me.strText = Me.strText.Replace(Localization.StringResources2.CnPrefix, String.Empty)
            Me.strText = Me.strText.Replace(Localization.StringResources2.DcPrefix, String.Empty)
            Me.strText = Me.strText.Replace(Localization.StringResources2.OuPrefix, String.Empty)
            Me.strText = Me.strText.Replace(Localization.StringResources2.CnPrefixLower, String.Empty)
            Me.strText = Me.strText.Replace(Localization.StringResources2.DcPrefixLower, String.Empty)
            Me.strText = Me.strText.Replace(Localization.StringResources2.OuPrefixLower, String.Empty)
            ' The escaped slash is handled last, after the prefixes are gone.
            Me.strText = Me.strText.Replace(Localization.StringResources2.EscapedSlash, Localization.Separators.SeparatorC)
            Me.Text = Me.strText
            Me.mCachedValue = Me.strText
            Me.ObjCategory = Me.ObjCategory
            ' The key joins the disabled prefix, the category and a fixed suffix, so it varies
            ' with both account state and category.
            Me.ImageKey = Me.strDis & Me.ObjCategory & Localization.SecondaryStrings.Text001
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the label cell at index 0 and the value editor at index 1, and each branch adds exactly
    ''' these two. The branch is chosen by PropData.Identifier first, then by PropData.Type for
    ''' booleans, with a plain or rich text editor as the fallback.
    ''' </summary>
    Private Sub AddCells(ByVal sPrp As AddProp, ByVal bIsLocal As Boolean)
        Try
            ' Text is normalized and defaulted before any branch runs, so the editors and the
            ' cached value see the defaulted text.
            If Me.Text Is Nothing Then Me.Text = String.Empty

            If Me.PropData.Type = TypeCode.Boolean Then
                If Me.Text = String.Empty Then Me.Text = Localization.ConfigTexts.ConfigTextSeven
            End If
            If Me.PropData.Type = TypeCode.Int64 Then
                If Me.Text = String.Empty Then Me.Text = Localization.ConfigTexts.ConfigTextThirteen
            End If

            ' Member and manager style properties get a button label. The text value becomes
            ' read-only once it is longer than 7000 characters: 7001 characters is locked, while
            ' 7000 stays editable.
            If Me.PropData.Identifier = Localization.LocalizedStrings.strFrManagedBy Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrManager Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrSIDHistory Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrSamMembers Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrSamMemberOf Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrAdMembers Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrAdMemberOf Then
                Me.Cells.Add(New myDataGridViewButtonCell(Me.PropData.Identifier))
                Me.Cells(0).Selected = False
                Me.Cells(0).ReadOnly = True
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))
                If Me.Text.Length > 7000 Then Me.Cells(1).ReadOnly = True

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrPrimaryGroup Then
                ' The primary group is changed only through its button; its text cell is always
                ' read-only.
                Me.Cells.Add(New myDataGridViewButtonCell(Me.PropData.Identifier))
                Me.Cells(0).Selected = False
                Me.Cells(0).ReadOnly = True
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))
                Me.Cells(1).ReadOnly = True

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrAccountExpires Then
                Me.Cells.Add(New myDataGridViewButtonCell(Me.PropData.Identifier))
                Me.Cells(0).Selected = False
                Me.Cells(0).ReadOnly = True
                ' Account expiry is edited in a calendar cell that receives the text as its value.
                Dim sCalCell As New myDataGridViewCalendarCell
                sCalCell.Value = Me.Text
                Me.Cells.Add(sCalCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrGroupType Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Dim sComboCell As New myDataGridViewComboBoxCell
                ' With no path, group types come from the current root; otherwise they come from
                ' the domain in the row's own path.
                If Me.AdsPath = String.Empty Then
                    sComboCell.DataSource = Arrs.ArrGroupTypes(Localization.Helpers.AppHelper.CurrentRoot)
                Else
                    sComboCell.DataSource = Arrs.ArrGroupTypes(New ADDomain().GetDomainFromPath(Me.AdsPath))
                End If
                sComboCell.Value = Me.Text
                Me.Cells.Add(sComboCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrCountry Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Dim sComboCell As New myDataGridViewComboBoxCell
                sComboCell.DataSource = Arrs.ArrCountry()
                sComboCell.DisplayMember = Localization.ResourceStrings.ResourceString10
                ' The combo value is set only when the text matches a country name; unknown text
                ' leaves the combo without a value.
                For Each sCountry As AddCountry In Arrs.ArrCountry()
                    If sCountry.CountryName = Me.Text Then
                        sComboCell.Value = Me.Text
                        GoTo L0
                    End If
                Next
L0:
                Me.Cells.Add(sComboCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrmsNPAllowDialin Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Dim sComboCell As New myDataGridViewComboBoxCell
                sComboCell.DataSource = Arrs.ArrDialIn()
                ' Same rule as the country list: dial-in text that is not in the list leaves the
                ' value unset.
                For Each strDialIn As String In Arrs.ArrDialIn()
                    If strDialIn = Me.Text Then
                        sComboCell.Value = Me.Text
                        GoTo L1
                    End If
                Next
L1:
                Me.Cells.Add(sComboCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrHomeDirectory _
                Or Me.PropData.Identifier = Localization.LocalizedStrings.strFrProfilepath Then
                Me.Cells.Add(New myDataGridViewButtonCell(Me.PropData.Identifier))
                Me.Cells(0).Selected = False
                Me.Cells(0).ReadOnly = True
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrSourceAccount Then
                Dim bIsFSP As Boolean
                ' A source account ending with any FSP message gets a plain label instead of a
                ' button.
                For Each sname As String In Arrs.ArrFSPmessages()
                    If Me.Text.EndsWith(sname) Then
                        bIsFSP = True
                        Exit For
                    End If
                Next
                If bIsFSP Then
                    Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Else
                    Me.Cells.Add(New myDataGridViewButtonCell(Me.PropData.Identifier))
                End If
                Me.Cells(0).Selected = False
                Me.Cells(0).ReadOnly = True
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrHomeDrive Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                ' A non-empty drive gets the drive suffix appended once, so the text can match an
                ' entry in the home drive list. An empty drive stays empty and leaves the combo
                ' unset.
                If Me.Text <> String.Empty Then
                    If Not Me.Text.EndsWith(Localization.Separators.DriveSuffix) Then Me.Text = Me.Text & Localization.Separators.DriveSuffix
                End If
                Dim sComboCell As New myDataGridViewComboBoxCell
                sComboCell.DataSource = Arrs.ArrHomeDrives()
                For Each s As String In Arrs.ArrHomeDrives
                    If s = Me.Text Then
                        sComboCell.Value = Me.Text
                        GoTo L2
                    End If
                Next
L2:
                Me.Cells.Add(sComboCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrUserLogonNameSuffix Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Dim sComboCell As New myDataGridViewComboBoxCell
                ' Items come from the domain's UPN suffixes, so AddDomain must be set before this
                ' runs; the value is set even when it is not among those items.
                For Integer1 As Integer = 0 To Me.AddDomain.arrUPNSuffixes.Count - 1
                    sComboCell.Items.Add(Me.AddDomain.arrUPNSuffixes.Item(Integer1))
                Next
                sComboCell.Value = Me.Text
                Me.Cells.Add(sComboCell)

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrIsCriticalSystemObject Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrLockedout Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewCheckBoxCell(Me.Text))
                ' The check box is locked when the text equals ConfigTextSeven, compared without
                ' regard to case in the current culture.
                If Me.Text.ToLower(CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSeven.ToLower(CultureInfo.CurrentCulture) Then
                    Me.Cells(1).ReadOnly = True
                End If

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrAdAccountisdisabled Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewCheckBoxCell(Me.Text))
                ' An application setting decides whether the disabled flag can be toggled here.
                If Localization.Helpers.AppHelper.SettingDisableADEnaDis Then
                    Me.Cells(1).ReadOnly = True
                End If

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrEmailAddresses Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))
                Me.Cells(1).ReadOnly = True

            ElseIf Me.PropData.Identifier = Localization.LocalizedStrings.strFrPassword Or
                Me.PropData.Identifier = Localization.LocalizedStrings.strFrReEnterPassword Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewPasswordTextBoxCell(Me.Text, True))

            ElseIf Me.PropData.Type = TypeCode.Boolean Then
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                Me.Cells.Add(New myDataGridViewCheckBoxCell(Me.Text))

            Else
                Me.Cells.Add(New myDataGridViewTextBoxCell(Me.PropData.Identifier))
                Me.Cells(0).ReadOnly = True
                Me.Cells(0).Selected = False
                ' Text longer than 10000 characters goes to a rich text cell, so 10001 characters
                ' does; 10000 or fewer stays in a plain text box.
                If Me.Text.Length > 10000 Then
                    Me.Cells.Add(New myDataGridViewRichTextCell(Me.Text))
                Else
                    Me.Cells.Add(New myDataGridViewTextBoxCell(Me.Text))
                End If
                ' Only this fallback branch refreshes the cached value, using the possibly
                ' defaulted text.
                Me.mCachedValue = Me.Text
            End If
        Catch ex As Exception
            Dim sErr As New ErrControl(ex)
            sErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the grid rather than on this row. When the grid has a home directory row whose value
    ''' is empty, its home drive row is made read-only; otherwise nothing changes.
    ''' </summary>
    Private Sub SetHomeDriveReadOnly(ByVal sDataGrid As myDataGridView)
        If Not sDataGrid.RowExists(Localization.LocalizedStrings.strFrHomeDirectory) Then Return
        If sDataGrid.GetValue(Localization.LocalizedStrings.strFrHomeDirectory) <> String.Empty Then Return
        sDataGrid.SetReadOnly(Localization.LocalizedStrings.strFrHomeDrive, True)
    End Sub

    ''' <summary>
    ''' Each string property below turns a stored Nothing into an empty string on read and keeps it.
    ''' Reads therefore never return Nothing, while setters still accept it.
    ''' </summary>
    Public Property CachedValue() As String
        Get
            If Me.mCachedValue Is Nothing Then Me.mCachedValue = String.Empty
            Return Me.mCachedValue
        End Get
        Set(ByVal Value As String)
            Me.mCachedValue = Value
        End Set
    End Property
    Public Property AdsPath() As String
        Get
            If Me.mAdsPath Is Nothing Then Me.mAdsPath = String.Empty
            Return Me.mAdsPath
        End Get
        Set(ByVal Value As String)
            Me.mAdsPath = Value
        End Set
    End Property
    Public Property OldName() As String
        Get
            If Me.mOldName Is Nothing Then Me.mOldName = String.Empty
            Return Me.mOldName
        End Get
        Set(ByVal Value As String)
            Me.mOldName = Value
        End Set
    End Property
    Public Property ObjCategory() As String
        Get
            If Me.mObjCategory Is Nothing Then Me.mObjCategory = String.Empty
            Return Me.mObjCategory
        End Get
        Set(ByVal Value As String)
            Me.mObjCategory = Value
        End Set
    End Property
    Public Property ImageKey() As String
        Get
            If Me.mImageKey Is Nothing Then Me.mImageKey = String.Empty
            Return Me.mImageKey
        End Get
        Set(ByVal Value As String)
            Me.mImageKey = Value
        End Set
    End Property
    Public Property MotherAdsPath() As String
        Get
            If Me.mMotherAdsPath Is Nothing Then Me.mMotherAdsPath = String.Empty
            Return Me.mMotherAdsPath
        End Get
        Set(ByVal Value As String)
            Me.mMotherAdsPath = Value
        End Set
    End Property
    Public Property Computer() As String
        Get
            If Me.mComputer Is Nothing Then Me.mComputer = String.Empty
            Return Me.mComputer
        End Get
        Set(ByVal Value As String)
            Me.mComputer = Value
        End Set
    End Property
    Public Overloads Property Text() As String
        Get
            If Me.mText Is Nothing Then Me.mText = String.Empty
            Return Me.mText
        End Get
        Set(ByVal Value As String)
            Me.mText = Value
        End Set
    End Property
    ''' <summary>
    ''' Created on first read, so callers always get a list they can add to.
    ''' </summary>
    Public Property Array() As ArrayList
        Get
            If Me.mArray Is Nothing Then Me.mArray = New ArrayList
            Return mArray
        End Get
        Set(ByVal Value As ArrayList)
            Me.mArray = Value
        End Set
    End Property
End Class
End Namespace
