' Creates a new directory object under a given parent path from an edit grid or a list item, then
' brings that UI object and the app caches in line with what was written. Each constructor fills
' one WorkingSet with the entered values and opens the parent entry at once. CreateFromGrid and
' CreateFromItem then run the same sequence: restriction check, input checks, creation, UI
' adjustment, cache messages, output, disposal. The Create* methods and the per-category helpers
' each return early unless sw.ObjCategory equals their own StringTableTwo constant, so only the
' matching helpers do anything. All helpers share the sw field, and the post-create steps read
' sw.ObjChild, which is only set once creation has succeeded.
Option Explicit On
Option Strict On
Imports System.DirectoryServices
Imports Localization
Namespace AducPlus
Public Class ADCreate
#Region "Structs"
    ''' <summary>
    ''' Holds every value one creation needs: the source UI object, the parent connection, the
    ''' created child and the entered names. Because it is a Structure, each ByVal parameter of this
    ''' type is a copy, but the DirectoryEntry and UI references inside it still point at the same
    ''' objects.
    ''' </summary>
    Public Structure WorkingSet

        Dim lItem As myListViewItem
        Dim dGridView As myDataGridView
        Dim DomainClass As AddDomain
        Dim Conn As DirectoryEntry
        Dim ObjChild As DirectoryEntry
        Dim ObjCategory As String
        Dim Root As String
        Dim IsMessage As Boolean
        Dim IsToOutputBox As Boolean
        Dim Name As String
        Dim Password As String
        Dim ReEnterPassword As String
        Dim UserLogonName As String
        Dim UserPrincipalName As String
        Dim UserLogonNameSuffix As String
        Dim SamAccountName As String

        ''' <summary>
        ''' Grid variant: every value comes from a grid row keyed by its localized label, and the
        ''' re-entered password is read from its own row.
        ''' </summary>
        Public Sub New(ByVal sDataGrid As myDataGridView, ByVal strMotherAdPath As String)

            dGridView = sDataGrid
            Root = strMotherAdPath
            DomainClass = sDataGrid.AddDomain
            ObjCategory = sDataGrid.ObjCategory
            Name = sDataGrid.GetValue(LocalizedStrings.strFrAdName)
            Password = sDataGrid.GetValue(LocalizedStrings.strFrPassword)
            ReEnterPassword = sDataGrid.GetValue(LocalizedStrings.strFrReEnterPassword)
            SamAccountName = sDataGrid.GetValue(LocalizedStrings.strFrSamAccountName)
            UserLogonName = sDataGrid.GetValue(LocalizedStrings.strFrUserLogonName)
            UserLogonNameSuffix = sDataGrid.GetValue(LocalizedStrings.strFrUserLogonNameSuffix)
            ' The principal name is plain concatenation with no separator added, so a logon name
            ' "abc" and a suffix "xyz" give "abcxyz"; any separator must already be part of the
            ' suffix.
            UserPrincipalName = UserLogonName + UserLogonNameSuffix
            ' The parent entry is bound here, at construction, so even a run that stops early
            ' holds an open entry that DisposeEntries has to release.
            Conn = GetEntry(Root)
        End Sub
        ''' <summary>
        ''' List-item variant: the name comes from the item text, and both password fields are read
        ''' from the same sub-item, so they always hold equal values.
        ''' </summary>
        Public Sub New(ByVal slItem As myListViewItem, ByVal strMotherAdPath As String, ByVal sIsMessage As Boolean, ByVal sIsToOutputBox As Boolean)

            lItem = slItem
            Root = strMotherAdPath
            IsMessage = sIsMessage
            IsToOutputBox = sIsToOutputBox
            DomainClass = slItem.AddDomain
            ObjCategory = slItem.ObjCategory
            Name = slItem.Text
            Password = slItem.GetValue(LocalizedStrings.strFrPassword)
            ReEnterPassword = slItem.GetValue(LocalizedStrings.strFrPassword)
            SamAccountName = New GetVar(slItem).SamAccountName
            UserLogonName = New GetVar(slItem).UserLogonName
            UserLogonNameSuffix = New GetVar(slItem).Suffix
            UserPrincipalName = UserLogonName + UserLogonNameSuffix
            Conn = GetEntry(Root)

        End Sub
    End Structure
