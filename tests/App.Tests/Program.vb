Imports System.Reflection
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Every test runs in the program as a user starts it: with no command-line argument, which makes
''' it the admin tool (MustHave.IsTool). The test host's own arguments are not the program's.
''' </summary>
Public MustInherit Class ProgramTest
    Shared Sub New()
        GetType(MustHave).GetField("strArgs", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(Helpers.MustHaveHelper, New String() {GetType(MustHave).Assembly.Location})
    End Sub

    ''' <summary>
    ''' The start builds the tool window, and agrees to the terms, before the user takes any step;
    ''' built inside a test's own answering, the terms would be answered by that test instead.
    ''' </summary>
    Protected Sub New()
        Dim unused As FormSecond = WindowTests.Tool
    End Sub
End Class

''' <summary>
''' Plays the user at the program's modal windows: while an action runs, each modal window that
''' comes up is handed once to the answer, which clicks or fills it as a user would.
''' </summary>
Friend Module Dialogs

    ''' <summary>Runs sAct, answering every modal window with sAnswer; returns the windows seen.</summary>
    Friend Function Answering(ByVal sAnswer As Action(Of Form), ByVal sAct As Action) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                       seen.Add(f)
                                       sAnswer(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            sAct()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>The file dialog behind a modal window, or Nothing when it is another window.</summary>
    Friend Function FileDialogOf(ByVal f As Form) As FileDialog
        Dim owner As FieldInfo = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
        If owner Is Nothing Then Return Nothing
        Return TryCast(owner.GetValue(f), FileDialog)
    End Function

    ''' <summary>Types sPath into the file dialog's name box and presses its Save/Open button.</summary>
    Friend Sub PickFile(ByVal f As Form, ByVal sPath As String)
        Dim d As FileDialog = FileDialogOf(f)
        Dim bf As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(d), ComboBox).Text = sPath
        DirectCast(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(d), Button).PerformClick()
    End Sub

    ''' <summary>Closes a modal window the way its Cancel or close box does.</summary>
    Friend Sub Dismiss(ByVal f As Form)
        f.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>Closes a window the test opened and gives the tool window its input back.</summary>
    Friend Sub Done(ByVal f As AducPlus.FormSecond)
        f.Close()
        f.Dispose()
        WindowTests.Tool.Enabled = True
    End Sub

End Module
