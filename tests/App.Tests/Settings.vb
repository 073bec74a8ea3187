Imports System.Threading
Imports AducPlus
Imports Localization

''' <summary>
''' The program's own settings (J76) and the checks they pass through on Ok, the output box of the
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
    ''' their checks on the way), and the window opened again shows it.
    ''' </summary>
    <Fact>
    Public Sub J76_SettingSavedWithOkIsShownOnReopening()
        Dim before As Integer = Helpers.AppHelper.SettingPingTimeOut
        Dim f = OpenSettings()
        Try
            Assert.Equal(before, CInt(f.myListBox3.SelectedItem))
            Dim other As Integer = f.myListBox3.Items.Cast(Of Integer)().First(Function(i) i <> before)
            f.myListBox3.SelectedItem = other
            f.myButton3.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal(other, Helpers.AppHelper.SettingPingTimeOut)

            f = OpenSettings()
            Assert.Equal(other, CInt(f.myListBox3.SelectedItem))
        Finally
            Helpers.AppHelper.AppProps.DoSetProp(ControlNames.AppPingTimeOut, before.ToString())
            If Not f.IsDisposed Then f.Close() : f.Dispose()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>Where the platform's event log has no size to set, setting a size passes.</summary>
    <Fact>
    Public Sub EventLogWithoutSizeLetsTheSizeStepPass()
        Assert.True(EventViewer.SetSize(Helpers.MustHaveHelper.Computer, 1024, False))
    End Sub

    ''' <summary>
    ''' Lines written off the window's thread wait in the buffer; the window's thread, named as the
    ''' start names it, writes them into the output box.
    ''' </summary>
    <Fact>
    Public Sub J01_BufferedLinesReachTheOutputBoxOnTheWindowsThread()
        Dim line As String = "output line " & Guid.NewGuid().ToString("N")
        ListCaches.Cache9.Clear()
        Dim worker As New Thread(Sub() Call New WriteOutput().WriteToOutputBox(line))
        worker.Start() : worker.Join()
        Assert.Contains(line, ListCaches.Cache9.Cast(Of Object)().Select(Function(o) o.ToString()))

        Dim box As myOutPutBox = Nothing
        Dim ui As New Thread(Sub()
                                 Thread.CurrentThread.Name = Software.Threads.strMainThreadName
                                 box = New myOutPutBox(True)
                                 Try
                                     Call New WriteOutput().WriteArrayToBox()
                                 Finally
                                     ListCaches.Cache8.Remove(box)
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start() : ui.Join()
        Assert.Contains(box.Items.Cast(Of myOutputBoxItem)(), Function(i) i.Message.Contains(line))
        Assert.Empty(ListCaches.Cache9)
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

End Class
