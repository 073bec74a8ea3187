' Checks the target entered on a FormSecond and then gathers token SIDs for the form's inherited
' item. The form is kept in an InfoData value that also holds the inherited item and domain, plus
' per-run state: the resolved computer item, the chosen domain and two result lists.
' StayInOnTextbox must run first: it clears that state, resolves the text box entry and picks the
' domain. RunThread then passes that domain to ADTokenSids and SAMTokenSIDs and clears the state
' again.
Imports Localization

Namespace AducPlus
Public Class FormAccessToken
    ''' <summary>
    ''' Info is a structure held in a field, so the member assignments below change this instance's
    ''' copy in place.
    ''' </summary>
    Private Info As InfoData
    Public Sub New(ByVal sForm As FormSecond)
        Info = New InfoData(sForm)
    End Sub

    Public Sub LoadToForm()
        DisableGroupbox2()
        Info.Form.Show()
    End Sub

    Private Sub DisableGroupbox2()
        Info.Form.myGroupBox2.Enabled = False
    End Sub

    ''' <summary>
    ''' A selected domain whose DnsDomain is empty enables group box 1, and any other selection
    ''' disables it. The selected item must be an AddDomain for the cast to succeed.
    ''' </summary>
    Public Sub ComboboxChanged()
        If CType(Info.Form.myComboBox1.SelectedItem, AddDomain).DnsDomain = String.Empty Then
            Info.Form.myGroupBox1.Enabled = True
            Exit Sub
        End If

        Info.Form.myGroupBox1.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True only when all three checks pass. Each check returns True to abort, and Exit
    ''' Function then yields the Boolean default of False.
    ''' </summary>
    Public Function StayInOnTextbox() As Boolean

        InfoReset()

        If NotState() Then
            Exit Function
        ElseIf TextNotEmpty() Then
            Exit Function
        ElseIf State() Then
            Exit Function
        End If


        LastStep()
        Combobox()

        Return True

    End Function

    ''' <summary>
    ''' Clears every per-run member but leaves the form, the inherited item and the inherited domain
    ''' unchanged.
    ''' </summary>
    Public Sub InfoReset()

        Info.Form.FormRemoteSam = Nothing
        Info.ComputerItem = Nothing
        Info.Naming = Nothing
        Info.AddDomain = Nothing

        Info.arrLocalItems = New ArrayList
        Info.arrDomainItems = New ArrayList

    End Sub

    ''' <summary>
    ''' A typed computer takes precedence over the combo box. A combo item with an empty DnsDomain
    ''' falls back to the inherited domain.
    ''' </summary>
    Private Sub LastStep()
        If Info.Form.myTextbox1.Text <> String.Empty Then
            Info.AddDomain = Info.ComputerItem.AddDomain
        ElseIf CType(Info.Form.myComboBox1.SelectedItem, AddDomain).DnsDomain <> String.Empty Then
            Info.AddDomain = CType(Info.Form.myComboBox1.SelectedItem, AddDomain)
        ElseIf Info.Form.myTextbox1.Text = String.Empty AndAlso _
            CType(Info.Form.myComboBox1.SelectedItem, AddDomain).DnsDomain = String.Empty Then
            Info.AddDomain = Info.InheritedDomain
        End If
    End Sub

    ''' <summary>
    ''' Acts only in the inherited-domain case, selecting the first combo item with a matching
    ''' DnsDomain. When nothing matches, the selection stays as it is.
    ''' </summary>
    Private Sub Combobox()
        If Info.Form.myTextbox1.Text <> String.Empty Then
            Exit Sub
        ElseIf CType(Info.Form.myComboBox1.SelectedItem, AddDomain).DnsDomain <> String.Empty Then
            Exit Sub
        End If

        For Each ComboItem As AddDomain In Info.Form.myComboBox1.Items
            If ComboItem.DnsDomain = Info.AddDomain.DnsDomain Then
                Info.Form.myComboBox1.SelectedItem = ComboItem
                Exit Sub
            End If
        Next
    End Sub


    ''' <summary>
    ''' Depends on StayInOnTextbox having set AddDomain and, for a typed name, ComputerItem. The
    ''' ADTokenSids pass fills arrDomainItems, which the SAM pass then reads. Because the state is
    ''' cleared at the end, each run needs a new validation.
    ''' </summary>
    Public Sub RunThread(ByVal sFSAllThreads As AllThreads)
        GetLocalSIDs(sFSAllThreads)
        GetDomainSids(sFSAllThreads)

        sFSAllThreads.NotifyUIListviewItem(Nothing)
        InfoReset()
    End Sub

    Private Sub GetLocalSIDs(ByVal a As AllThreads)
        Dim m As New ADTokenSids(Info.InheritedLitem.AdsPath, Info.AddDomain, Info.ComputerItem)
        m.EffectiveTokenSIDsAsItemsDelegated(Info.Form, a, Info.arrDomainItems)
    End Sub

    Private Sub GetDomainSids(ByVal a As AllThreads)
        If Info.ComputerItem Is Nothing Then
            Exit Sub
        End If

        SAMTokenSIDs.DoArray(Info.Form, a, Info.ComputerItem, Info.arrDomainItems, Info.arrLocalItems)
    End Sub

    ''' <summary>
    ''' Aborts only when text was typed but Naming resolved no item. On success the text box is
    ''' rewritten to the resolved domain-plus-account form.
    ''' </summary>
    Private Function NotState() As Boolean
        If Info.Form.myTextbox1.Text = String.Empty Then
            Exit Function
        End If

        Info.Naming = New Naming(Info.Form.myTextbox1.Text, True, False, StringTableTwo.Message04)

        Info.ComputerItem = Info.Naming.ReturnItem

        If Not Info.ComputerItem Is Nothing Then
            Info.Form.myTextbox1.Text = Info.Naming.ReturnDomainNamePlusSamAccountName
            Info.Form.FormRemoteSam = New FormRemoteSam(Info.ComputerItem.Checker)
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs only after NotState has resolved ComputerItem for non-empty text, so ComputerItem is
    ''' set here. Aborts when Checker(True, False) is False.
    ''' </summary>
    Private Function TextNotEmpty() As Boolean
        If Info.Form.myTextbox1.Text = String.Empty Then
            Exit Function
        End If

        If Not Info.ComputerItem.Checker(True, False) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' A domain controller is refused: a message naming the computer is shown and validation
    ''' aborts.
    ''' </summary>
    Private Function State() As Boolean

        If Info.Form.myTextbox1.Text = String.Empty Then
            Exit Function
        End If

        If Not Info.ComputerItem.Checker.IsDomainController Then
            Exit Function
        End If

        Call New MessageAsker(Info.Form).AskMessageBox(InterfaceStrings.strFrInterfaceMemyInfoComputerItemCheckerComputer(Info.ComputerItem.Checker.Computer), _
                InterfaceStrings2.strFrInterfaceInformation)
        Return True

    End Function


    ''' <summary>
    ''' InheritedLitem and InheritedDomain are read once from the form when the structure is built.
    ''' </summary>
    Private Structure InfoData
        Public Form As FormSecond
        Public InheritedLitem As myListViewItem
        Public ComputerItem As myListViewItem
        Public Naming As Naming
        Public arrLocalItems As ArrayList
        Public arrDomainItems As ArrayList
        Public AddDomain As AddDomain
        Public InheritedDomain As AddDomain

        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
            InheritedLitem = Form.InheritedItem
            InheritedDomain = InheritedLitem.AddDomain
        End Sub
    End Structure

End Class
End Namespace
