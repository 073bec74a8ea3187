' Turns a list of share permission entries into concrete entries for one folder. Entries whose
' account name contains FolderNamePlaceholder get the folder name put in its place and are looked
' up as an account in the computer's domain; all other entries pass through unchanged. The work
' runs once, on the first read of SharePermissions, which walks the input in order and fills
' myOutput. If one lookup finds no account, a message is shown, every later entry is skipped and
' the result is emptied, so callers get either the fully resolved list or an empty one.
Imports Localization

Namespace AducPlus
    Public Class DoPermissions

        Private myInputpermissions As List(Of SharePermissionEntry)
        Private myShareName As String
        Private myFolderName As String
        Private myLocalPath As String
        Private myComputerItem As myListViewItem
        Private myIsMessagebox As Boolean

        Sub New(sInputpermissions As List(Of SharePermissionEntry), sUNCProps As GetUNCprops, sIsMessagebox As Boolean)
            myInputpermissions = sInputpermissions
            myShareName = sUNCProps.RetShareName
            myFolderName = sUNCProps.RetFolderName
            myLocalPath = sUNCProps.RetLocalPath
            myComputerItem = sUNCProps.RetComputerItem
            myIsMessagebox = sIsMessagebox
        End Sub

        ''' <summary>
        ''' Same as the GetUNCprops constructor, but share name, folder name, local path and
        ''' computer item are passed in separately.
        ''' </summary>
        Sub New(sInputpermissions As List(Of SharePermissionEntry), sShareName As String, sFolderName As String, sLocalPath As String, sComputerItem As myListViewItem, sIsMessagebox As Boolean)
            myInputpermissions = sInputpermissions
            myShareName = sShareName
            myFolderName = sFolderName
            myLocalPath = sLocalPath
            myComputerItem = sComputerItem
            myIsMessagebox = sIsMessagebox
        End Sub

        Private myOutput As List(Of SharePermissionEntry)
        Private myWasNotFound As Boolean

        ''' <summary>
        ''' myOutput also marks the work as done: it is created before React runs, so any later read
        ''' returns the same list, even an emptied one, without looking anything up again.
        ''' </summary>
        ReadOnly Property SharePermissions As List(Of SharePermissionEntry)
            Get
                If myOutput Is Nothing Then
                    myOutput = New List(Of SharePermissionEntry)
                    React()
                End If
                Return myOutput
            End Get
        End Property

        Private Sub React()
            CheckPermissions()
            FinalControl()
        End Sub

        Private Sub CheckPermissions()
            For Each sEntry As SharePermissionEntry In myInputpermissions
                CheckPermission(sEntry)
            Next
        End Sub

        Private Sub CheckPermission(sEntry As SharePermissionEntry)
            ' An exception for one entry is reported through ErrControl and the loop goes on with
            ' the next entry; the failing entry adds nothing to the output.
            Try
                If myWasNotFound Then
                    Exit Sub
                End If
                AddOldOnes(sEntry)
                AddNewOnes(sEntry)
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' An entry that does not name FolderNamePlaceholder is copied to the output
        ''' unchanged. AddNewOnes handles the rest, so each entry is handled by exactly one of the
        ''' two.
        ''' </summary>
        Private Sub AddOldOnes(sEntry As SharePermissionEntry)
            If sEntry.UserOrGroupName.Contains(PrimaryStrings2.FolderNamePlaceholder) Then
                Exit Sub
            End If
            myOutput.Add(sEntry)
        End Sub

        Private Sub AddNewOnes(sEntry As SharePermissionEntry)
            If Not sEntry.UserOrGroupName.Contains(PrimaryStrings2.FolderNamePlaceholder) Then
                Exit Sub
            End If
            Dim myFoundLitem As myListViewItem
            ' Example: with folder name Sales, an entry whose name is the placeholder followed by
            ' _RW is looked up as Sales_RW.
            Dim myADname As String = sEntry.UserOrGroupName.Replace(PrimaryStrings2.FolderNamePlaceholder, myFolderName)
            ' This searches the computer item's LDAP domain on the attribute named by
            ' strFrSamAccountName. FindOneRetItem gives Nothing when no account matches, and the
            ' two calls below choose between the message and the add on that result.
            Dim myADFind As New ADFind(myComputerItem.AddDomain.LdapDom, StringTableTwo.Message02, LocalizedStrings.strFrSamAccountName, myADname)
            myFoundLitem = myADFind.FindOneRetItem
            MessageNoShareCreated(sEntry, myFoundLitem, myADname)
            AddIfFound(sEntry, myFoundLitem)
        End Sub

        Private Sub MessageNoShareCreated(sEntry As SharePermissionEntry, myFoundLitem As myListViewItem, myADname As String)
            If myFoundLitem IsNot Nothing Then
                Exit Sub
            End If
            Dim myMessage As New Message(Nothing, myIsMessagebox)
            myMessage.Show(FormMessageNoShareCreated(myADname, myComputerItem.AddDomain.DnsDomain, myShareName, myFolderName, myLocalPath, myComputerItem.Text))
            myWasNotFound = True
        End Sub

        Private Sub AddIfFound(sEntry As SharePermissionEntry, myFoundLitem As myListViewItem)
            If myFoundLitem Is Nothing Then
                Exit Sub
            End If
            ' The new entry keeps the template's right and allow flag but points at the found
            ' account instead of the placeholder.
            myOutput.Add(New SharePermissionEntry(myFoundLitem, sEntry.RightName, sEntry.IsAllow))
        End Sub

        Private Sub FinalControl()
            If Not myWasNotFound Then
                Exit Sub
            End If
            ' The list is cleared rather than set to Nothing, so SharePermissions still returns a
            ' list and React does not run again.
            myOutput.Clear()
        End Sub


    End Class
End Namespace
