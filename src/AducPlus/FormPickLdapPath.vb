Imports Localization

Namespace AducPlus
Public Class FormPickLdapPath

    Private MyForm As FormSecond
    Public Sub New(ByVal sForm As FormSecond)
        MyForm = sForm
    End Sub

    Public Sub LoadToForm()
        LoadTrees()
    End Sub

    ''' <summary>
    ''' All three loaders run every time. Each one returns at once unless its own form-type flag is
    ''' set, so the form type decides which tree is built.
    ''' </summary>
    Private Sub LoadTrees()
        'FormBaseDN(Child) is a SUB ROUTINE used by FormPickBaseDN.
        FormPathToDN()
        'FormAskPathToDN(Add Domain), LoadTree() is a SUB ROUTINE used by FormPickBaseDN.
        FormPathToDom()
        'FormEntryPoint(NoShow), LoadTree() is a SUB ROUTINE used by FormEntryPoint.
        FormEntry()
    End Sub


#Region "FormPathToDN()"

    Private Sub FormPathToDN()
        Try
            '==============================================================
            'For FormBaseDN(Child) is a SUB ROUTINE used by FormPickBaseDN.
            If Not MyForm.FormType.IsBaseDN _
            Then Exit Sub
            '==============================================================
            MyForm.IsCanRun = False
            '==============================================================
            'Code: A addDomain array with LoadTree This loads all root DC= directories.
            If Helpers.Delimiters.CurrentRoot.IsFamily Then
                ' For a family root, every family domain in ArrDropDomainsMinus gets its own root
                ' node; otherwise only the current root is loaded.
                For Each a_s As AddDomain In Helpers.Delimiters.ArrDropDomainsMinus
                    If a_s.IsFamily Then
                        Dim objAchildren As New ADChildren(Helpers.GridHelpers.TreeViewRoot(MyForm.myTreeView1, a_s.LdapDom))
                        objAchildren.TviewChildren()
                    End If
                Next
            Else
                Dim objAchildren As New ADChildren(Helpers.GridHelpers.TreeViewRoot(MyForm.myTreeView1, Helpers.Delimiters.CurrentRoot.LdapDom))
                objAchildren.TviewChildren()
            End If
            ' Reached only if loading succeeded; after an error the form is not shown.
            MyForm.Show()
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            MyForm.IsCanRun = True
            MyForm.IsHasRun = False
        End Try
    End Sub

#End Region

#Region "FormPathToDom()"

    Private Sub FormPathToDom()
        Try
            If Not MyForm.FormType.TypeIsPickAndEntryPoint _
            Then Exit Sub
            MyForm.IsCanRun = False
            'code: loop through DropDowns ArrDropDomainsMinus() Array and create 
            'a root node plus children node for each domain in array.
            For Each a_s As AddDomain In Helpers.Delimiters.ArrDropDomainsMinus
                Dim objAchildren As New ADChildren(Helpers.GridHelpers.TreeViewRoot(MyForm.myTreeView1, a_s.LdapDom))
                objAchildren.TviewChildren()
            Next
            MyForm.Show()
        Catch ex As System.Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            MyForm.IsCanRun = True
            MyForm.IsHasRun = False
        End Try
    End Sub
#End Region

#Region "FormEntry()"

    Private Sub FormEntry()
        Try
            If Not MyForm.FormType.TypeIsNoShowAndPickPath _
            Then Exit Sub
            ' This loader never sets IsCanRun or calls Show; its Finally block resets only
            ' IsHasRun.
            MyForm.PublicNode = Helpers.GridHelpers.TreeViewRoot(MyForm.myTreeView1, Helpers.Delimiters.CurrentRoot.LdapDom)
            ' A clone of the root is cached before its children are loaded.
            ListCaches.Cache3.Add(MyForm.PublicNode.CloneToLitem)
            Dim objAchildren As New ADChildren(MyForm.PublicNode)
            objAchildren.TviewChildren()
            MyForm.PublicNode.Expand()
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            MyForm.IsHasRun = False
        End Try


    End Sub

