' Fills the shared form with the settings of an existing share so they can be edited: share name,
' comment, user limit, and each permission entry with its rights. LoadToForm runs its steps in
' order because selecting the first permission entry needs the list that FormContent fills; the
' form is shown last. The existing share is read from the form's FormShareProps and cached in
' myExistingShare.
Imports Localization

Namespace AducPlus
    Public Class LoadSharePropsShareChange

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
                MakeShareRightSelectionForV()
                myForm.Show()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub FormDat()
            myForm.myGroupBox3.Visible = True
        End Sub

        Private Sub FormTitle()
            myForm.Text = FormChangeShareOn(ExistingShare.ShareName)
        End Sub

        Private Sub FillTree()
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceComment))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceMaximumAllowed))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfacePermissions))
        End Sub

        Private Sub FormContent()
            MakeShareNameFromV()
            MakeCommentFromV()
            MakeAllowMaximumFromV()
            MakeMaximumAllowedFromV()
            MakeShareDataFromV()
        End Sub

        Private Sub MakeShareNameFromV()
            myForm.myTextbox1.Text = ExistingShare.ShareName
        End Sub

        Private Sub MakeCommentFromV()
            myForm.myTextbox2.Text = ExistingShare.Comment
        End Sub

        Private Sub MakeAllowMaximumFromV()
            myForm.myCheckBox1.Checked = ExistingShare.AllowMaximum
        End Sub

        Private Sub MakeMaximumAllowedFromV()
            ' When AllowMaximum is set, the number box is left as it is and only the check box
            ' carries the setting.
            If ExistingShare.AllowMaximum Then
                Exit Sub
            End If
            myForm.myTextbox3.Text = ExistingShare.MaximumAllowed.ToString
        End Sub

        Private Sub MakeShareDataFromV()
            For Each Entry As SharePermissionEntry In ExistingShare.SharePermissions
                CheckPermission(Entry)
            Next
        End Sub

        Private Sub CheckPermission(sEntry As SharePermissionEntry)
            ' Each entry's account is added to the list, its rows are written into the grid, and
            ' then the entry's rights are loaded into its share data. Every call writes into the
            ' same grid; MakeShareRightSelectionForV later writes the first entry's rows into it
            ' again.
            Dim myADListView As New ADListView(sEntry.Litem, myForm.myListView1)
            myADListView.AddItem()
            sEntry.Litem.ShareData.AddRows(myForm.myDataGridView1)
            sEntry.Litem.ShareData.LoadPermission(sEntry)
        End Sub

        Private Sub MakeShareRightSelectionForV()
            ' With no permission entries nothing is selected, and the grid and the caption stay as
            ' they are.
            If myForm.myListView1.Items.Count = 0 Then
                Exit Sub
            End If
            myForm.myListView1.Items(0).Selected = True
            CType(myForm.myListView1.Items(0), myListViewItem).ShareData.AddRows(myForm.myDataGridView1)
            ' The caption is the permissions label followed by the selected account's text.
            myForm.myGroupBox9.Text = InterfaceStrings2.strFrInterfaceSharePermissions & myForm.myListView1.Items(0).Text
        End Sub

        Private myExistingShare As AddShareProps

        ''' <summary>
        ''' Read through myForm.FormShareProps on first access and kept for later reads.
        ''' </summary>
        ReadOnly Property ExistingShare As AddShareProps
            Get
                If myExistingShare Is Nothing Then
                    myExistingShare = myForm.FormShareProps.ExistingShare
                End If
                Return myExistingShare
            End Get
        End Property
    End Class
End Namespace
