' Checks every tree node whose text matches a line of a chosen text file and expands that node's
' parent. _openTxt reads the lines into _tArrayList, then _openTxtNodes and _openTxtNodesTwo call
' each other to walk all descendants of the first root node. The form's IsDoNot flag stays raised
' for the whole load, and nothing happens unless the form is of the computer-info type.
Imports AducPlus

Namespace AducPlus
Public Class OpenTXTtoTreeview

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile
    ''' <summary>
    ''' Never cleared, so lines read by earlier opens on the same instance still cause matches.
    ''' </summary>
    Private _tArrayList As New ArrayList

    Public Sub New(ByVal sForm As FormSecond)
        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "From TXT To Treeview"
    Public Sub OpenFile()
        Me._openFile()
    End Sub

    Private Sub _openFile()

        Try
            If Me._sharedFile.TxtOpenDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            If Me._sharedFile.TxtOpenDialog.FileName Is String.Empty Then Exit Sub
            Me._openTxt()

        Catch ex As System.Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _openTxt()

        If Not Me._secondForm.FormType.IsComputerInfo Then Exit Sub
        Me._secondForm.IsDoNot = True
        Try
            Me._openTxtFile()
            ' Node 0 itself is never compared, only its descendants; an empty tree makes Item(0)
            ' throw, which _openFile reports.
            Me._openTxtNodes(Me._secondForm.myTreeView1.Nodes.Item(0))
        Finally
            Me._secondForm.IsDoNot = False
        End Try
    End Sub

    Private Sub _openTxtFile()
        'It loads the selection file into an array list.
        Try
            Using myReader As System.IO.StreamReader = System.IO.File.OpenText(Me._sharedFile.TxtOpenDialog.FileName)
                Do While myReader.Peek <> -1
                    Me._tArrayList.Add(myReader.ReadLine())
                Loop
            End Using

        Catch ex As Exception
            ' The error is reported here and not rethrown, so the node walk still runs with
            ' whatever lines were read.
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _openTxtNodes(ByVal dad As System.Windows.Forms.TreeNode)

        For Each child As System.Windows.Forms.TreeNode In dad.Nodes
            Me._openTxtNodesTwo(child)
        Next
    End Sub

    Private Sub _openTxtNodesTwo(ByVal dad As System.Windows.Forms.TreeNode)

        Try
            Dim myArray As String
            For Each myArray In Me._tArrayList
                ' Both sides are lower-cased with the current culture, so for example a node
                ' "PC01" matches a line "pc01"; only the first match counts.
                If dad.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) = myArray.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                    dad.Checked = True
                    dad.Parent.Expand()
                    Exit For
                End If
            Next
            'Recurse:
            Me._openTxtNodes(dad)

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub
#End Region
End Class
End Namespace
