' Fills a context menu with entries for the lines held in Localization.ListCaches.Cache4, and
' every entry uses the menu strip's own click handler. The constructor captures the menu, its form
' and the first cached DrawLine. LoadConMstrip then adds the entries and hides doubled separators,
' with the form's cursor state set around the work. One cached line gives delete-membership and
' line-properties entries, more than one gives a single delete-memberships entry, and an empty
' cache adds nothing.
Namespace AducPlus
Public Class MenuDropLine

    Private ParentForm As FormSecond
    Private ConMenuStrip As myContextMenuStrip
    Private DrawLine As DrawLine
    Private bCmTsDropLine As Boolean
    Public Ehandler As EventHandler

    Public Sub New(ByVal sConMenuStrip As myContextMenuStrip)
        Try
            ConMenuStrip = sConMenuStrip
            ParentForm = sConMenuStrip.Form
            ' Every item this class adds shares this one handler, which points back into the
            ' passed menu strip object.
            Ehandler = New EventHandler(AddressOf sConMenuStrip.ContextMenuStrip_Click)


            ' With an empty cache DrawLine stays Nothing, and exiting before the index avoids
            ' reading item 0 of an empty list.
            If Localization.ListCaches.Cache4.Count <= 0 Then Exit Sub
            DrawLine = CType(Localization.ListCaches.Cache4(0), DrawLine)

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Public Sub LoadConMstrip()
        Try
            ' CurSet(False) sits in Finally, so the cursor state is reset even when adding items
            ' throws.
            ParentForm.CurSet(True)

            AddMenuClick()
            AddUpDownClick()
            CorrectSeperator()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            ParentForm.CurSet(False)
        End Try
    End Sub


#Region " Methods for Generic "

    Private Sub CorrectSeperator()
        Dim i As Integer
        Dim ij As Integer
        Dim tsp As ToolStripSeparator
        Try
            For i = 0 To ConMenuStrip.Items.Count - 1
                ' GetType Is matches the exact type only, so subclasses of ToolStripSeparator are
                ' not treated as separators.
                If ConMenuStrip.Items(i).GetType Is GetType(System.Windows.Forms.ToolStripSeparator) Then
                    For ij = i + 1 To ConMenuStrip.Items.Count - 1
                        ' Only the item directly after i is tested; with separators at items 3 and
                        ' 4, item 3 is hidden and item 4 stays visible.
                        If ij = i + 1 AndAlso ConMenuStrip.Items(ij).GetType Is GetType(System.Windows.Forms.ToolStripSeparator) Then
                            tsp = CType(ConMenuStrip.Items(i), ToolStripSeparator)
                            tsp.Visible = False
                            Exit For
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

#End Region

#Region " Methods to Click Menu "

    Private Sub AddMenuClick()
        ' The tests here and in AddUpDownClick (exactly 1 versus more than 1) exclude each other,
        ' so at most one branch adds items.
        If Localization.ListCaches.Cache4.Count = 1 Then
            CMLine()
        End If
    End Sub

    Private Sub AddUpDownClick()
        If Localization.ListCaches.Cache4.Count > 1 Then
            CMLines()
        End If
    End Sub

#End Region

#Region " Methods Show.Visible "

    Private Sub CMLine()
        AddCMStr(Localization.MenuText.strFrMenuDeleteMembership)
        AddCMStr(Localization.MenuText.strFrMenuLineProperties)
    End Sub

    Private Sub CMLines()
        AddCMStr(Localization.MenuText.strFrMenuDeleteMemberships)
    End Sub

#End Region

#Region " Methods to Add Toolstrip "

    Private Sub CMSeparator()
        ConMenuStrip.Items.Add(New ToolStripSeparator)
    End Sub

    Private Sub AddCMStr(ByVal str As String)
        ConMenuStrip.Items.Add(str, Nothing, Ehandler)
    End Sub

    Private Sub AddCMStr(ByVal str As String, ByVal img As Image)
        ConMenuStrip.Items.Add(str, img, Ehandler)
    End Sub

#End Region

End Class
End Namespace