#End Region
#Region "Fields"
    ''' <summary>
    ''' Single working set shared by every method; the Create* methods assign its ObjChild directly,
    ''' so later steps can read the new child from it.
    ''' </summary>
    Private sw As WorkingSet
    Public Sub New(ByVal sDataGrid As myDataGridView, ByVal strMotherAdPath As String)
        sw = New WorkingSet(sDataGrid, strMotherAdPath)
    End Sub
    ''' <summary>
    ''' sIsToOutputBox is passed to the Exits checks and to the password failure report; in the
    ''' shown code IsMessage is stored and not read again.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem, ByVal strMotherAdPath As String, ByVal sIsMessage As Boolean, Optional ByVal sIsToOutputBox As Boolean = False)
        sw = New WorkingSet(slItem, strMotherAdPath, sIsMessage, sIsToOutputBox)
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Returns True only after the full grid sequence has run; each early Exit Function returns the
    ''' default False after releasing the entries.
    ''' </summary>
    Public Function CreateFromGrid() As Boolean

        If IsRestricted() Then DisposeEntries(sw) : Exit Function
        If PassesUserExits(sw) = False Then DisposeEntries(sw) : Exit Function
        ' The password is read again from the grid row here, before RemovePasswordRows deletes
        ' that row.
        If FailsToCreate(sw.dGridView.GetValue(LocalizedStrings.strFrPassword)) Then DisposeEntries(sw) : Exit Function
        'as properties
        SetGridIdentity(sw)
        ' Runs after creation because it writes to and commits sw.ObjChild.
        SetComputerPrimaryGroup(sw, sw.dGridView)
        'adjust properties
        InsertUserPrimaryGroupRow(sw)
        InsertComputerPrimaryGroupRow(sw)
        RemovePasswordRows(sw)
        'make it real-time properties to be able to rename:
        SetLockedOutRealTime()
        ' Every row, including the primary-group rows inserted just before, gets the new child's
        ' path.
        SetRowsAdsPath(sw)
        'do adds
        SetGridDefaults(sw.dGridView)
        'need do before domain.rename:
        SetInheritedItem(sw)
        'message
        AddMessages(sw)
        'output
        WriteOutputMessage(sw)
        'dispose
        DisposeEntries(sw)

        Return True
        '------------------------
    End Function
    ''' <summary>
    ''' Same gate sequence as CreateFromGrid, but the item is only given its identity, primary group
    ''' and cached defaults, with no row or form adjustments.
    ''' </summary>
    Public Function CreateFromItem() As Boolean

        If IsRestricted() Then DisposeEntries(sw) : Exit Function
        If PassesUserExits(sw) = False Then DisposeEntries(sw) : Exit Function
        ' The password has to be taken before RemovePasswordSubItem deletes the sub-item it is
        ' read from.
        If FailsToCreate(sw.lItem.GetValue(LocalizedStrings.strFrPassword)) Then DisposeEntries(sw) : Exit Function
        'as properties
        RemovePasswordSubItem(sw.lItem)
        SetItemIdentity(sw)
        'as properties
        SetComputerPrimaryGroup(sw, sw.lItem)
        SetItemDefaults(sw.lItem)
        'message
        AddMessages(sw)
        'output
        WriteOutputMessage(sw)
        'dispose
        DisposeEntries(sw)

        Return True
        '------------------------
    End Function
#End Region
#Region "Create user, group, others... class in root"
    ''' <summary>
    ''' Returns False without touching the directory unless the category equals
    ''' StringTableTwo.Message02. An exception is reported through ErrControl, and the function then
    ''' ends with the default False.
    ''' </summary>
    Private Function CreateUser(ByVal b As String) As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Function

            ' The relative name is the lower-case CN prefix plus the escaped name; the class
            ' passed to Add is the category string itself.
            sw.ObjChild = sw.Conn.Children.Add(StringResources2.CnPrefixLower + EscapeName(sw.Name), sw.ObjCategory)
            'set required properties
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrSamAccountName).PropName).Value = sw.SamAccountName
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrUserPrincipalName).PropName).Value = sw.UserPrincipalName
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = 544

            ' The object is committed before the password is set, because SetPassword binds a
            ' separate entry to the child's path, so the object must already exist in the
            ' directory.
            sw.ObjChild.CommitChanges()
            ' If the password cannot be set, SetPassword has already deleted the child, so
            ' returning False here lets FailsToCreate report a failure.
            If SetPassword(b) = False Then Exit Function
            Return True

        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' Same pattern as CreateUser for the StringTableTwo.Message06 category, but the relative name
    ''' uses the OU prefix and no extra attributes are set before commit.
    ''' </summary>
    Private Function CreateUnit() As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message06 Then Exit Function

            sw.ObjChild = sw.Conn.Children.Add(StringResources2.OuPrefix + EscapeName(sw.Name), sw.ObjCategory)
            'commit
            sw.ObjChild.CommitChanges()
            Return True


        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' For the StringTableTwo.Message04 category: it sets the account name and the account-control
    ''' value in the same commit that creates the object.
    ''' </summary>
    Private Function CreateComputer() As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message04 Then Exit Function

            sw.ObjChild = sw.Conn.Children.Add(StringResources2.CnPrefixLower + EscapeName(sw.Name), sw.ObjCategory)
            'set MANDATORY properties not within Schema.MandatoryProperties
            'AD calculates them automatically, but ADSI does not
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrSamAccountName).PropName).Value = sw.SamAccountName
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = 4128

            sw.ObjChild.CommitChanges()
            Return True


        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' For the StringTableTwo.Message03 category: it writes the account name and the group-type
    ''' value before the first commit.
    ''' </summary>
    Private Function CreateGroup() As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message03 Then Exit Function

            sw.ObjChild = sw.Conn.Children.Add(StringResources2.CnPrefixLower + EscapeName(sw.Name), sw.ObjCategory)
            'set MANDATORY properties not within Schema.MandatoryProperties
            'AD calculates them automatically, but ADSI does not
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrSamAccountName).PropName).Value = sw.SamAccountName
            sw.ObjChild.Properties(New AddProp(LocalizedStrings.strFrGroupType).PropName).Value = -2147483646

            sw.ObjChild.CommitChanges()
            Return True


        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' Creates the object with only its relative name for the StringTableTwo.Message08 category;
    ''' CreateCategory05Object below does the same for Message05.
    ''' </summary>
    Private Function CreateCategory08Object() As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message08 Then Exit Function

            sw.ObjChild = sw.Conn.Children.Add(StringResources2.CnPrefixLower + EscapeName(sw.Name), sw.ObjCategory)
            'commit
            sw.ObjChild.CommitChanges()
            Return True


        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    Private Function CreateCategory05Object() As Boolean

        Try

            If sw.ObjCategory <> StringTableTwo.Message05 Then Exit Function

            sw.ObjChild = sw.Conn.Children.Add(StringResources2.CnPrefixLower + EscapeName(sw.Name), sw.ObjCategory)
            'commit
            sw.ObjChild.CommitChanges()
            Return True


        Catch ex As Exception

            Dim cErr As New ErrControl(ex)
            cErr.FormErCon()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' Replaces every Separators.iyv with StringResources2.EscapedComma and every Separators.iyx
    ''' with StringResources2.EscapedEquals, so these characters in the entered name are not read as
    ''' syntax of the relative name.
    ''' </summary>
    Private Function EscapeName(ByVal b As String) As String

        b = b.Replace(Separators.iyv, StringResources2.EscapedComma)

        b = b.Replace(Separators.iyx, StringResources2.EscapedEquals)

        Return b
        '------------------------
    End Function
#End Region
#Region "Password"
    ''' <summary>
    ''' Returns True only when the password call and its commit succeed. On any exception the dummy
    ''' object is reset, the half-created child is removed and a password failure is reported, and
    ''' the function returns False.
    ''' </summary>
    Private Function SetPassword(ByVal b As String) As Boolean

        Dim childEntry As DirectoryEntry = Nothing
        Dim ex As Exception

        Try

            If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Function

            'set password
            childEntry = GetEntry(sw.ObjChild.Path)
            ' Invokes the directory method whose name AddProp gives for the password label, with
            ' the plain password as its single argument.
            childEntry.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, New Object() {b})
            childEntry.CommitChanges()
            Return True

        Catch ex

            ' The dummy reset runs before the child is removed.
            ResetDummyObject()
            RemoveFailedChild()
            Exits.PasswordRequirementsFailure(sw.IsToOutputBox)

        Finally

            If childEntry IsNot Nothing Then childEntry.Dispose()

        End Try

        '------------------------
    End Function
    ''' <summary>
    ''' Looks up the object whose name label equals Labels.p in the domain; if none exists it
    ''' returns, otherwise it hands the found item to ADChange.SetDummyObject.
    ''' </summary>
    Private Sub ResetDummyObject()

        If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Sub

        Dim addFind As New ADFind(sw.DomainClass.LdapDom, String.Empty, LocalizedStrings.strFrAdName, Labels.p, False, False)
        If addFind.FindOneCheckExists() = False Then Exit Sub

        'the dummy MUST exists prior to calling this line
        Dim objfind As New ADFind(sw.DomainClass.LdapDom, String.Empty, LocalizedStrings.strFrAdName, Labels.p, False, False)
        Dim change As New ADChange(objfind.FindOneRetItem(), True)
        change.SetDummyObject()

        '--------------------
    End Sub
    ''' <summary>
    ''' The failed child is first renamed to the CN prefix plus Labels.p, then removed from the
    ''' parent's children, and the removal is committed on the parent.
    ''' </summary>
    Private Sub RemoveFailedChild()

        sw.ObjChild.Rename(StringResources2.CnPrefixLower + Labels.p)
        sw.Conn.Children.Remove(sw.ObjChild)
        sw.Conn.CommitChanges()

        '--------------------
    End Sub
