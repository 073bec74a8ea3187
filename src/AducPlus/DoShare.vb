' Creates or changes one file share on the computer in myComputerItem by handing folder, share
' name, comment, user limit and permissions to ApiShare. The three constructors differ only in
' where these values come from: the share form, separate arguments or a GetUNCprops. Create stores
' the ADs path and then calls React; Change calls ReactChange. Both read Comment, whose getter
' replaces name placeholders with the folder name before the text reaches ApiShare.
Imports Localization

Namespace AducPlus
    Public Class DoShare

        Private myComputerItem As myListViewItem
        Private myFolderName As String
        Private myShareName As String
        Private myLocalPath As String
        Private myAllowMaximum As Boolean
        Private myMaximumAllowed As Integer
        Private mySharePermissions As List(Of SharePermissionEntry)
        ''' <summary>
        ''' Set only by Create; ReactChange does not pass it to ApiShare.
        ''' </summary>
        Private myAdsPath As String
        Private myChecker As ConnChecker
        Private myComment As String

        Sub New(sFormClass As FormShareProps)
            myComputerItem = sFormClass.ComputerItem
            myFolderName = sFormClass.FolderData.FolderName
            myShareName = sFormClass.ShareName
            myLocalPath = sFormClass.FolderData.LocalPath
            ' This goes through the property setter, which stores the text as given; placeholders
            ' are replaced only when the comment is read.
            Comment = sFormClass.Comment
            myAllowMaximum = sFormClass.AllowMaximum
            myMaximumAllowed = sFormClass.MaximumAllowed
            mySharePermissions = sFormClass.SharePermissions
        End Sub

        Sub New(sComputerItem As myListViewItem, sFolderName As String, sShareName As String, sComment As String, sLocalPath As String, sAllowMaximum As Boolean, sMaximumAllowed As Integer, sSharePermissions As List(Of SharePermissionEntry))
            myComputerItem = sComputerItem
            myFolderName = sFolderName
            myLocalPath = sLocalPath
            myShareName = sShareName
            Comment = sComment
            myAllowMaximum = sAllowMaximum
            myMaximumAllowed = sMaximumAllowed
            mySharePermissions = sSharePermissions
        End Sub

        Sub New(sUNCprops As GetUNCprops, sComment As String, sAllowMaximum As Boolean, sMaximumAllowed As Integer, sSharePermissions As List(Of SharePermissionEntry))
            myComputerItem = sUNCprops.RetComputerItem
            myFolderName = sUNCprops.RetFolderName
            myLocalPath = sUNCprops.RetLocalPath
            myShareName = sUNCprops.RetShareName
            Comment = sComment
            myAllowMaximum = sAllowMaximum
            myMaximumAllowed = sMaximumAllowed
            mySharePermissions = sSharePermissions
        End Sub

        Sub Create(sAdsPath As String)
            myAdsPath = sAdsPath
            If React() Then
                Exit Sub
            End If
        End Sub

        Sub Change()
            If ReactChange() Then
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Reads the computer item's ConnChecker on first access and keeps it in myChecker.
        ''' </summary>
        Private ReadOnly Property Checker As ConnChecker
            Get
                If myChecker Is Nothing Then
                    myChecker = myComputerItem.Checker
                End If
                Return myChecker
            End Get
        End Property

        Private Property Comment As String
            Get
                ' Each placeholder is detected without regard to case and then replaced in three
                ' spellings: as defined, all lower case and all upper case, each with the folder
                ' name in the same case. Example: with folder name Sales, the upper-case spelling
                ' becomes SALES and the lower-case one becomes sales.
                If myComment.ToLower.Contains(PrimaryStrings2.UserNameVariable.ToLower) Then
                    myComment = myComment.Replace(PrimaryStrings2.UserNameVariable, myFolderName)
                    myComment = myComment.Replace(PrimaryStrings2.UserNameVariable.ToLower, myFolderName.ToLower)
                    myComment = myComment.Replace(PrimaryStrings2.UserNameVariable.ToUpper, myFolderName.ToUpper)
                End If
                ' ShareCreatedPlaceholder and FolderNamePlaceholder get the same folder-name substitution as
                ' UserNameVariable.
                If myComment.ToLower.Contains(PrimaryStrings2.ShareCreatedPlaceholder.ToLower) Then
                    myComment = myComment.Replace(PrimaryStrings2.ShareCreatedPlaceholder, myFolderName)
                    myComment = myComment.Replace(PrimaryStrings2.ShareCreatedPlaceholder.ToLower, myFolderName.ToLower)
                    myComment = myComment.Replace(PrimaryStrings2.ShareCreatedPlaceholder.ToUpper, myFolderName.ToUpper)
                End If
                If myComment.ToLower.Contains(PrimaryStrings2.FolderNamePlaceholder.ToLower) Then
                    myComment = myComment.Replace(PrimaryStrings2.FolderNamePlaceholder, myFolderName)
                    myComment = myComment.Replace(PrimaryStrings2.FolderNamePlaceholder.ToLower, myFolderName.ToLower)
                    myComment = myComment.Replace(PrimaryStrings2.FolderNamePlaceholder.ToUpper, myFolderName.ToUpper)
                End If
                ' The replaced text is written back to myComment, so later reads start from text
                ' that no longer contains these placeholders.
                Return myComment
            End Get
            Set(value As String)
                myComment = value
            End Set
        End Property

        Private Function React() As Boolean
            Dim myApiShare As New ApiShare(myComputerItem, myFolderName, myLocalPath, myShareName, True)
            ' When AllowMaximum is set, -1 is sent as the user limit, whatever MaximumAllowed
            ' holds. Example: AllowMaximum False with MaximumAllowed 10 sends 10, while
            ' AllowMaximum True sends -1. The function returns True only when CreateShare reports
            ' failure; otherwise it returns False implicitly.
            If myApiShare.CreateShare(Comment, If(myAllowMaximum, -1, myMaximumAllowed), mySharePermissions, myAdsPath) Then
            Else
                Return True
            End If
        End Function

        Private Function ReactChange() As Boolean
            Dim myApiShare As New ApiShare(myComputerItem, myFolderName, myLocalPath, myShareName, True)
            ' The limit rule is the same as in React, but no ADs path is passed. Returns True only
            ' when ChangeShare reports failure.
            If myApiShare.ChangeShare(Comment, If(myAllowMaximum, -1, myMaximumAllowed), mySharePermissions) Then
            Else
                Return True
            End If
        End Function

    End Class
End Namespace
