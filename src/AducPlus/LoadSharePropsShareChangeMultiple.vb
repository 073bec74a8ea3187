' Prepares the shared form for changing the home share or profile share on several objects at
' once. The title depends on which of the two form types is set, the limit box starts checked, and
' the permission list starts with a single Everyone entry, which is selected with its rights shown
' before the form opens. No existing share is read, so every setting starts from these defaults.
Imports Localization

Namespace AducPlus
    Public Class LoadSharePropsShareChangeMultiple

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
                myForm.Show()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub FormDat()
            myForm.myGroupBox3.Visible = True
        End Sub

        Private Sub FormDatAddition()
            myForm.myButton5.Visible = True
        End Sub

        Private Sub FormTitle()
            ' If neither of the two multiple-share types is set, the title is left unchanged.
            If myForm.FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Then
                myForm.Text = InterfaceStrings2.strFrInterfaceSpaceChangeHomeShareOnMultiple
            ElseIf myForm.FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then
                myForm.Text = InterfaceStrings2.strFrInterfaceSpaceChangeProfileShareOnMultiple
            End If
        End Sub

        Private Sub FillTree()
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceComment))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceMaximumAllowed))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfacePermissions))
        End Sub

        Private Sub FormContent()
            CheckBoxChecked()
            AddEveryOne()
        End Sub

        Private Sub CheckBoxChecked()
            ' This is the box that the change loader fills from AllowMaximum; here it starts
            ' checked.
            myForm.myCheckBox1.Checked = True
        End Sub

        Private Sub AddEveryOne()
            ' EveryOne is built once and cached, so the list item added here and the grid rows
            ' written below belong to the same object.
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

        Private ReadOnly Property EveryOne As myListViewItem
            Get
                If myEveryOne Is Nothing Then
                    Dim myEveryoneClass As New Everyone
                    myEveryOne = myEveryoneClass.EveryOne
                End If
                Return myEveryOne
            End Get
        End Property

    End Class
End Namespace
