' Prepares the shared form for creating one share on each immediate subfolder of a folder. Besides
' the naming, comment, limit and permissions panels, it adds a Subfolders node and lists every
' subfolder, shared or not. The name box gets ShareCreatedPlaceholder in place of a single name.
' The form is shown only if at least one subfolder exists; with none, the form class is marked
' closed and the user is told so.
Imports Localization

Namespace AducPlus
    Public Class LoadSharePropsShareSubs

        Private myForm As FormSecond
        Private myFormClass As FormShareProps

        Private myEveryOne As myListViewItem

        Sub New(sFormClass As FormShareProps)
            myForm = sFormClass.Form
            myFormClass = sFormClass
        End Sub

        Sub LoadToForm()
            Try
                FormDat()
                FormDatAddition()
                FormTitle()
                FillTree()
                FormContent()
                MakeShareRightSelectionForV()
                ' This comes before AddSubfolders, the step that shows the form, so the
                ' placeholder is already in the name box when the form appears.
                AddForeignShare()
                AddSubfolders()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub FormDat()
            myForm.myGroupBox1.Visible = True
        End Sub

        Private Sub FormDatAddition()
            myForm.myButton5.Visible = True
        End Sub

        Private Sub FormTitle()
            myForm.Text = FormNewShareOnSubs(myFormClass.FolderItem.Text)
        End Sub

        Private Sub FillTree()
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceNaming))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceComment))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceMaximumAllowed))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfacePermissions))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceSubfolders))
        End Sub

        Private Sub FormContent()
            CheckBoxChecked()
            AddEveryOne()
            ' Fills myListView2, which AreNoSubFolders counts later.
            FillListview2()
        End Sub

        Private Sub CheckBoxChecked()
            myForm.myCheckBox1.Checked = True
        End Sub

        Private Sub AddEveryOne()
            Dim myADListView As New ADListView(EveryOne, myForm.myListView1)
            myADListView.AddItem()
            EveryOne.ShareData.AddRows(myForm.myDataGridView1)
        End Sub

        Private Sub MakeShareRightSelectionForV()
            If myForm.myListView1.Items.Count = 0 Then
                Exit Sub
            End If
            myForm.myListView1.Items(0).Selected = True
            CType(myForm.myListView1.Items(0), myListViewItem).ShareData.AddRows(myForm.myDataGridView1)
            myForm.myGroupBox9.Text = InterfaceStrings2.strFrInterfaceSharePermissions & myForm.myListView1.Items(0).Text
        End Sub

        ''' <summary>
        ''' The name box holds ShareCreatedPlaceholder instead of one folder's name. DoShare
        ''' replaces that placeholder with each folder name in comments.
        ''' </summary>
        Private Sub AddForeignShare()
            myForm.myTextbox1.Text = PrimaryStrings2.ShareCreatedPlaceholder
        End Sub

        Private Sub FillListview2()
            Dim mySubFolder As New SubFolders(myFormClass.ComputerItem.Checker, myFormClass.FolderItem.DirInfo)
            ' The one-argument overload leaves the shares-only flag False on this new SubFolders,
            ' so subfolders without a share are listed too.
            mySubFolder.AddToListview(myForm.myListView2)
        End Sub

        Private Sub AddSubfolders()
            If AreNoSubFolders Then
                Exit Sub
            End If
            myForm.Show()
        End Sub

        Private ReadOnly Property EveryOne As myListViewItem
            Get
                If myEveryOne Is Nothing Then
                    Dim myEveryoneClass As New Everyone
                    myEveryOne = myEveryoneClass.EveryOne
                End If
                Return myEveryOne
            End Get
        End Property

        Private Function AreNoSubFolders() As Boolean
            ' Returns True after informing the user when no subfolder was listed. Otherwise it
            ' returns False implicitly, and AddSubfolders then shows the form.
            If myForm.myListView2.Items.Count = 0 Then
                myFormClass.IsClosed = True
                Dim myMessage As New MessageAsker(Nothing)
                myMessage.AskMessageBox(strFrInterfacesNoSubFolders(myFormClass.FolderItem.Text), strFrInterfaceInformation)
                Return True
            End If
        End Function

    End Class
End Namespace