#End Region


#Region "LoadTree()"
    ''' <summary>
    ''' Public Sub LoadTreeAndList(ByVal sForm As FormSecond) Loads the root node and fills the list with its children.
    ''' </summary>
    ''' <param name="sForm"></param>
    ''' <remarks></remarks>
    Public Sub LoadTreeAndList(ByVal sForm As FormSecond)
        Try
            '==============================================================
            sForm.IsCanRun = False
            '==============================================================
            'Code: Create root node.
            sForm.PublicNode = Helpers.GridHelpers.TreeViewRoot(sForm.myTreeView1, sForm.InheritedItem.AddDomain.LdapDom)
            'Run ADChildren.AllChildren Sub. This loads the main list box with children.
            sForm.myListView1.AdsPath = sForm.PublicNode.AdsPath
            sForm.myLabel1.Text = sForm.PublicNode.Text
            Dim objAchildren As New ADChildren(sForm.PublicNode)
            objAchildren.AllChildren(sForm.myListView1, Nothing)
            'Code: Expand root
            sForm.PublicNode.Expand()
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            sForm.IsCanRun = True
            sForm.IsHasRun = False
        End Try
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' There is no error handling on this path, so exceptions reach the caller. Each call returns
    ''' unless its form type matches and a node is selected.
    ''' </summary>
    Public Sub Buttons()
        BaseDN()
        EntryPoint()
    End Sub

    Public Sub BaseDN()
        'code: This sub routine sets the BaseDn for FormBaseDN1, etc. 
        '==============================================================
        If Not MyForm.FormType.IsBaseDN Then Exit Sub
        '==============================================================
        'code: Exit sub if Node is Nothing
        If MyForm.myTreeView1.SelectedNode Is Nothing Then Exit Sub
        '==============================================================
        'Send the selected Tree Path   
        Me.SendBaseDnPath(MyForm.AskingForm.myTextbox6)
        'code: change the Exchange ExchBaseDn0 Property (2000) Dyn(2003)
        Me.ChangeExchBaseDn()
        MyForm.AskingForm.myButton17.Enabled = True
        '==============================================================
        MyForm.Close()
    End Sub
    Private Sub SendBaseDnPath(ByVal a As myTextbox)
        ' Converts the AdsPath to a distinguished name. The cast throws if the selected node is
        ' not a myTreeNode.
        a.Text = New ADDomain().GetDistNameFromAdsPath(CType(MyForm.myTreeView1.SelectedNode, myTreeNode).AdsPath)
    End Sub
    Private Sub ChangeExchBaseDn()
        ' The Exchange property is updated only when this flag is False.
        If MyForm.AskingForm.FormType.TypeIsExchangeAndLdapAndExchangeFilter _
        Then Exit Sub
        FormExchange.DoUpdateExchangeProp(MyForm.AskingForm.FormExchange.myInfo, LocalizedStrings.strFrmsExchDynamicDLBaseDN, MyForm.AskingForm.myTextbox6.Text)
    End Sub

    Public Sub EntryPoint()
        'code: This sub routine sets the path for FormEntryPoint1, etc. 
        If Not MyForm.FormType.TypeIsPickAndEntryPoint Then Exit Sub
        'code: Exit sub Nothing
        If MyForm.myTreeView1.SelectedNode Is Nothing Then Exit Sub
        '==============================================================
        'Send the selected Tree Path   
        Me.SendEntryPointPath(MyForm.AskingForm.myTextbox2)
        MyForm.Close()
    End Sub
    Private Sub SendEntryPointPath(ByVal a As myTextbox)
        ' Unlike BaseDN, this sends the full AdsPath, not a distinguished name.
        a.Text = CType(MyForm.myTreeView1.SelectedNode, myTreeNode).AdsPath
    End Sub
#End Region
End Class
End Namespace
