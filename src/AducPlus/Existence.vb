' Looks up one list item in Active Directory, first among live objects and then among deleted
' ones. It shows any match in a FormSecond dialog opened over the asking form. CheckItem runs a
' fixed sequence of stages that share the itemData structure, and each stage exits at once when
' boolFound is already True, so the first successful search wins. Deleted objects are searched
' only for domain admins, and only deleted hits can be restored from the dialog.
Namespace AducPlus
Public Class Existence
    ''' <summary>
    ''' Owner of every dialog and message box raised here; its cursor is set back to Default before
    ''' each result dialog opens.
    ''' </summary>
    Private askingForm As FormSecond

    ''' <summary>
    ''' Holds the state for one check: the text to look up, the domain to search (Nothing means
    ''' every known domain), whether a match was found, and which identifier attribute matched.
    ''' </summary>
    Structure Data
        Public ItemText As String
        Public AddDomain As AddDomain
        Public boolFound As Boolean
        Public Identifier As String

        Public Sub New(ByVal slItem As myListViewItem)
            Me.AddDomain = slItem.AddDomain
            Me.ItemText = slItem.Text
        End Sub
    End Structure

    Private itemData As Data
    Public Sub New(ByVal sAskingForm As FormSecond)
        askingForm = sAskingForm
    End Sub
    ''' <summary>
    ''' Searches slItem as an active object first, then as a deleted one, and reports when it is
    ''' neither.
    ''' </summary>
    Public Sub CheckItem(ByVal slItem As myListViewItem)
        ' A new Data resets boolFound to False and Identifier to Nothing, so each item starts
        ' clean; this order of stages makes an active match take precedence over a deleted one.
        itemData = New Data(slItem)
        SearchActive()
        SearchDeleted()
        ReportNotFound()
    End Sub
    Private Sub SearchActive()
        If itemData.boolFound = True Then Exit Sub
        ' Identifiers are tried as strFrObjectSID, then strFrAdName, then strFrSamAccountName;
        ' after a hit, later calls exit at once, so Identifier keeps the first attribute that
        ' matched.
        SearchIdentifier(Localization.LocalizedStrings.strFrObjectSID, False)
        SearchIdentifier(Localization.LocalizedStrings.strFrAdName, False)
        SearchIdentifier(Localization.LocalizedStrings.strFrSamAccountName, False)

        ShowActive()
    End Sub
    Private Sub SearchDeleted()
        If itemData.boolFound = True Then Exit Sub
        ' NotDomainAdmin returns True for users outside domain admins, so those users never reach
        ' the deleted search.
        If NotDomainAdmin() = True Then Exit Sub
        ' These are the same three identifiers as the active search, but True goes in as the fifth
        ' ADFind argument, the same flag ShowDeleted uses when listing the hit.
        SearchIdentifier(Localization.LocalizedStrings.strFrObjectSID, True)
        SearchIdentifier(Localization.LocalizedStrings.strFrAdName, True)
        SearchIdentifier(Localization.LocalizedStrings.strFrSamAccountName, True)

        ShowDeleted()
    End Sub
    ''' <summary>
    ''' Only one of the two calls does any work: SearchKnownDomain needs itemData.AddDomain to be
    ''' set, and SearchAllDomains needs it to be Nothing.
    ''' </summary>
    Private Sub SearchIdentifier(ByVal strIdentifier As String, ByVal boolSid As Boolean)
        SearchKnownDomain(strIdentifier, boolSid)
        SearchAllDomains(strIdentifier, boolSid)
    End Sub
    Private Sub SearchKnownDomain(ByVal strIdentifier As String, ByVal boolSid As Boolean)
        If itemData.boolFound = True Then Exit Sub

        If itemData.AddDomain Is Nothing Then Exit Sub

        Dim myFind As New ADFind(itemData.AddDomain.LdapDom, _
                                    String.Empty, _
                                    strIdentifier, _
                                    itemData.ItemText, _
                                    boolSid, _
                                    False _
                                    )

        ' Only an existing match records the identifier; a miss leaves the state as it was for the
        ' next identifier.
        If myFind.FindOneCheckExists = False Then
            Exit Sub
        End If

        itemData.Identifier = strIdentifier
        itemData.boolFound = True
    End Sub
    Private Sub SearchAllDomains(ByVal strIdentifier As String, ByVal boolSid As Boolean)
        If itemData.boolFound = True Then Exit Sub

        If Not itemData.AddDomain Is Nothing Then Exit Sub

        ' Domains are tried in ArrDomains order, and the loop stops at the first hit. That domain
        ' is stored so the Show methods query it directly, and later domains are never checked.
        For Each myDomNetbios As AddDomain In Localization.Helpers.AppHelper.ArrDomains
            Dim myFind As New ADFind(myDomNetbios.LdapDom, _
                                        String.Empty, _
                                        strIdentifier, _
                                        itemData.ItemText, _
                                        boolSid, _
                                        False _
                                        )

            If myFind.FindOneCheckExists Then
                itemData.Identifier = strIdentifier
                itemData.AddDomain = myDomNetbios
                itemData.boolFound = True

                Exit Sub
            End If
        Next
    End Sub
    Private Sub ShowActive()
        If itemData.boolFound = False Then
            Exit Sub
        End If

        ' Repeats the search in the stored domain with the identifier that matched and False as
        ' the fifth ADFind argument, then lists the result in a new modal dialog.
        Dim myFormSec1 As New FormSecond(askingForm)
        myFormSec1.BuildForm(Localization.PrimaryStrings.Text259)

        Dim myFind As New ADFind(itemData.AddDomain.LdapDom, _
                                    String.Empty, _
                                    itemData.Identifier, _
                                    itemData.ItemText, _
                                    False, _
                                    False _
                                    )

        'Add item and levels if necessary
        myFind.FindOneAddItem(myFormSec1.myListView1)

        askingForm.Cursor = Cursors.Default
        Dim myDiagRes As DialogResult = myFormSec1.ShowDialog(askingForm)

        'don't continue if cancel contacted...
        If myDiagRes = DialogResult.Cancel Or _
            myDiagRes = DialogResult.OK Then
            Exit Sub
        End If
    End Sub
    Private Sub ShowDeleted()
        If itemData.boolFound = False Then
            Exit Sub
        End If

        Dim myFormSec1 As New FormSecond(askingForm)
        myFormSec1.BuildForm(Localization.PrimaryStrings.Text253)

        myFormSec1.myButton1.Enabled = False

        Dim myFind As New ADFind(itemData.AddDomain.LdapDom, _
                                    String.Empty, _
                                    itemData.Identifier, _
                                    itemData.ItemText, _
                                    True, _
                                    False _
                                    )

        'Add item and levels if necessary
        myFind.FindOneAddItem(myFormSec1.myListView1)

        askingForm.Cursor = Cursors.Default
        Dim myDiagRes As DialogResult = myFormSec1.ShowDialog(askingForm)

        'don't continue unless OK was chosen
        If myDiagRes <> DialogResult.OK Then
            Exit Sub
        End If

        askingForm.Cursor = Cursors.WaitCursor

        Dim boolResult As Boolean
        ' Restores every item the user selected in the dialog, using one ADChange per item with
        ' the strFrRestoreObject property.
        For Each myItem As myListViewItem In myFormSec1.myListView1.SelectedItems
            Dim myChange As New ADChange(myItem, True)
            boolResult = myChange.Change(myFormSec1, _
                                            New AddProp(Localization.LocalizedStrings.strFrRestoreObject), _
                                            Nothing _
                                            )

        Next
    End Sub
    ''' <summary>
    ''' Runs last, and acts only when boolFound is still False after both searches. It then names
    ''' the known domains from ADDomain().GetDomainsAsString, and any error goes to ErrControl
    ''' instead of propagating.
    ''' </summary>
    Private Sub ReportNotFound()
        Try
            If itemData.boolFound = True Then Exit Sub

            Dim myAsk As New MessageAsker(askingForm)
            myAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveorDeletedobjectinanyoftheknowndomains( _
                                        New ADDomain().GetDomainsAsString _
                                        ), _
                                        Localization.InterfaceStrings2.strFrInterfaceInformation _
                                        )
        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Returns True after telling the user the object was not found as an active object, when
    ''' AppUser is not in domain admins. For members, or when an exception is routed to ErrControl,
    ''' it returns the Function default of False.
    ''' </summary>
    Private Function NotDomainAdmin() As Boolean
        Try
            If Localization.Helpers.AppHelper.AppUser.IsMemberOfDomainAdmins = True Then
            Else
                Dim myAsk As New MessageAsker(askingForm)
                myAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveObjectinanyoftheknowndomains( _
                                                New ADDomain().GetDomainsAsString _
                                                ), _
                                                Localization.InterfaceStrings2.strFrInterfaceInformation _
                                                )
                Return True
            End If

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
            Exit Function
        End Try
    End Function

End Class
End Namespace