#End Region
#Region "Make it real-time properties to be able to rename"
    ''' <summary>
    ''' Only for the StringTableTwo.Message02 category: it changes just the first row whose
    ''' identifier is the locked-out label, giving it ConfigTexts.ConfigTextSeven as its cached
    ''' value and clearing its check box in column 1.
    ''' </summary>
    Private Sub SetLockedOutRealTime()

        If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Sub

        'set property to real time property
        Dim drow As myDataGridViewRow
        For Each drow In sw.dGridView.Rows

            'set
            If drow.PropData.Identifier <> LocalizedStrings.strFrLockedout Then Continue For
            drow.CachedValue = ConfigTexts.ConfigTextSeven
            CType(drow.Cells(1), myDataGridViewCheckBoxCell).Value = False

            Exit For
        Next

        '--------------------
    End Sub
#End Region
#Region "as properties"
    Private Sub RemovePasswordSubItem(ByVal b As myListViewItem)

        'not admissible for writing as an attribute
        b.RemoveSubItem(LocalizedStrings.strFrPassword)

        '------------------------
    End Sub
    ''' <summary>
    ''' Points the grid at the new object; AdsPath is read later by SetInheritedItem, so this must
    ''' run first.
    ''' </summary>
    Private Sub SetGridIdentity(ByVal b As WorkingSet)

        b.dGridView.Text = b.Name
        b.dGridView.CachedValue = b.Name
        b.dGridView.AdsPath = b.ObjChild.Path
        b.dGridView.ObjCategory = b.ObjCategory

        '------------------------
    End Sub
    ''' <summary>
    ''' Gives the list item the identity that later refreshes need: text, cached value, live and
    ''' cached paths, domain and category.
    ''' </summary>
    Private Sub SetItemIdentity(ByVal b As WorkingSet)

        'required, sortname, cached, adspath, cachedadspath
        'required  for cachedvalue
        b.lItem.Text = b.Name
        b.lItem.CachedValue = b.Name
        'required for refresh
        b.lItem.AdsPath = b.ObjChild.Path
        b.lItem.CachedAdsPath = b.ObjChild.Path
        'required for refresh
        b.lItem.AddDomain = b.DomainClass
        'required object category
        b.lItem.ObjCategory = b.ObjCategory

        '------------------------
    End Sub
    ''' <summary>
    ''' Active Directory only accepts a primary group that the object already belongs to, so the
    ''' Domain Computers membership is added first, then that group's token is written and
    ''' committed, and finally the Domain Users membership is removed.
    ''' </summary>
    Private Shared Sub SetComputerPrimaryGroup(ByVal b As WorkingSet, ByVal c As myDataGridView)

        'relationship
        If b.ObjCategory <> StringTableTwo.Message04 Then Exit Sub

        'add memberof:
        Dim pLitem As myListViewItem = c.AsItem()
        ' The grid is turned into a list item so the same ADMembership path as the item overload
        ' can be used.
        Dim memberShipClass As New ADMembership(pLitem, False, True)
        memberShipClass.AddValue(LocalizedStrings.strFrAdMemberOf, pLitem.AddDomain.DomainComputers.DomainPlusName)

        'set relationship:
        b.ObjChild.Properties(New AddProp(LocalizedStrings.strFrPrimaryGroup).PropName).Value = b.DomainClass.DomainComputers.PrimaryGroupToken
        b.ObjChild.CommitChanges()

        'remove memberof:
        memberShipClass = New ADMembership(pLitem, False, True)
        memberShipClass.RemoveValue(LocalizedStrings.strFrAdMemberOf, pLitem.AddDomain.DomainUsers.DomainPlusName)

        '--------------------
    End Sub
    Private Shared Sub SetComputerPrimaryGroup(ByVal b As WorkingSet, ByVal c As myListViewItem)

        'relationship
        If b.ObjCategory <> StringTableTwo.Message04 Then Exit Sub

        'add memberof:
        Dim memberShipClass As New ADMembership(c, False, True)
        memberShipClass.AddValue(LocalizedStrings.strFrAdMemberOf, c.AddDomain.DomainComputers.DomainPlusName)
        'set relationship:
        b.ObjChild.Properties(New AddProp(LocalizedStrings.strFrPrimaryGroup).PropName).Value = b.DomainClass.DomainComputers.PrimaryGroupToken
        b.ObjChild.CommitChanges()
        'remove memberof:
        memberShipClass = New ADMembership(c, False, True)
        memberShipClass.RemoveValue(LocalizedStrings.strFrAdMemberOf, c.AddDomain.DomainUsers.DomainPlusName)

        '--------------------
    End Sub
