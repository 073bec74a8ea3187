' Tab page that can be built from a tree node, copying the node's text and its FormType and DoType
' strings. When entered on a remote users-and-groups form, it refreshes the owning FormSecond's
' status label. The owning form is found and cached by the Form property.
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
''' myTabPage
''' </summary>
Public Class myTabPage
    Inherits TabPage
    Public Builder As BuildControl 
    Public FormTypes As String
    Public DoTypes As String 

    Private myForm As FormSecond 

    Public Sub New()
        Builder = New BuildControl(Me)
    End Sub '    New

    ''' <summary>
    ''' myTabPage
    ''' </summary>
    ''' <param name="sTreeNode">sTreeNode</param>
    Public Sub New(ByVal sTreeNode As myTreeNode)
        ' Copies the node's values once, so later changes to the node do not reach the page.
        Builder = New BuildControl(Me)
        Me.Text = sTreeNode.Text
        Me.FormTypes = sTreeNode.FormType
        Me.DoTypes = sTreeNode.DoType
    End Sub '    New

    ''' <summary>
    ''' myTabPageEnter
    ''' </summary>
    Private Sub Enter1(ByVal sEnd As Object, ByVal eve As EventArgs) Handles Me.Enter
        If Form Is Nothing Then
            Return
        End If
        ' Picks the list by the page's Name, so only pages named LabelText031 or LabelText032 have
        ' any effect. myTabControl does the same by tab Text on SelectedIndexChanged, so one
        ' switch may refresh the label twice.
        If myForm.FormType.IsRemoteUsersAndGroups Then
            If Me.Name = LabelStrings.LabelText031 Then
                Helpers.GridHelpers.ToolStrip(myForm.myListView1, myForm.myToolStripStatusLabel1)
            ElseIf Me.Name = LabelStrings.LabelText032 Then
                Helpers.GridHelpers.ToolStrip(myForm.myListView2, myForm.myToolStripStatusLabel1)
            End If

        End If
    End Sub '    myTabPageEnter

    ''' <summary>
    ''' Caches the FindForm result on the first read. Setting Nothing makes the next read search
    ''' again.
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
End Namespace '    myTabPage
