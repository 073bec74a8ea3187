' Wraps one directory as a list item and adds it to a list view, optionally only when the
' directory is already shared. The item is built lazily on the first read of Litem. It is created
' from the DirectoryInfo, its folder data is filled from the folder-view property list, the
' connection checker and share list are attached, and it gets the share category and icon when any
' share exists for the local path. The share list is fetched once and used by both the share-only
' filter and the item.
Imports System.IO
Imports Localization

Namespace AducPlus
    Public Class SubFolder

        Private myChecker As ConnChecker
        Private myDirInfo As DirectoryInfo
        Private myLocalPath As String
        Private myListview As myListView
        Private myIsSharesOnly As Boolean
        Private myLitem As myListViewItem

        Sub New(sChecker As ConnChecker, sDirInfo As DirectoryInfo, sLocalPath As String)
            myChecker = sChecker
            myDirInfo = sDirInfo
            myLocalPath = sLocalPath
        End Sub

        Sub AddToListview(sListview As myListView, sShareOnly As Boolean)
            myListview = sListview
            myIsSharesOnly = sShareOnly
            ReactSub()
        End Sub

        Private Sub ReactSub()
            Try
                If NotShareAndShareOnlyIsTrue() Then
                    Exit Sub
                End If
                ' The filter runs first, so in share-only mode an unshared folder never builds its
                ' item; in every other case this first read of Litem builds it.
                myListview.Items.Add(Litem)
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        ReadOnly Property Litem As myListViewItem
            Get
                If myLitem Is Nothing Then
                    CreateA()
                End If
                Return myLitem
            End Get
        End Property

        Private Sub CreateA()
            ' Failures are reported through ErrControl rather than thrown, so Litem can return an
            ' item filled only up to the step that failed.
            Try
                InitializeA()
                FillArr()
                FillCheckerAndShares()
                MarkIfShare()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub InitializeA()
            myLitem = New myListViewItem(myDirInfo)
        End Sub

        Private Sub FillArr()
            ' Only the folder name, UNC path and local path identifiers are filled; for example,
            ' the UNC path entry takes DirInfo.FullName. Other identifiers in the list are
            ' skipped.
            For Each myFolderViewProp As AddProp In Arrs.ArrFolderView
                If myFolderViewProp.Identifier = LocalizedStrings.strFrFolderName Then
                    myLitem.FolderData.FolderName = myLitem.Text
                ElseIf myFolderViewProp.Identifier = LocalizedStrings.strFrUNCFolderPath Then
                    myLitem.FolderData.Path = myLitem.DirInfo.FullName
                ElseIf myFolderViewProp.Identifier = LocalizedStrings.strFrLocalFolderPath Then
                    myLitem.FolderData.LocalPath = myLocalPath
                End If
            Next
        End Sub

        Private Sub FillCheckerAndShares()
            myLitem.Checker = myChecker
            myLitem.Shares = Shares
        End Sub

        Private Sub MarkIfShare()
            If Not IsShare Then
                Exit Sub
            End If
            myLitem.ObjCategory = StringTableTwo.Message57
            myLitem.ImageKey = SecondaryStrings.Text016
            myLitem.SelectedImageKey = SecondaryStrings.Text016
        End Sub

        ReadOnly Property Shares As List(Of AddShareProps)
            Get
                If myShares Is Nothing Then
                    ' Fetched once from ShareServers for this checker and local path, then kept in
                    ' myShares.
                    myShares = Helpers.MustHaveHelper.ShareServers.GetShares(myChecker, myLocalPath)
                End If
                Return myShares
            End Get
        End Property


        Private myIsShare As Boolean

        Private ReadOnly Property IsShare As Boolean
            Get
                ' myIsShare only ever turns True; an empty share list leaves it False.
                If Shares.Count <> 0 Then
                    myIsShare = True
                End If
                Return myIsShare
            End Get
        End Property

        Private myShares As List(Of AddShareProps)

        Private Function NotShareAndShareOnlyIsTrue() As Boolean
            ' Returns True only in share-only mode for a folder without shares. Every other case
            ' returns False implicitly, and the item is added.
            If myIsSharesOnly Then
                If IsShare Then
                Else
                    Return True
                End If
            End If
        End Function

    End Class
End Namespace