#End Region
#Region "public sub & functions"
    ''' <summary>
    ''' Adds a primary-group row directly below the first member-of row, with the Domain Users name;
    ''' if no member-of row exists, no row is added.
    ''' </summary>
    Private Shared Sub InsertUserPrimaryGroupRow(ByVal b As WorkingSet)

        If b.ObjCategory <> StringTableTwo.Message02 Then Exit Sub

        Dim drow As myDataGridViewRow

        For Each drow In b.dGridView.Rows

            'insert:
            'keep out relationship for further adjustment
            If drow.PropData.Identifier <> LocalizedStrings.strFrAdMemberOf Then Continue For
            ' Inserting at Index + 1 places the new row right after the matched row.
            b.dGridView.Rows.Insert(drow.Index + 1, New myDataGridViewRow(b.dGridView, b.DomainClass.DomainUsers.Name, LocalizedStrings.strFrPrimaryGroup))

            ' Leaving the loop right after the insert means enumeration never continues over the
            ' collection it just changed.
            Exit For
        Next

        '--------------------
    End Sub
    ''' <summary>
    ''' Same as InsertUserPrimaryGroupRow for the StringTableTwo.Message04 category, using the
    ''' Domain Computers name.
    ''' </summary>
    Private Shared Sub InsertComputerPrimaryGroupRow(ByVal b As WorkingSet)

        'ditto comp
        If b.ObjCategory <> StringTableTwo.Message04 Then Exit Sub

        Dim drow As myDataGridViewRow

        For Each drow In b.dGridView.Rows

            'insert:
            'keep out relationship for further adjustment
            If drow.PropData.Identifier <> LocalizedStrings.strFrAdMemberOf Then Continue For
            b.dGridView.Rows.Insert(drow.Index + 1, New myDataGridViewRow(b.dGridView, b.DomainClass.DomainComputers.Name, LocalizedStrings.strFrPrimaryGroup))

            Exit For
        Next

        '--------------------
    End Sub
    ''' <summary>
    ''' Only for the StringTableTwo.Message02 category: it removes both the password row and the
    ''' re-entered password row once the object exists.
    ''' </summary>
    Private Shared Sub RemovePasswordRows(ByVal b As WorkingSet)

        'the object is created, therefore must remove the cruft
        If b.ObjCategory <> StringTableTwo.Message02 Then Exit Sub

        'remove the property
        b.dGridView.RemoveRow(LocalizedStrings.strFrPassword)
        b.dGridView.RemoveRow(LocalizedStrings.strFrReEnterPassword)

        '------------------------
    End Sub
    ''' <summary>
    ''' Gives every row the same child path, so later actions on a row address the new object.
    ''' </summary>
    Private Shared Sub SetRowsAdsPath(ByVal b As WorkingSet)

        Dim drow As myDataGridViewRow

        For Each drow In b.dGridView.Rows

            drow.AdsPath = b.ObjChild.Path

        Next

        '------------------------
    End Sub
    ''' <summary>
    ''' Needs the grid's AdsPath from SetGridIdentity. It reloads the object as a list item, makes
    ''' it the form's inherited item and puts it first in the inherited item list.
    ''' </summary>
    Private Shared Sub SetInheritedItem(ByVal b As WorkingSet)

        'need do before dGridView.rename
        Dim sEntry As New ADEntry(b.dGridView.AdsPath)
        Dim lItem As myListViewItem = sEntry.RetItem()
        b.dGridView.Form.InheritedItem = lItem
        b.dGridView.Form.InheritedarrLitems.Insert(0, lItem)

        '------------------------
    End Sub
    ''' <summary>
    ''' Calls every category's defaults; each one returns early unless its category matches, so in
    ''' effect only one of them writes.
    ''' </summary>
    Private Sub SetGridDefaults(ByVal b As myDataGridView)

        SetUnitDefaults(b)
        SetUserDefaults(b)
        SetComputerDefaults(b)
        SetGroupDefaults(b)
        SetCategory05Defaults(b)

        '------------------------
    End Sub
    Private Sub SetItemDefaults(ByVal b As myListViewItem)

        SetUserDefaults(b)
        SetComputerDefaults(b)
        SetGroupDefaults(b)
        SetCategory05Defaults(b)

        '------------------------
    End Sub
#End Region
#Region "SetDefault Values"
    ''' <summary>
    ''' These Set*Defaults functions write cached values and never assign a return value, so each
    ''' returns the default False.
    ''' </summary>
    Private Function SetUnitDefaults(ByVal b As myDataGridView) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message06 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)

        '------------------------
    End Function
    Private Function SetUserDefaults(ByVal b As myDataGridView) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)
        b.SetCachedValue(LocalizedStrings.strFrUserLogonName, sw.UserLogonName)
        b.SetCachedValue(LocalizedStrings.strFrUserLogonNameSuffix, sw.UserLogonNameSuffix)

        '------------------------
    End Function
    Private Function SetUserDefaults(ByVal b As myListViewItem) As Boolean

        'set user mandatory properties
        If sw.ObjCategory <> StringTableTwo.Message02 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)
        b.SetCachedValue(LocalizedStrings.strFrUserLogonName, sw.UserLogonName)
        b.SetCachedValue(LocalizedStrings.strFrUserLogonNameSuffix, sw.UserLogonNameSuffix)
        b.SetCachedValue(LocalizedStrings.strFrUserPrincipalName, sw.UserPrincipalName)

        '------------------------
    End Function
    Private Function SetComputerDefaults(ByVal b As myDataGridView) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message04 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)

        '------------------------
    End Function
    Private Function SetComputerDefaults(ByVal b As myListViewItem) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message04 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)

        '------------------------
    End Function
    Private Function SetGroupDefaults(ByVal b As myDataGridView) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message03 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)

        '------------------------
    End Function
    Private Function SetGroupDefaults(ByVal b As myListViewItem) As Boolean

        'set group mandatory properties
        If sw.ObjCategory <> StringTableTwo.Message03 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)
        b.SetCachedValue(LocalizedStrings.strFrSamAccountName, sw.SamAccountName)

        '------------------------
    End Function
    Private Function SetCategory05Defaults(ByVal b As myDataGridView) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message05 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)

        '------------------------
    End Function
    Private Function SetCategory05Defaults(ByVal b As myListViewItem) As Boolean

        If sw.ObjCategory <> StringTableTwo.Message05 Then Exit Function
        b.SetCachedValue(LocalizedStrings.strFrAdName, sw.Name)

        '------------------------
    End Function
#End Region
#Region "add messaging, add to environment variable, write to outputbox"
    ''' <summary>
    ''' Queues one creation entry and then the attribute entries for the matching category in
    ''' ListCaches.Cache2.
    ''' </summary>
    Private Shared Sub AddMessages(ByVal b As WorkingSet)

        AddChildMessage(b)
        AddUserAttributeMessages(b)
        AddComputerAttributeMessages(b)
        AddGroupAttributeMessages(b)

        '------------------------
    End Sub
    ''' <summary>
    ''' Both the old and the new path are the child's path, because a newly created object has no
    ''' earlier path.
    ''' </summary>
    Private Shared Sub AddChildMessage(ByVal b As WorkingSet)

        'adname
        Dim ChildMessages As New AddAdjust(New AddProp(LocalizedStrings.strFrAdName), b.Name)
        ChildMessages.CachedValue = b.Name
        ChildMessages.AdsPath = b.ObjChild.Path
        ChildMessages.NewAdsPath = b.ObjChild.Path
        ' The parent path is the connection the child was added under.
        ChildMessages.ParentAdsPath = b.Conn.Path
        'icon
        ChildMessages.ImageKey = b.ObjCategory + SecondaryStrings.Text001
        'true
        ChildMessages.IsCreated = True
        'add
        ListCaches.Cache2.Add(ChildMessages)

        '--------------------
    End Sub
    ''' <summary>
    ''' Queues the primary group and member-of values for the StringTableTwo.Message02 category;
    ''' member-of is written as the domain name, Separators.iyw, and the Domain Users name.
    ''' </summary>
    Private Shared Sub AddUserAttributeMessages(ByVal b As WorkingSet)

        If b.ObjCategory <> StringTableTwo.Message02 Then Exit Sub

        'reader filled primary group
        AddAttributeMessage(b.ObjChild.Path, LocalizedStrings.strFrPrimaryGroup, b.Conn.Path, b.DomainClass.DomainUsers.Name)

        'reader filled member of (for attribute only)
        AddAttributeMessage(b.ObjChild.Path, LocalizedStrings.strFrAdMemberOf, b.Conn.Path, b.DomainClass.DomainName + Separators.iyw + b.DomainClass.DomainUsers.Name)

        '--------------------
    End Sub
    Private Shared Sub AddComputerAttributeMessages(ByVal b As WorkingSet)

        'computer add primary group
        If b.ObjCategory <> StringTableTwo.Message04 Then Exit Sub

        'reader filled primary group
        AddAttributeMessage(b.ObjChild.Path, LocalizedStrings.strFrPrimaryGroup, b.Conn.Path, b.DomainClass.DomainComputers.Name)

        'reader filled member of (for attribute only)
        AddAttributeMessage(b.ObjChild.Path, LocalizedStrings.strFrAdMemberOf, b.Conn.Path, b.DomainClass.DomainName + Separators.iyw + b.DomainClass.DomainComputers.Name)
        '------------------------

    End Sub
    Private Shared Sub AddGroupAttributeMessages(ByVal b As WorkingSet)

        If b.ObjCategory <> StringTableTwo.Message03 Then Exit Sub

        AddAttributeMessage(b.ObjChild.Path, LocalizedStrings.strFrGroupType, b.Conn.Path, Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal)

        '------------------------
    End Sub
    ''' <summary>
    ''' The strNewAdsPath argument is stored as ParentAdsPath, and every caller passes the parent
    ''' connection's path here.
    ''' </summary>
    Private Shared Sub AddAttributeMessage(ByVal adspath As String, ByVal strIdent As String, ByVal strNewAdsPath As String, ByVal strNewValue As String)

        Dim ChildMessages As New AddAdjust(New AddProp(strIdent), strNewValue)
        ChildMessages.AdsPath = adspath
        ChildMessages.ParentAdsPath = strNewAdsPath
        ChildMessages.IsAttribute = True
        ListCaches.Cache2.Add(ChildMessages)

        '--------------------
    End Sub
    ''' <summary>
    ''' Hands the object name, parent path, category and DNS domain to Messaging to record the
    ''' creation.
    ''' </summary>
    Private Shared Sub WriteOutputMessage(ByVal b As WorkingSet)

        Dim messaging As New Messaging(String.Empty, b.Name, b.Root, String.Empty, b.ObjCategory, StringTableOne.Text06, b.DomainClass.DnsDomain)
        messaging.DoAddMessage()

        '--------------------
    End Sub
    ''' <summary>
    ''' Swaps the lower-case LDAP prefix for StringResources2.LdapPrefix. Because the user name and
    ''' password are Nothing, the bind uses the current process credentials with the configured
    ''' authentication type.
    ''' </summary>
    Private Shared Function GetEntry(ByVal b As String) As DirectoryEntry

        Return New DirectoryEntry(b.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)

        '------------------------
    End Function
    ''' <summary>
    ''' Closes and disposes the parent entry and, when creation got that far, the child. The copy
    ''' passed in shares the same entry objects as sw, so they are released for sw too.
    ''' </summary>
    Private Shared Sub DisposeEntries(ByVal b As WorkingSet)

        'dispose
        If b.Conn IsNot Nothing Then b.Conn.Close()
        If b.Conn IsNot Nothing Then b.Conn.Dispose()
        If b.ObjChild IsNot Nothing Then b.ObjChild.Close()
        If b.ObjChild IsNot Nothing Then b.ObjChild.Dispose()

        '------------------------
    End Sub
