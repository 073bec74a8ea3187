' Prepares the shared form for removing shares from the subfolders of one folder. LoadToForm shows
' the subfolders panel, sets the title, adds a single Subfolders tree node and lists only those
' immediate subfolders that already carry a share. The form is shown only when that list has
' entries; otherwise the form class is marked closed and the user is told that no subfolder is
' shared.
Imports Localization

Namespace AducPlus
    Public Class LoadSharePropsDelSubShares

        Private myForm As FormSecond
        Private myFormClass As FormShareProps

        Sub New(sFormClass As FormShareProps)
            myForm = sFormClass.Form
            myFormClass = sFormClass
        End Sub

        Sub LoadToForm()
            Try
                FormDat()
                FormTitle()
                FillTree()
                FormContent()
                AddSubfolders()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub FormDat()
            myForm.myGroupBox10.Visible = True
        End Sub

        Private Sub FormTitle()
            myForm.Text = FormDeleteShareOnSubs(myFormClass.FolderItem.Text)
        End Sub

        Private Sub FillTree()
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceSubfolders))
        End Sub

        Private Sub FormContent()
            FillListview2()
        End Sub

        Private Sub FillListview2()
            Dim mySubFolder As New SubFolders(myFormClass.ComputerItem.Checker, myFormClass.FolderItem.DirInfo)
            ' The True flag limits the list to subfolders that already carry a share.
            mySubFolder.AddToListview(myForm.myListView2, True)
        End Sub

        Private Sub AddSubfolders()
            If AreNoSubFolders Then
                Exit Sub
            End If
            myForm.Show()
        End Sub

        Private Function AreNoSubFolders() As Boolean
            ' This runs after FillListview2, so the count reflects the filtered list. When items
            ' exist the function returns False implicitly and the form is shown.
            If myForm.myListView2.Items.Count = 0 Then
                myFormClass.IsClosed = True
                Dim myMessage As New MessageAsker(Nothing)
                myMessage.AskMessageBox(strFrInterfacesNoSubFoldersAreShared(myFormClass.FolderItem.Text), strFrInterfaceInformation)
                Return True
            End If
        End Function

    End Class
End Namespace
