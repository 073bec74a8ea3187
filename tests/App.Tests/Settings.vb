Imports System.Threading
Imports AducPlus
Imports Localization

''' <summary>
''' The program's own settings (J76) and profiles (J77) saved with Ok, the output box of the
''' tool window, and the administrator test that gates SID-history work (J26).
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    Private Shared Function OpenSettings() As FormSecond
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text166)
        Return f
    End Function

    ''' <summary>
    ''' Ok stores a changed ping timeout for the session (the delimiters and the event-log size pass
    ''' their checks on the way) without an error, keeps the refresh rate the window shows, and the
    ''' window opened again shows both.
    ''' </summary>
    <Fact>
    Public Sub J76_SettingSavedWithOkIsShownOnReopening()
        Dim before As Integer = Helpers.AppHelper.SettingPingTimeOut
        Dim f = OpenSettings()
        Try
            Assert.Equal(before, CInt(f.myListBox3.SelectedItem))
            Dim rate As Integer = Helpers.AppHelper.SettingProcessesRefresh
            Assert.Equal(rate, CInt(f.myListBox4.SelectedItem))
            Dim other As Integer = f.myListBox3.Items.Cast(Of Integer)().First(Function(i) i <> before)
            f.myListBox3.SelectedItem = other
            Assert.Empty(ReportedErrors.During(AddressOf f.myButton3.PerformClick))
            Assert.True(f.IsDisposed)
            Assert.Equal(other, Helpers.AppHelper.SettingPingTimeOut)
            Assert.Equal(rate, Helpers.AppHelper.SettingProcessesRefresh)

            f = OpenSettings()
            Assert.Equal(other, CInt(f.myListBox3.SelectedItem))
            Assert.Equal(rate, CInt(f.myListBox4.SelectedItem))
        Finally
            Helpers.AppHelper.AppProps.DoSetProp(ControlNames.AppPingTimeOut, before.ToString())
            If Not f.IsDisposed Then f.Close() : f.Dispose()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Ok with a port number above 65535 in the first port box is refused: the window stays open
    ''' and the port of the session is unchanged.
    ''' </summary>
    <Fact>
    Public Sub J76_PortAboveRangeIsRefusedOnOk()
        Dim before As Integer = Helpers.AppHelper.SettingPortOne
        Dim f = OpenSettings()
        Try
            Assert.Equal(before.ToString(), f.myTextbox3.Text)
            f.myTextbox3.Text = "70000"
            Dialogs.Answering(AddressOf Dialogs.Dismiss, AddressOf f.myButton3.PerformClick)
            Assert.False(f.IsDisposed)
            Assert.Equal(before, Helpers.AppHelper.SettingPortOne)
        Finally
            Helpers.AppHelper.AppProps.DoSetProp(ControlNames.AppPortOne, before.ToString())
            If Not f.IsDisposed Then f.Close() : f.Dispose()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' A line written on a worker thread, named as AllThreads names its workers, waits in the
    ''' buffer and stays out of the tool window's output box; the window's thread, named as the
    ''' start names it, writes it into the box.
    ''' </summary>
    <Fact>
    Public Sub J01_BufferedLinesReachTheOutputBoxOnTheWindowsThread()
        Dim line As String = "output line " & Guid.NewGuid().ToString("N")
        ListCaches.Cache9.Clear()
        Dim box As myOutPutBox = WindowTests.Tool.Controls.OfType(Of myOutPutBox)().First()
        Dim worker As New Thread(Sub() Call New WriteOutput().WriteToOutputBox(line)) With {.Name = Labels.N}
        worker.Start() : worker.Join()
        Assert.Contains(line, ListCaches.Cache9.Cast(Of Object)().Select(Function(o) o.ToString()))
        Assert.DoesNotContain(box.Items.Cast(Of myOutputBoxItem)(), Function(i) i.Message.Contains(line))

        Dim ui As New Thread(Sub() Call New WriteOutput().WriteArrayToBox()) With {.Name = Software.Threads.strMainThreadName}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start() : ui.Join()
        Assert.Contains(box.Items.Cast(Of myOutputBoxItem)(), Function(i) i.Message.Contains(line))
        Assert.Empty(ListCaches.Cache9)
    End Sub

    ''' <summary>
    ''' A double-click on the tool window's output box with no line selected opens nothing and
    ''' reports no error.
    ''' </summary>
    <Fact>
    Public Sub J01_DoubleClickOnOutputBoxWithNoLineSelectedReportsNoError()
        Dim box As myOutPutBox = WindowTests.Tool.Controls.OfType(Of myOutPutBox)().First()
        box.ClearSelected()
        Assert.Empty(ReportedErrors.During(Sub() GetType(Windows.Forms.Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(box, New Object() {New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 2, 1, 1, 0)})))
    End Sub

    ''' <summary>
    ''' A key pressed in a rich text box that stands in no window reports no error and throws
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub J01_KeyInRichTextBoxOutsideAWindowThrowsNothing()
        Using box As New myRichTextBox()
            Assert.Empty(ReportedErrors.During(Sub() GetType(Windows.Forms.Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(box, New Object() {New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Enter)})))
        End Using
    End Sub

    ''' <summary>
    ''' A member of Domain Admins passes the administrator test that SID-history work asks of the
    ''' logged-on user (J26); a user outside it does not.
    ''' </summary>
    <Fact>
    Public Sub J26_DomainAdminsMemberIsAdministrator()
        Assert.True(New ADEntry(DirectoryTests.PathOf("CN=App Admin,CN=Users")).RetIsMemberOfAdministrators())
        Assert.False(New ADEntry(DirectoryTests.PathOf("CN=John Doe,OU=Staff,OU=Company")).RetIsMemberOfAdministrators())
    End Sub

    ''' <summary>
    ''' Ok on a new profile (J77) passes the settings checks without an error, creates the group and
    ''' writes its settings there: the profile opened again shows the chosen ping timeout and the
    ''' refresh rate it had.
    ''' </summary>
    <Fact>
    Public Sub J77_NewProfileSavedWithOkIsShownOnReopening()
        Dim name As String = "Prof77" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim rdns As String = "CN=" & name & ",OU=Groups,OU=Company"
        Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text130, "OU=Groups,OU=Company")
        Try
            For Each r As myDataGridViewRow In f.myDataGridView1.Rows
                If r.PropData.PropName = "name" OrElse r.PropData.PropName = "sAMAccountName" Then r.Cells(1).Value = name
            Next
            Dim other As Integer = f.myListBox3.Items.Cast(Of Integer)().First(Function(i) i <> CInt(f.myListBox3.SelectedItem))
            f.myListBox3.SelectedItem = other
            Dim rate As Integer = CInt(f.myListBox4.SelectedItem)
            Assert.DoesNotContain(ReportedErrors.During(AddressOf f.myButton3.PerformClick), Function(e) e.Contains(GetType(FormSettings).FullName))
            Assert.True(f.IsDisposed)
            Assert.Equal(name, New ADEntry(DirectoryTests.PathOf(rdns)).RetAttrToString("sAMAccountName"))

            f = SelectionWindowTests.OpenOn(PrimaryStrings.Text036, rdns)
            Assert.Equal(other, CInt(f.myListBox3.SelectedItem))
            Assert.Equal(rate, CInt(f.myListBox4.SelectedItem))
        Finally
            Done(f)
            Call New ADChange(New ADEntry(DirectoryTests.PathOf(rdns)).RetItem(), False).SetDummyObject()
        End Try
    End Sub

    Private Shared Sub Done(ByVal f As FormSecond)
        If Not f.IsDisposed Then f.Close() : f.Dispose()
        WindowTests.Tool.Enabled = True
    End Sub

End Class