#End Region
#Region "user exit"
    ''' <summary>
    ''' Runs the checks in order and stops at the first one that returns True, and then the function
    ''' returns the default False. Many checks take ObjCategory, so each check decides for itself
    ''' whether it applies to the category.
    ''' </summary>
    Private Shared Function PassesUserExits(ByVal b As WorkingSet) As Boolean

        If Exits.ExitOnAdNameIsEmpty(b.Name, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnSamAccountNameIsEmpty(b.SamAccountName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnSamAccountNameIsTooLong(b.SamAccountName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        ' The name check uses the parent connection's path, so this check needs Conn from the
        ' constructor.
        If Exits.ExitOnAdNameExists(b.Name, b.Conn.Path, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnSamAccountNameExists(b.SamAccountName, b.ObjCategory, b.DomainClass.LdapDom, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnUserLogonNameProhibit(b.SamAccountName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnSamProhibitedSymbol(b.SamAccountName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnPassword(b.ObjCategory, b.Password, b.ReEnterPassword, b.DomainClass, b.IsToOutputBox) Then Exit Function
        '------------------------
        If Exits.ExitOnUserLogonNameIsEmpty(b.UserLogonName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnUserPrincipalNameIsEmpty(b.UserPrincipalName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnUPNsuffixWrongValue(b.Name, b.UserLogonNameSuffix, b.ObjCategory, b.DomainClass, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnUserLogonNameProhibit(b.UserLogonName, b.ObjCategory, b.IsToOutputBox) Then Exit Function
        If Exits.ExitOnUPNExists(b.UserPrincipalName, b.ObjCategory, b.DomainClass.LdapDom, b.IsToOutputBox) Then Exit Function

        ' Reached only when no check stopped creation.
        Return True

        '------------------------
    End Function
#End Region
#Region "user exit..."
    ''' <summary>
    ''' Tries the creators in turn and stops at the first one that returns True. It returns True,
    ''' meaning failure, when none succeeded: the category matched none of them, or the matching one
    ''' failed.
    ''' </summary>
    Private Function FailsToCreate(ByVal b As String) As Boolean

        'user exit
        If CreateUser(b) Then Exit Function
        If CreateUnit() Then Exit Function
        If CreateComputer() Then Exit Function
        If CreateGroup() Then Exit Function
        If CreateCategory08Object() Then Exit Function
        If CreateCategory05Object() Then Exit Function

        Return True


        '------------------------
    End Function
#End Region
    ''' <summary>
    ''' Returns False when the app is not restricted for the parent path. Otherwise it writes a
    ''' message naming the path and the current profile name to the output box and returns True.
    ''' </summary>
    Private Function IsRestricted() As Boolean

        'determine if this app was restricted
        If New AppIsRestricted(sw.Root).GetIsRestricted() = False Then Exit Function
        Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectscannotbecreatedinduetoaccessrestrictionswhichhavebeensetbyprofile(sw.Root, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
        Return True

        '------------------------
    End Function
End Class
End Namespace
