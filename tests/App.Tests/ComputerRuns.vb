Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Runs over computers from the tool window (J55): WS001 and this machine's computer object are put
''' in ListCaches.Cache3 as the list view does, the window is opened as MenuRedirect does and its
''' Run button is pressed.
''' </summary>
Public Class ComputerRunTests
    Inherits ProgramTest

    ''' <summary>Opens sKey on the two computers, presses Run and waits for the run to end.</summary>
    Private Shared Function Run(ByVal sKey As String) As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("CN=WS001,OU=Workstations,OU=Company")).RetItem())
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("CN=" & Environment.MachineName & ",CN=Computers")).RetItem())
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(sKey)
        ListCaches.Cache3.Clear()
        WaitFor(Function() f.myButton1.Enabled)
        f.myButton1.PerformClick()
        Assert.Equal(InterfaceStrings2.strFrInterfaceStop, f.myButton1.Text)
        WaitFor(Function() f.myButton1.Text = InterfaceStrings2.strFrInterfaceRun)
        Return f
    End Function

    ''' <summary>Pumps the window's messages until sDone holds or twenty seconds pass.</summary>
    Private Shared Sub WaitFor(ByVal sDone As Func(Of Boolean))
        Dim until As DateTime = DateTime.Now.AddSeconds(20)
        Do Until sDone() OrElse DateTime.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub J55_PingGivesARowForEachComputer()
        Dim f = Run(PrimaryStrings.Text032)
        Dim computers = f.myDataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value).ToUpperInvariant()).ToList()
        Done(f)
        Assert.Equal({"WS001", Environment.MachineName.ToUpperInvariant()}.OrderBy(Function(c) c), computers.OrderBy(Function(c) c))
    End Sub

    ''' <summary>A shutdown that reaches no computer leaves nothing to recheck: the timer stops.</summary>
    <Fact>
    Public Sub J55_ShutdownOfNoComputerStopsTheTimer()
        Dim f = Run(PrimaryStrings.Text033)
        Dim ticking As Boolean = f.myTimer1.Enabled
        Done(f)
        Assert.False(ticking)
    End Sub

End Class
