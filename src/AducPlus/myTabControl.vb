' Extends the tab control so that switching tabs updates controls shared by the owning FormSecond.
' On security-rights forms it moves four group boxes onto the newly selected tab and shows only
' the grid that matches the tab's text. On remote users-and-groups forms it refreshes the status
' label from the selected tab's list. On properties-and-line forms it moves a group box and a list
' onto the new tab and passes the tab on. This works because Controls.Add reparents a control, so
' one set of controls follows whichever tab is showing.
Option Strict On
Option Explicit On 
Option Infer On

Imports System.DirectoryServices
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Imports Localization

Namespace AducPlus
''' <summary>
''' myTabControl
''' </summary>
Public Class myTabControl
    Inherits TabControl
    Public Builder As BuildControl
    Private myForm As FormSecond

    ''' <summary>
    ''' myTabControl
    ''' </summary>
    Public Sub New()
        Builder = New BuildControl(Me)
    End Sub '    New

    ''' <summary>
    ''' myTabControlSelectedIndexChanged
    ''' </summary>
    Private Sub ChangeIndex(ByVal sEnd As Object, ByVal eve As EventArgs) Handles Me.SelectedIndexChanged
        ' Without an owning FormSecond there are no shared controls to move, so the change is
        ' ignored.
        If Form Is Nothing Then
            Return
        End If
        FSecurity()
        FRemoteUsersAndGroups()
        FPropertiesAndLine()
    End Sub '    myTabControlSelectedIndexChanged

    Private Sub FSecurity()
        ' Either security subtype qualifies; Or evaluates both flags.
        If Not (Form.FormType.TypeIsSecurityAndEditRight Or Form.FormType.TypeIsSecurityAndAddRight) Then
            Return
        End If
        Form.myLabel1.Text = String.Empty
        Me.SelectedTab.Controls.Add(Form.myGroupBox1)
        Me.SelectedTab.Controls.Add(Form.myGroupBox2)
        Me.SelectedTab.Controls.Add(Form.myGroupBox3)
        Me.SelectedTab.Controls.Add(Form.myGroupBox4)

        ' Tabs are matched by their visible Text against localized strings. A tab whose text
        ' matches none of them leaves every grid's visibility as it was.
        If Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceGeneric Then
            Form.myDataGridView1.Visible = True
            Form.myDataGridView2.Visible = False
            Form.myDataGridView3.Visible = False
            Form.myDataGridView4.Visible = False
        ElseIf Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceClass Then
            Form.myDataGridView1.Visible = False
            Form.myDataGridView2.Visible = True
            Form.myDataGridView3.Visible = False
            Form.myDataGridView4.Visible = False
        ElseIf Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceExtended Then
            Form.myDataGridView1.Visible = False
            Form.myDataGridView2.Visible = False
            Form.myDataGridView3.Visible = True
            Form.myDataGridView4.Visible = False
        ElseIf Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceProperties Then
            Form.myDataGridView1.Visible = False
            Form.myDataGridView2.Visible = False
            Form.myDataGridView3.Visible = False
            Form.myDataGridView4.Visible = True
        End If
    End Sub '    FSecurity


    Private Sub FRemoteUsersAndGroups()
        If Not Form.FormType.IsRemoteUsersAndGroups Then
            Return
        End If

        ' Both lists feed the same status label. A tab with any other text leaves the label
        ' unchanged.
        If Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceGroups Then
            Helpers.GridHelpers.ToolStrip(Form.myListView1, Form.myToolStripStatusLabel1)
        ElseIf Me.SelectedTab.Text = InterfaceStrings2.strFrInterfaceUsers Then
            Helpers.GridHelpers.ToolStrip(Form.myListView2, Form.myToolStripStatusLabel1)
        End If

    End Sub ' FRemoteUsersAndGroups
    
    Private Sub FPropertiesAndLine()
        If Form.FormType.TypeIsPropertiesAndLine Then
            Me.SelectedTab.Controls.Add(Form.myGroupBox1)
            Me.SelectedTab.Controls.Add(Form.myListView1)
            ' CType throws InvalidCastException if the selected tab is not a myTabPage.
            Form.FormPropertiesLine.SetTab(CType(Me.SelectedTab, myTabPage))
        End If
    End Sub '    FPropertiesAndLine

    ''' <summary>
    ''' Finds the owner with FindForm on the first read and caches it. Setting Nothing clears the
    ''' cache, so the next read searches again.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If myForm Is Nothing Then
                myForm = CType(Me.FindForm, FormSecond)
            End If
            Return myForm
        End Get
        Set(ByVal value As FormSecond)
            myForm = value
        End Set
    End Property

End Class
End Namespace '    myTabControl
