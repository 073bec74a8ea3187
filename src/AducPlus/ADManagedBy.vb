' Moves a directory object's managedBy value and its manager-can-update access between either a
' list view item or a properties grid and the directory. Each entry point first fills the shared
' myInfo with new and cached values and with the IsManagedBy and IsManagerUpdate flags, then sets
' myInfo.ManagedItem, and only then calls the change routines. The guards on those routines are
' keyed to the two flags, so at most one of ChangeManagedBy, ChangeManagerUpdate and ChangeBoth
' does any work. Attribute writes go through ManagedByAddAttributeToOutputBox, access rules are
' built as text by FixAccessrule and applied through ADSec, and every visible result is queued in
' Localization.ListCaches.Cache2. The SIDName field links reading and writing: the new-value
' readers set it, and the add and replace routines later take its distinguished name.
Imports System.Globalization
Imports System.Windows.Forms
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Namespace AducPlus
''' <summary>
''' Applies a managed-by change and a manager-can-update change for the object in myInfo, from either a
''' list item or a properties grid. It writes the attribute, adjusts access rules, and queues list
''' and message updates.
''' </summary>
Public Class ADManagedBy
    ''' <summary>
    ''' Shared change context for one run. Callers supply the source flags, connection and domain,
    ''' and this class writes the read values, the change flags and ManagedItem back into it, so
    ''' every later step depends on the earlier ones having filled it.
    ''' </summary>
    Private myInfo As ADChange.Info
    ''' <summary>
    ''' Set only by GetManagedByNewValue or GetManagedByNewValueFromGrid. ManagedByAddMessage and
    ''' ManagedByAddAndRemoveMessage read its distinguished name, so running a change routine before
    ''' the data read would find it Nothing or holding the name from an earlier call.
    ''' </summary>
    Private SIDName As Naming
    Public Sub New(ByVal sInfo As ADChange.Info)
        myInfo = sInfo
    End Sub
#Region "DO PROPERTIES"
 
    ''' <summary>
    ''' Handles groups, computers and dynamic distribution lists only. The managed item is set, and
    ''' its placeholder text cleared, before the values are read, since those reads use
    ''' myInfo.ManagedItem. The method then dispatches on which of the two subitems the item carries.
    ''' </summary>
    Public Sub DoPropertiesLitem(ByVal slItem As myListViewItem)
        Try
            ' Any other object kind, such as a user, returns here and leaves the item untouched.
            If slItem.IsGroup = False And slItem.IsComputer = False And slItem.IsDynamicDistributionList = False Then
                Exit Sub
            End If
            
            'If SubItem is not created Exit.
            If myInfo.IsFromItem = False Then
                Exit Sub
            End If
            If slItem Is Nothing Then
                Exit Sub
            End If

            ' If there is no desired SubItems Exit.
            If slItem.SubItemExists(Localization.LocalizedStrings.strFrManagedBy) = False AndAlso slItem.SubItemExists(Localization.LocalizedStrings.strFrManagerCanUpdate) = False Then
                Exit Sub
            End If
            
            'GET ITEM
            GetItemFromLitem()
            'GET ITEM END

            'GET DATA From myListViewItem
            GetDataFromLitem()
            'GET DATA From myListViewItem END

            'IF ONLY MANAGED BY SubItem Exists
            If slItem.SubItemExists(Localization.LocalizedStrings.strFrManagedBy) = True AndAlso slItem.SubItemExists(Localization.LocalizedStrings.strFrManagerCanUpdate) = False Then
                ' The new and cached managedBy values are passed in explicitly, while the
                ' manager-can-update values are read from myInfo inside the change routine.
                ChangeManagedBy(myInfo.ManagedByNewValue, myInfo.ManagedByCachedValue)
                Exit Sub
            End If
            'IF ONLY MANAGED BY SubItem Exists END

            'IF ONLY MANAGER UPDATE SubItem Exists
            If slItem.SubItemExists(Localization.LocalizedStrings.strFrManagedBy) = False AndAlso slItem.SubItemExists(Localization.LocalizedStrings.strFrManagerCanUpdate) = True Then
                ' ChangeManagerUpdate still returns without work when myInfo.IsManagedBy is True
                ' or IsManagerUpdate is False, so the presence of a subitem only selects the route
                ' and does not force a write.
                ChangeManagerUpdate()
                Exit Sub
            End If
            'IF ONLY MANAGER UPDATE SubItem Exists END

            'BOTH SubItems EXISTS
            If slItem.SubItemExists(Localization.LocalizedStrings.strFrManagedBy) = True AndAlso slItem.SubItemExists(Localization.LocalizedStrings.strFrManagerCanUpdate) = True Then
                ChangeBoth(myInfo.ManagedByNewValue, myInfo.ManagedByCachedValue)
            End If
            'BOTH SubItems EXISTS END
        Catch ex As Exception
            ' Errors are reported through ErrControl and not rethrown, so a failure stops the rest
            ' of this item's change but not the caller.
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
 
    ''' <summary>
    ''' Fills the six change fields of myInfo from the list item. The two flags are computed last
    ''' because GetIsManagedBy and GetIsManagerUpdate compare the values just stored. An exception
    ''' in a Boolean read skips the remaining assignments, leaving the flags at whatever they held
    ''' before.
    ''' </summary>
    Public Sub GetDataFromLitem()
        Try
            ' The Distinguished Name of the listed item pointing to a user.
            myInfo.ManagedByNewValue = GetManagedByNewValue(myInfo)
            ' The cached managedBy comes from the directory entry itself and not from the list
            ' text, so the comparison is against what is actually stored.
            myInfo.ManagedByCachedValue = GetManagedByCachedValue(myInfo)
            myInfo.ManagerUpdateNewValue = GetManagerUpdateNewValue(myInfo)
            myInfo.ManagerUpdateCachedValue = GetManagerUpdateCachedvalue(myInfo)
            myInfo.IsManagedBy = GetIsManagedBy(myInfo)
            myInfo.IsManagerUpdate = GetIsManagerUpdate(myInfo)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
 
    Public Sub DoPropertiesGrid(ByVal sDataGrid As myDataGridView)
        Try
            ' Only objects whose category matches one of three Localization.StringTableTwo entries
            ' are handled here; the list path checks the item's group, computer and dynamic
            ' distribution list flags instead.
            If myInfo.ObjCategory <> Localization.StringTableTwo.Message03 And myInfo.ObjCategory <> Localization.StringTableTwo.Message04 And myInfo.ObjCategory <> Localization.StringTableTwo.Message08 Then
                Exit Sub
            End If

            If myInfo.IsFromGrid = False Then
                Exit Sub
            End If
            If sDataGrid Is Nothing Then
                Exit Sub
            End If

            ' The data must be read before GetItemFromGrid, which loads ManagedItem only when one
            ' of the freshly computed flags is True. The three change calls then run in a row, and
            ' their mutually exclusive guards let at most one of them act.
            GetDataFromPropertiesGrid()
            GetItemFromGrid()
            ChangeManagedBy(myInfo.ManagedByNewValue, myInfo.ManagedByCachedValue)
            ChangeManagerUpdate()
            ChangeBoth(myInfo.ManagedByNewValue, myInfo.ManagedByCachedValue)
            ' The rows are re-read from the directory afterwards so their shown and cached values
            ' match what is stored, even when every change step was skipped.
            RefreshRows(sDataGrid)
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
 
    ''' <summary>
    ''' Works like GetDataFromLitem but reads the edited and cached cell values of the grid. Here
    ''' the cached managedBy comes from the grid row, not from a fresh directory read.
    ''' </summary>
    Public Sub GetDataFromPropertiesGrid()
        Try
            myInfo.ManagedByNewValue = GetManagedByNewValueFromGrid(myInfo)
            myInfo.ManagedByCachedValue = GetManagedByCachedValueFromGrid(myInfo)
            myInfo.ManagerUpdateNewValue = GetManagerUpdateNewValueFromGrid(myInfo)
            myInfo.ManagerUpdateCachedValue = GetManagerUpdateCachedvalueFromGrid(myInfo)
            myInfo.IsManagedBy = GetIsManagedBy(myInfo)
            myInfo.IsManagerUpdate = GetIsManagerUpdate(myInfo)
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()
        End Try
    End Sub
 
    Public Sub RefreshRows(ByVal sDataGrid As myDataGridView)
        Try
            Dim MangrdDirectReports As ADEntry
            ' Opens the edited object itself, whose managedBy and manager-can-update attributes
            ' may just have been written, and closes it before walking the rows.
            MangrdDirectReports = New ADEntry(myInfo.Conn.Path, True)
            Dim strManagedBy As String = MangrdDirectReports.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy)
            Dim strManagerCanUpdate As String = MangrdDirectReports.RetAttrToString(Localization.LocalizedStrings.strFrManagerCanUpdate)

            MangrdDirectReports.DoCloseConn()
            For Each myRow As myDataGridViewRow In sDataGrid.Rows
                If myRow.PropData.Identifier = Localization.LocalizedStrings.strFrManagedBy Then
                    ' Cells(1) holds the value. Setting CachedValue as well makes the next edit
                    ' compare against the stored state, so an unchanged row is not counted as a
                    ' change.
                    myRow.Cells(1).Value = strManagedBy
                    myRow.CachedValue = strManagedBy
                End If

                If myRow.PropData.Identifier = Localization.LocalizedStrings.strFrManagerCanUpdate Then
                    ' The check box cell takes a Boolean, while CachedValue keeps the attribute
                    ' text that GetManagerUpdateCachedvalueFromGrid later converts back.
                    myRow.Cells(1).Value = CType(strManagerCanUpdate, Boolean)
                    myRow.CachedValue = strManagerCanUpdate
                End If
            Next
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
 
    'GET ITEM
    Private Sub GetItemFromLitem()
        Try
            ' ManagedItem must be set here because LiSubItemMngBy and the value readers all work
            ' through it rather than through the slItem argument.
            myInfo.ManagedItem = myInfo.lItem
            ' Turns on output box reporting for the list path; the flag is passed on to Naming and
            ' to the Exits checks.
            myInfo.IsToOutPutBox = True
            LiSubItemMngBy(myInfo)


        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
 
    'GET ITEM END


    'SEARCH THE MANAGED BY SubItem AND CLEAR ITS PLACEHOLDER VALUES
    Private Sub LiSubItemMngBy(ByVal sCnm As ADChange.Info)

        Dim slSbItem As mySubItem
        Dim intItem As Integer
        Dim strValue, strChachedValue As String
        Try
            If sCnm.IsFromItem = False Then
                Exit Sub
            End If
            ' Starts at 1 because subitem 0 is the item's own text in a ListView. With fewer than
            ' two subitems the loop body never runs.
            For intItem = 1 To sCnm.ManagedItem.SubItems.Count - 1

                slSbItem = CType(sCnm.ManagedItem.SubItems.Item(intItem), mySubItem)
                If slSbItem.PropData.Identifier = Localization.LocalizedStrings.strFrManagedBy Then
                    ' Lowercases the text and strips the domain name plus
                    ' Localization.Separators.DomainSeparator. For example, with domain Corp, the
                    ' text Corp, separator, None becomes none and can then be matched against the
                    ' placeholder label.
                    strValue = slSbItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(myInfo.DomainClass.DomainName.ToLower(System.Globalization.CultureInfo.CurrentCulture) + Localization.Separators.DomainSeparator, String.Empty)
                    strChachedValue = slSbItem.CachedValue.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(myInfo.DomainClass.DomainName.ToLower(System.Globalization.CultureInfo.CurrentCulture) + Localization.Separators.DomainSeparator, String.Empty)
                    ' Only the placeholder is replaced, by an empty string; a real name is left as
                    ' shown so Naming can resolve it. Empty later means no manager, which selects
                    ' the remove path.
                    If strValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) = Localization.Labels.NoneText.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        slSbItem.Text = String.Empty
                    End If

                    If strChachedValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) = Localization.Labels.NoneText.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        slSbItem.CachedValue = String.Empty
                    End If
                    ' Stops at the first managedBy subitem found.
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()
        End Try
    End Sub
 
    'GET DATA From myListViewItem
    Private Function GetManagedByNewValue(ByVal sCnm As ADChange.Info) As String
        ' Starts empty, so every early exit and every caught error yields an empty new value.
        GetManagedByNewValue = String.Empty
        Try
            If sCnm.IsFromItem = False Then
                Exit Function
            End If
            ' The Distinguished Name of the listed item pointing to a user.
            SIDName = New Naming(sCnm.ManagedItem.GetValue(Localization.LocalizedStrings.strFrManagedBy), sCnm.IsMessage, sCnm.IsToOutPutBox, Localization.StringTableTwo.Message02)


            'GETDISTINGUISHINGNAME
            If Exits.ExitOnNotSameDomain(SIDName.ReturnItem, sCnm.DomainClass, sCnm.IsToOutPutBox) = True Then
                Exit Function
            End If
            'GETDISTINGUISHINGNAME END
            GetManagedByNewValue = SIDName.ReturnDomainNamePlusSamAccountName
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Function
 
    Private Function GetManagedByCachedValue(ByVal sCnm As ADChange.Info) As String
        GetManagedByCachedValue = String.Empty
        Try
            If sCnm.IsFromItem = False Then
                Exit Function
            End If
            ' Opens the item's own entry by its ADsPath to read the stored managedBy.
            Dim itemEntry As New ADEntry(sCnm.ManagedItem.AdsPath)
            GetManagedByCachedValue = itemEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
       
    End Function
 
    ''' <summary>
    ''' Returns False when the change did not come from a list item. VB's CType accepts True, False
    ''' or numeric text. Other text throws here, and the exception reaches the Try in
    ''' GetDataFromLitem.
    ''' </summary>
    Private Function GetManagerUpdateNewValue(ByVal sCnm As ADChange.Info) As Boolean

        If sCnm.IsFromItem = False Then
            Exit Function
        End If

        Return CType(sCnm.ManagedItem.GetValue(Localization.LocalizedStrings.strFrManagerCanUpdate), Boolean)

    End Function
 
    ''' <summary>
    ''' Reads the stored flag from the directory, so the flag counts as changed only when the list
    ''' value differs from what is stored.
    ''' </summary>
    Private Function GetManagerUpdateCachedvalue(ByVal sCnm As ADChange.Info) As Boolean
        If sCnm.IsFromItem = False Then
            Exit Function
        End If
        Dim itemEntry As New ADEntry(sCnm.ManagedItem.AdsPath)
        Return CType(itemEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagerCanUpdate), Boolean)
    End Function
 
    'GET DATA From myListViewItem END

    'GET DATA from myDataGridView 
    Private Sub GetItemFromGrid()
        Try
            ' With neither flag set, no change routine will act, so the directory entry is not
            ' opened and ManagedItem stays as it was.
            If myInfo.IsManagerUpdate = False AndAlso myInfo.IsManagedBy = False Then
                Exit Sub
            End If
            Dim itemEntry As New ADEntry(myInfo.Conn.Path)
            myInfo.ManagedItem = itemEntry.RetItem
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub
  
    ''' <summary>
    ''' Mirrors GetManagedByNewValue for grid input, including the cross-domain check and the
    ''' SIDName assignment.
    ''' </summary>
    Private Function GetManagedByNewValueFromGrid(ByVal sCnm As ADChange.Info) As String
        GetManagedByNewValueFromGrid = String.Empty
        Try
            If sCnm.IsFromGrid = False Then
                Exit Function
            End If
            ' The Distinguished Name of the listed item pointing to a user.
            SIDName = New Naming(sCnm.DataGrid.GetValue(Localization.LocalizedStrings.strFrManagedBy), sCnm.IsMessage, sCnm.IsToOutPutBox, Localization.StringTableTwo.Message02)


            'GETDISTINGUISHINGNAME
            If Exits.ExitOnNotSameDomain(SIDName.ReturnItem, sCnm.DomainClass, sCnm.IsToOutPutBox) = True Then
                Exit Function
            End If
            'GETDISTINGUISHINGNAME END
            Return SIDName.ReturnDomainNamePlusSamAccountName
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Function
   
    ''' <summary>
    ''' Uses the grid row's cached value, which RefreshRows keeps in line with the directory after
    ''' each change.
    ''' </summary>
    Private Function GetManagedByCachedValueFromGrid(ByVal sCnm As ADChange.Info) As String
        GetManagedByCachedValueFromGrid = String.Empty
        Try
            If sCnm.IsFromGrid = False Then
                Exit Function
            End If
            Return sCnm.DataGrid.GetCachedValue(Localization.LocalizedStrings.strFrManagedBy)
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()
        End Try

    End Function
 
    ''' <summary>
    ''' Returns False for input that is not from the grid; the conversion follows the same CType
    ''' rules as the list version.
    ''' </summary>
    Private Function GetManagerUpdateNewValueFromGrid(ByVal sCnm As ADChange.Info) As Boolean
        If sCnm.IsFromGrid = False Then
            Exit Function
        End If
        Return CType(sCnm.DataGrid.GetValue(Localization.LocalizedStrings.strFrManagerCanUpdate), Boolean)

    End Function
 
    Private Function GetManagerUpdateCachedvalueFromGrid(ByVal sCnm As ADChange.Info) As Boolean
        If sCnm.IsFromGrid = False Then
            Exit Function
        End If
        Return CType(sCnm.DataGrid.GetCachedValue(Localization.LocalizedStrings.strFrManagerCanUpdate), Boolean)

    End Function
 
    'GET DATA from myDataGridView END
#Region "GET DATA from Global CHANGE VARIABLES"
    'GET DATA from Global CHANGE VARIABLES
    Private Shared Function GetIsManagedBy(ByVal sCnm As ADChange.Info) As Boolean
        Try
            'MANAGED BY CHANGE
            If sCnm.ManagedByNewValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> sCnm.ManagedByCachedValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then

                Dim ManagedByNewValue As String = sCnm.ManagedByNewValue.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(sCnm.DomainClass.DomainName.ToLower(System.Globalization.CultureInfo.CurrentCulture) + Localization.Separators.DomainSeparator, String.Empty)
                Dim ManagedByCachedValue As String = sCnm.ManagedByCachedValue.ToLower(System.Globalization.CultureInfo.CurrentCulture).Replace(sCnm.DomainClass.DomainName.ToLower(System.Globalization.CultureInfo.CurrentCulture) + Localization.Separators.DomainSeparator, String.Empty)
                If ManagedByNewValue = ManagedByCachedValue Then
                    Exit Function
                End If
                GetIsManagedBy = True
              
            End If
            'MANAGED BY CHANGE END
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Function

    Private Shared Function GetIsManagerUpdate(ByVal sCnm As ADChange.Info) As Boolean

        ' Plain Boolean inequality: True when the edited manager-can-update value differs from the
        ' cached one, False otherwise.
        If sCnm.ManagerUpdateNewValue = sCnm.ManagerUpdateCachedValue Then
            Exit Function
        Else
            Return True
        End If

    End Function
#End Region
#End Region
 
#Region "CHANGE"
 
#Region "VALUE CHANGE"
 
    'ALL CHANGES
    Private Sub ChangeManagedBy(ByVal strManagedByNewValue As String, ByVal strManagedByCachedValue As String)
        Try
            ' Acts only when the manager changes and the flag does not. Because IsManagedBy means
            ' the new and cached managers differ, they cannot both be empty, so at most one of the
            ' remove, add and replace calls below passes its own emptiness check.
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If
            If myInfo.IsManagerUpdate = True Then
                Exit Sub
            End If

            ' The new value must pass the same-domain test before any write.
            If Exits.ExitonNotInSameDomain(strManagedByNewValue, myInfo.DomainClass, myInfo.IsToOutPutBox) = True Then
                Exit Sub
            End If

            ' Remove the value if the new value is empty
            ManagedByRemoveMessage(strManagedByNewValue, myInfo.ManagerUpdateNewValue)
            ' Add the value if there was no value before
            ManagedByAddMessage(strManagedByCachedValue, myInfo.ManagerUpdateNewValue, myInfo.IsToOutPutBox, myInfo.DomainClass)

            ' Combine Changes in one Message if it is Possible
            'both True
            If myInfo.ManagerUpdateNewValue = True Then
                ' With the flag unchanged, its value is passed as both the new and the old state.
                ' When it is True, ManagedByAddAndRemoveMessage moves the access rule from the old
                ' manager to the new one; when it is False, only the attribute changes.
                ManagedByAddAndRemoveMessage(strManagedByNewValue, strManagedByCachedValue, True, True, myInfo.IsToOutPutBox, myInfo.DomainClass)
            End If
            'both false
            If myInfo.ManagerUpdateNewValue = False Then
                ManagedByAddAndRemoveMessage(strManagedByNewValue, strManagedByCachedValue, False, False, myInfo.IsToOutPutBox, myInfo.DomainClass)
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ChangeManagerUpdate()
        Try
            If myInfo.IsManagedBy = True Then
                Exit Sub
            End If
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            'GET VALUE
            Dim managedEntry As New ADEntry(myInfo.Conn.Path)
            ' The manager is read from the directory, because the rules are granted to or taken
            ' from whoever is stored now; the managedBy value in myInfo is not used on this path.
            Dim strManagedBy As String = managedEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy, True)

            ' True adds the rule for that manager and False removes both of its rules; each also
            ' queues the new flag text for the list.
            If myInfo.ManagerUpdateNewValue = True Then
                ManagedByAddSecurityandMessage(myInfo, strManagedBy)
            End If

            'one false
            If myInfo.ManagerUpdateNewValue = False Then
                ManagedByRemoveSecurityandMessage(myInfo, strManagedBy)
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ChangeBoth(ByVal strManagedByNewValue As String, ByVal strManagedByCachedValue As String)
        Try
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If

            If Exits.ExitonNotInSameDomain(strManagedByNewValue, myInfo.DomainClass, myInfo.IsToOutPutBox) = True Then
                Exit Sub
            End If
            ' Delegates and Messages Changes to ONE Change
            If myInfo.ManagerUpdateNewValue = True Then
                ManagedByAddMessageChecked(strManagedByNewValue, strManagedByCachedValue, True)
            End If
            If myInfo.ManagerUpdateNewValue = False Then
                ManagedByRemoveMessageChecked(strManagedByNewValue, strManagedByCachedValue, True)
            End If
            If myInfo.ManagerUpdateNewValue = True Then
                ManagedByAddAndRemoveMessageChecked(strManagedByNewValue, strManagedByCachedValue, True, False)
            End If
            If myInfo.ManagerUpdateNewValue = False Then
                ManagedByReplaceMessageChecked(strManagedByNewValue, strManagedByCachedValue, False, True)
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    'PARTIAL CHANGES
    Private Sub ManagedByAddMessageChecked(ByVal strManagedByNewValue As String, _
ByVal strManagedByCachedValue As String, ByVal IsManagerUpdate As Boolean)
        Try
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If

            ' Acts only when no manager was stored before. The new-value argument is not used,
            ' since ManagedByAddMessage takes the name from SIDName.
            If strManagedByCachedValue <> String.Empty Then
                Exit Sub
            End If
            ManagedByAddMessage(strManagedByCachedValue, IsManagerUpdate, myInfo.IsToOutPutBox, myInfo.DomainClass)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByRemoveMessageChecked(ByVal strManagedByNewValue As String, _
ByVal strManagedByCachedValue As String, ByVal IsManagerUpdate As Boolean)
        Try
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If

            ' Acts only when the new value is empty, that is, when the manager is being cleared.
            If strManagedByNewValue <> String.Empty Then
                Exit Sub
            End If

            ManagedByRemoveMessage(strManagedByNewValue, IsManagerUpdate)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByAddAndRemoveMessageChecked(ByVal strManagedByNewValue As String, _
ByVal strManagedByCachedValue As String, ByVal IsManagerUpdateN As Boolean, ByVal IsManagerUpdateC As Boolean)
        Try
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If

            ' Both managers must be non-empty. The two Boolean arguments give the new and old flag
            ' states that ManagedByAddAndRemoveMessage uses to choose which rules to change.
            If strManagedByNewValue = String.Empty Then
                Exit Sub
            End If
            If strManagedByCachedValue = String.Empty Then
                Exit Sub
            End If

            ManagedByAddAndRemoveMessage(strManagedByNewValue, strManagedByCachedValue, IsManagerUpdateN, IsManagerUpdateC, myInfo.IsToOutPutBox, myInfo.DomainClass)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByReplaceMessageChecked(ByVal strManagedByNewValue As String, _
ByVal strManagedByCachedValue As String, ByVal IsManagerUpdateN As Boolean, ByVal IsManagerUpdateC As Boolean)
        Try
            If myInfo.IsManagerUpdate = False Then
                Exit Sub
            End If
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If

            ' Uses the same checks and call as ManagedByAddAndRemoveMessageChecked. ChangeBoth
            ' passes new state False and old state True, which removes the old manager's rules.
            If strManagedByNewValue = String.Empty Then
                Exit Sub
            End If
            If strManagedByCachedValue = String.Empty Then
                Exit Sub
            End If

            ManagedByAddAndRemoveMessage(strManagedByNewValue, strManagedByCachedValue, IsManagerUpdateN, IsManagerUpdateC, myInfo.IsToOutPutBox, myInfo.DomainClass)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByRemoveMessage(ByVal strManagedByNewValue As String, _
ByVal IsManagerUpdate As Boolean)
        Try
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If
            'ManagedBy Value=0
            If strManagedByNewValue <> String.Empty Then
                Exit Sub
            End If
            ' The stored managedBy distinguished name is read before the write clears it, because
            ' it is needed both for the comparison in the commit step and to remove that manager's
            ' rules afterwards.
            Dim itemEntry As New ADEntry(myInfo.Conn.Path)
            Dim strManagedBy As String = itemEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy, True)

            ' Passing an empty new value makes ManagedByAddAttributeToOutputBox clear the
            ' attribute. A False result means nothing was committed, so the rules stay untouched.
            If ManagedByAddAttributeToOutputBox(myInfo, String.Empty, strManagedBy) = False Then
                Exit Sub
            End If

            ' IsManagerUpdate here is the caller's argument; ManagedByRemoveSecurityandMessage
            ' still checks the context flag myInfo.IsManagerUpdate itself.
            If IsManagerUpdate = True Then
                ManagedByRemoveSecurityandMessage(myInfo, strManagedBy)
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByAddMessage(ByVal strManagedByCachedValue As String, _
ByVal IsManagerUpdate As Boolean, ByVal IsMessage As Boolean, ByVal CompDomain As AddDomain)

        Dim ManagedByDisName As String
        Try

            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If
            ' Handles only the add case, when no manager was stored; the cached value serves only
            ' as this test.
            If strManagedByCachedValue <> String.Empty Then
                Exit Sub
            End If
            ' The distinguished name comes from the Naming object built while reading the new
            ' value. An empty result means the entered name could not be resolved.
            ManagedByDisName = SIDName.ReturnDistinguishedName

            If ManagedByDisName = String.Empty Then
                Exit Sub
            End If

            ' A domain that cannot be reached is reported in the output box and stops the change
            ' before any write.
            If New ADDomain().GetDomainFromPath(ManagedByDisName) Is Nothing Then
                Dim OutPutBox As New WriteOutput
                OutPutBox.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(ManagedByDisName))
                Exit Sub
            End If

            'GETDISTINGUISHINGNAME
            If Exits.ExitonNotInSameDomain(New ADDomain().GetDomainPlusSamNameFromDistName(ManagedByDisName), CompDomain, IsMessage) = True Then
                Exit Sub
            End If
            'GETDISTINGUISHINGNAME END

            If ManagedByAddAttributeToOutputBox(myInfo, ManagedByDisName, String.Empty) = False Then
                Exit Sub
            End If

            ' Access is granted only after the attribute commit succeeded.
            If IsManagerUpdate = True Then
                ManagedByAddSecurityandMessage(myInfo, ManagedByDisName)
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Sub ManagedByAddAndRemoveMessage(ByVal strManagedByNewValue As String, _
ByVal strManagedByCachedValue As String, ByVal IsManagerUpdateN As Boolean, _
ByVal IsManagerUpdateC As Boolean, ByVal IsMessage As Boolean, ByVal CompDomain As AddDomain)

        Try
            If myInfo.IsManagedBy = False Then
                Exit Sub
            End If
            If strManagedByNewValue = String.Empty Then
                Exit Sub
            End If
            If strManagedByCachedValue = String.Empty Then
                Exit Sub
            End If
            Dim ManagedByDisName As String
            ' Reads the manager stored now, before ManagedByAddAttributeToOutputBox overwrites it,
            ' so the old manager's rules can still be found afterwards.
            Dim itemEntry As New ADEntry(myInfo.Conn.Path)
            Dim strManagedBy As String = itemEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy, True)

            ManagedByDisName = SIDName.ReturnDistinguishedName

            ' The Distinguished Name for the listed item cannot be found.
            If ManagedByDisName = String.Empty Then
                Exit Sub
            End If
            ' The domain associated with this account has not been contacted.
            If New ADDomain().GetDomainFromPath(ManagedByDisName) Is Nothing Then
                Dim OutPutBox As New WriteOutput
                OutPutBox.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(ManagedByDisName))
                Exit Sub
            End If

            'GETDISTINGUISHINGNAME
            If Exits.ExitonNotInSameDomain(New ADDomain().GetDomainPlusSamNameFromDistName(ManagedByDisName), CompDomain, IsMessage) = True Then
                Exit Sub
            End If
            'GETDISTINGUISHINGNAME END

            ' Set the new value and add it to the outputbox.
            If ManagedByAddAttributeToOutputBox(myInfo, ManagedByDisName, strManagedBy) = False Then
                Exit Sub
            End If
            ' if managedby false then remove managercanupdate
            If IsManagerUpdateC = True AndAlso IsManagerUpdateN = False Then
                ManagedByRemoveSecurityandMessage(myInfo, strManagedBy)
            End If
            ' if managedby true then add managercanupdate
            If IsManagerUpdateN = True AndAlso IsManagerUpdateC = False Then
                ManagedByAddSecurityandMessage(myInfo, ManagedByDisName)
            End If
            'both True
            If IsManagerUpdateN = True Then
                ' Both True means the flag stays on while the manager changes, so the rule moves
                ' from the old manager to the new one. Both False changes only the attribute and
                ' leaves the rules alone.
                If IsManagerUpdateC = True Then
                    ManagedByAddAndRemoveSecurityandMessage(myInfo, ManagedByDisName, strManagedBy)
                End If
            End If

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Sub



#End Region

#Region "VALUE UPDATE"
    'MANAGER CAN UPDATE
    Private Shared Sub ManagedByAddSecurityandMessage(ByVal sCnm As ADChange.Info, ByVal strManagedByValue As String)
        ' Returns without work unless the context says the flag changed.
        ' Exits.ExitOnManagerUpdateOn and the profile restriction check can each stop it before
        ' the rule is added.
        If sCnm.IsManagerUpdate = False Then
            Exit Sub
        End If

        If Exits.ExitOnManagerUpdateOn(strManagedByValue, sCnm.ManagedItem.Text, sCnm.IsToOutPutBox) = True Then
            Exit Sub
        End If

        If CheckIfRestricted(strManagedByValue) = True Then
            Exit Sub
        End If
        ' ADSec works on ManagedItem, which must already point at the edited object. Only the
        ' AccessRightOne rule is added, while removal drops both the AccessRightOne and
        ' AccessRightTwo rules.
        Dim ModSecurity As New ADSec(sCnm.ManagedItem)
        ModSecurity.AddAccessRule(FixAccessrule(strManagedByValue, Localization.ApplyToNames.AccessRightOne))
        ' Queues the flag text True for the list once the rule has been added.
        ManagedBySubItemChange(sCnm, Localization.LocalizedStrings.strFrManagerCanUpdate, Boolean.TrueString)
    End Sub

    Private Shared Sub ManagedByRemoveSecurityandMessage(ByVal sCnm As ADChange.Info, ByVal strManagedByValue As String)
        Try
            If sCnm.IsManagerUpdate = False Then
                Exit Sub
            End If
            ' An empty manager has no account to take rules from, so nothing is removed and no
            ' flag text is queued.
            If strManagedByValue = String.Empty Then
                Exit Sub
            End If

            If CheckIfRestricted(strManagedByValue) = True Then
                Exit Sub
            End If

            Dim ModSecurity As New ADSec(sCnm.ManagedItem, True)
            ModSecurity.RemoveAccessRule(FixAccessrule(strManagedByValue, Localization.ApplyToNames.AccessRightOne))
            ModSecurity.RemoveAccessRule(FixAccessrule(strManagedByValue, Localization.ApplyToNames.AccessRightTwo))
            ' The connection is closed after both rules are removed and before the list update is
            ' queued.
            ModSecurity.DoCloseConn()
            ManagedBySubItemChange(sCnm, Localization.LocalizedStrings.strFrManagerCanUpdate, Boolean.FalseString)
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    Private Shared Sub ManagedByAddAndRemoveSecurityandMessage(ByVal sCnm As ADChange.Info, ByVal strManagedByNewValue As String, ByVal strManagedByCachedValue As String)
        Try
            ' Only ManagedByAddAndRemoveMessage reaches this method, and only when both states are
            ' True; that happens only from ChangeManagedBy, where the context flag is False, so
            ' that is the path on which it acts.
            If sCnm.IsManagerUpdate = True Then
                Exit Sub
            End If
            If strManagedByNewValue = String.Empty Then
                Exit Sub
            End If
            If strManagedByCachedValue = String.Empty Then
                Exit Sub
            End If

            ' Both the new and the old manager must be unrestricted. If either is restricted the
            ' whole move stops, so no rule is added without the old ones being removed.
            If CheckIfRestricted(strManagedByNewValue) = True Then
                Exit Sub
            End If

            If CheckIfRestricted(strManagedByCachedValue) = True Then
                Exit Sub
            End If

            Dim ModSecurity As New ADSec(sCnm.ManagedItem, True)
            ' On the same ADSec object, the new manager gets the AccessRightOne rule and the old
            ' manager loses both rules.
            ModSecurity.AddAccessRule(FixAccessrule(strManagedByNewValue, Localization.ApplyToNames.AccessRightOne))
            ModSecurity.RemoveAccessRule(FixAccessrule(strManagedByCachedValue, Localization.ApplyToNames.AccessRightOne))
            ModSecurity.RemoveAccessRule(FixAccessrule(strManagedByCachedValue, Localization.ApplyToNames.AccessRightTwo))

            ModSecurity.DoCloseConn()

            ' Queues Localization.ConfigTexts.ConfigTextSix as the flag text, rather than True or
            ' False.
            ManagedBySubItemChange(sCnm, Localization.LocalizedStrings.strFrManagerCanUpdate, Localization.ConfigTexts.ConfigTextSix)
        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Sub
    Private Shared Function FixAccessrule(ByVal lIdentifierDisName As String, ByVal strAccessBit As String) As String
        FixAccessrule = String.Empty
        Dim IdntEntry As ADEntry
        Dim strManagerName, strManagerSID As String
        Try

            If lIdentifierDisName = String.Empty Then
                Exit Function
            End If

            ' Converts the distinguished name to an ADsPath and opens that account to read its
            ' objectSID and name, which both go into the rule text.
            IdntEntry = New ADEntry(New ADDomain().GetAdsPathFromDistName(lIdentifierDisName), True)
            strManagerSID = IdntEntry.RetAttrToString(Localization.LocalizedStrings.strFrObjectSID)
            strManagerName = IdntEntry.RetAttrToString(Localization.LocalizedStrings.strFrAdName)
            IdntEntry.DoCloseConn()
            ' Builds the rule as text from thirteen Localization.StringTable parts, inserting the
            ' account name, the access-right argument and the SID, with a
            ' Localization.Labels.Quote after every part but the last. An empty name or any caught
            ' failure returns an empty string.
            FixAccessrule = Localization.StringTable.AclText01() & strManagerName & Localization.Labels.Quote & _
                   Localization.StringTable.AclText02() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText03() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText04() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText05() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText06() & strAccessBit & Localization.Labels.Quote & _
                   Localization.StringTable.AclText07() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText08() & strManagerSID & Localization.Labels.Quote & _
                   Localization.StringTable.AclText09() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText10() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText11() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText12() & Localization.Labels.Quote & _
                   Localization.StringTable.AclText13()


        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Function

  
    Private Shared Sub ManagedBySubItemChange(ByVal sCnm As ADChange.Info, ByVal strAttributeName As String, ByVal StrValue As String)
        Try
            ' Queues an attribute adjustment for the edited object in
            ' Localization.ListCaches.Cache2, carrying its ADsPath and its parent's path so the
            ' list can show the new value. Nothing is written to the directory here.
            Dim NewAdjust As New AddAdjust(New AddProp(strAttributeName), StrValue)
            NewAdjust.AdsPath = sCnm.AdsPath
            NewAdjust.ParentAdsPath = sCnm.Conn.Parent.Path
            NewAdjust.IsAttribute = True
            Localization.ListCaches.Cache2.Add(NewAdjust)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Sub

    Private Shared Sub ManagedByAddOutPutBox(ByVal ldistName As String, ByVal strAttributeName As String)

        Try
            ' Queues a managed-objects adjustment against the former manager's own entry, shown as
            ' its domain-plus-account name. An empty name, meaning there was no previous manager,
            ' queues nothing.
            If ldistName = String.Empty Then
                Exit Sub
            End If
            Dim NewAttribute As AddAdjust
            Dim strDomainadsPath As String = New ADDomain().GetAdsPathFromDistName(ldistName)
            NewAttribute = New AddAdjust(New AddProp(strAttributeName), New Naming(ldistName).ReturnDomainNamePlusSamAccountName)
            NewAttribute.AdsPath = strDomainadsPath
            NewAttribute.IsAttribute = True
            Localization.ListCaches.Cache2.Add(NewAttribute)

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try
    End Sub

    ''' <summary>
    ''' Returns True, after writing a message, when no domain is found for the name; otherwise
    ''' returns False. An empty name, the manager being removed, counts as contacted.
    ''' </summary>
    Private Shared Function ExitOnDomainNotContacted(ByVal strDisName As String) As Boolean
        If strDisName = String.Empty Then
            Exit Function
        End If
        If New ADDomain().GetDomainFromPath(strDisName) IsNot Nothing Then
        Else
            Dim OutPutBox As New WriteOutput
            OutPutBox.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(strDisName))
            Return True
        End If
    End Function

    Private Shared Function CheckIfRestricted(ByVal strDisName As String, ByVal strAttributeText As String) As Boolean
        ' Returns True, after writing a message with the account name, the attribute text and the
        ' user's profile name, when the profile restricts the account. It returns False for an
        ' empty name or an unrestricted account. The overload below does the same with a message
        ' that has no attribute text.
        If strDisName = String.Empty Then
            Exit Function
        End If
        If New AppIsRestricted(New ADDomain().GetAdsPathFromDistName(strDisName)).GetIsRestricted() = False Then
            Exit Function
        End If
        Dim OutPutBox As New WriteOutput
        OutPutBox.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfacecannotbeduetoaccessrestrictionswhichhavebeensetbyprofileExclamation(New ADDomain().GetAdNameFromDisName(strDisName), strAttributeText, Localization.Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
        Return True
    End Function

    Private Shared Function CheckIfRestricted(ByVal strDisName As String) As Boolean
        If strDisName = String.Empty Then
            Exit Function
        End If
        If New AppIsRestricted(New ADDomain().GetAdsPathFromDistName(strDisName)).GetIsRestricted() = False Then
            Exit Function
        End If
        Dim OutPutBox As New WriteOutput
        OutPutBox.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfacecannotbesetduetoaccessrestrictionswhichhavebeensetbyprofile(New ADDomain().GetAdNameFromDisName(strDisName), Localization.Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
        Return True
    End Function


#End Region


#Region "CHANGE END"
    ''' <summary>
    ''' Writes managedBy on myInfo.Conn and commits, returning True only after a successful commit.
    ''' Every guard or caught error returns False, which callers take as the signal to leave the
    ''' access rules alone.
    ''' </summary>
    Private Shared Function ManagedByAddAttributeToOutputBox(ByVal sCnm As ADChange.Info, ByVal strManagedByValue As String, ByVal strManagedByCachedValue As String) As Boolean

        Try
            If sCnm.IsManagedBy = False Then
                Exit Function
            End If
            ' The compare ignores case, so a change of letter case alone is not written.
            If strManagedByValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) = strManagedByCachedValue.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                Exit Function
            End If
            ' An empty new value passes this check, since ExitOnDomainNotContacted counts it as
            ' contacted; the restriction checks pass empty names as well.
            If ExitOnDomainNotContacted(strManagedByValue) = True Then
                Exit Function
            End If
            ' Both the new and the former manager are checked against profile restrictions, each
            ' reported with its own attribute text.
            If CheckIfRestricted(strManagedByValue, Localization.StringTableOne.Text57) = True Then
                Exit Function
            End If
            If CheckIfRestricted(strManagedByCachedValue, Localization.StringTableOne.Text34) = True Then
                Exit Function
            End If
            Dim strManagedBy As New AddProp(Localization.LocalizedStrings.strFrManagedBy)
            ' Make the Change.
            If strManagedByValue = String.Empty Then

                ' Assigning Nothing clears the attribute, which removes the manager.
                sCnm.Conn.Properties(strManagedBy.PropName).Value = Nothing
            Else
                sCnm.Conn.Properties(strManagedBy.PropName).Value = strManagedByValue
            End If

            ' Commit the change.
            sCnm.Conn.CommitChanges()
            ' After the commit, the list update is queued for the edited object and the
            ' managed-objects update for the former manager.
            ManagedBySubItemChange(sCnm, Localization.LocalizedStrings.strFrManagedBy, New Naming(strManagedByValue).ReturnDomainNamePlusSamAccountName)
            ManagedByAddOutPutBox(strManagedByCachedValue, Localization.LocalizedStrings.strFrManagedObjects)


            ' The change message carries the old and new managers in domain-plus-account form,
            ' together with the object's name, category and DNS domain.
            If sCnm.IsMessage = True Then
                Dim OutMsg As New Messaging(New AddProp(Localization.LocalizedStrings.strFrManagedBy).Identifier, sCnm.Name, New Naming(strManagedByCachedValue).ReturnDomainNamePlusSamAccountName, New Naming(strManagedByValue).ReturnDomainNamePlusSamAccountName, sCnm.ObjCategory, Localization.StringTableOne.Text01, sCnm.DomainClass.DnsDomain)
                OutMsg.DoAddMessage()
            End If
            ManagedByAddAttributeToOutputBox = True

        Catch ex As Exception
            Dim ErrorCon As New ErrControl(ex)
            ErrorCon.FormErCon()

        End Try

    End Function
    'CHANGE END


#End Region
#End Region
End Class
End Namespace
