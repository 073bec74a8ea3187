' Prepares the shared form for creating a new share on one folder. The naming panel is shown, the
' tree gets naming, comment, limit and permissions nodes, the limit box starts checked, and
' Everyone is the only permission entry, selected with its rights in the grid. Before the form
' opens, the folder's name is proposed as the share name unless a share with that name is already
' listed.
Imports System.Globalization
Imports Localization

Namespace AducPlus
    Public Class LoadSharePropsShareNew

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
                FormTitle()
                FillTree()
                FormContent()
                MakeShareRightSelectionForV()
                SuggestShareName()
                myForm.Show()
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            End Try
        End Sub

        Private Sub FormDat()
            myForm.myGroupBox1.Visible = True
        End Sub

        Private Sub FormTitle()
            myForm.Text = FormNewShareOn(myFormClass.FolderItem.Text)
        End Sub

        Private Sub FillTree()
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceNaming))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceComment))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceMaximumAllowed))
            myForm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfacePermissions))
        End Sub

        Private Sub FormContent()
            CheckBoxChecked()
            AddEveryOne()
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

        Private Sub SuggestShareName()
            ' A name is suggested only when no share in myFormClass.Shares has the folder's name;
            ' otherwise the name box keeps whatever it held.
            If IsSameNameAlready() Then
                Exit Sub
            End If
            myForm.myTextbox1.Text = myFormClass.FolderItem.Text
        End Sub

        Private ReadOnly Property EveryOne As myListViewItem
            Get
                ' Built once so that AddEveryOne adds and fills the same item.
                If myEveryOne Is Nothing Then
                    Dim myEveryoneClass As New Everyone
                    myEveryOne = myEveryoneClass.EveryOne
                End If
                Return myEveryOne
            End Get
        End Property

        Private Function IsSameNameAlready() As Boolean
            For Each sItem In myFormClass.Shares
                ' Both sides are lowered with the current culture, so the check ignores case: a
                ' folder named Data matches an existing share named DATA, and no name is
                ' suggested. With no match the function returns False implicitly.
                If sItem.ShareName.ToLower(CultureInfo.CurrentCulture) = myFormClass.FolderItem.Text.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        End Function

    End Class
End Namespace
