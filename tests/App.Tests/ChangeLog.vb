Imports System.Diagnostics
Imports AducPlus
Imports Localization

''' <summary>
''' The program's change log in the local event log (MONO_EVENTLOG_TYPE): the log found or made at
''' start (J64), a change message written through Finish/LogHandler with its rollback record (J67),
''' clearing and the refused delete (J66), and LogHandler's rules for the entry it writes.
''' </summary>
Public Class ChangeLogTests
    Inherits ProgramTest

    Private Shared ReadOnly Property EventComputer As String
        Get
            Dim t = WindowTests.Tool
            EventViewer.CheckViewer(Helpers.AppHelper.SettingEventComputer, False)
            Return Helpers.AppHelper.SettingEventComputer
        End Get
    End Property

    Friend Shared Function Entries() As List(Of EventLogEntry)
        Return EventViewer.AddEntriesToArray(New myListViewItem(EventComputer)).Cast(Of EventLogEntry)().ToList()
    End Function

    <Fact>
    Public Sub J64_StartFindsOrMakesTheProgramsLog()
        Dim pc As String = EventComputer
        Assert.False(RollbackFlags.NoEventLog)
        Assert.True(EventViewer.CheckLogExists(pc, False))
        Assert.True(EventViewer.CreateLog(pc, False))
        Assert.False(EventViewer.CheckLogExists(String.Empty, False))
    End Sub

    ''' <summary>A logged change becomes one event-log entry with its ID and one rollback record.</summary>
    <Fact>
    Public Sub J67_ChangeIsLoggedWithRollbackRecord()
        Dim before As Integer = Entries().Count
        Dim rollbacks As Integer = ListCaches.IxaList.Count
        ListCaches.Cache10.Clear()
        Call New Messaging("description", "Test Log", "before", "after", "contact", StringTableOne.Text01, "test.local").DoAddMessage()
        Assert.Equal(1, ListCaches.Cache10.Count)
        Call New Finish().DoFinish()

        Assert.Empty(ListCaches.Cache10)
        Dim now = Entries()
        Assert.Equal(before + 1, now.Count)
        Assert.Equal(1001L, now.Last().InstanceId)
        Assert.Equal(rollbacks + 1, ListCaches.IxaList.Count)
        Dim roll As AddRollBack = DirectCast(ListCaches.IxaList(ListCaches.IxaList.Count - 1), AddRollBack)
        Assert.False(String.IsNullOrEmpty(roll.Message))
        Assert.False(roll.IsDone)
    End Sub

    ''' <summary>
    ''' One warning makes the entry a warning and leaves its text out of the rollback text; one ID is
    ''' kept, several become 9999.
    ''' </summary>
    <Fact>
    Public Sub LogHandlerEntryRules()
        ListCaches.Cache10.Clear()
        Try
            ListCaches.Cache10.Add(New AddMessage("first change", EventLogEntryType.Information, 1001))
            Dim one As New LogHandler()
            Assert.Equal(1001, one.IntEvent)
            Assert.Equal(EventLogEntryType.Information, one.EventType)

            ListCaches.Cache10.Add(New AddMessage("a warning", EventLogEntryType.Warning, 1003))
            Dim two As New LogHandler()
            Assert.Equal(9999, two.IntEvent)
            Assert.Equal(EventLogEntryType.Warning, two.EventType)
            Assert.Contains("a warning", two.EventString)
            Assert.Contains("first change", two.RollBackString)
            Assert.DoesNotContain("a warning", two.RollBackString)
        Finally
            ListCaches.Cache10.Clear()
        End Try
        Assert.Equal(0, New LogHandler().IntEvent)
    End Sub

    <Fact>
    Public Sub J66_ClearEmptiesTheLogButTheActiveLogIsNotDeleted()
        Dim pc As String = EventComputer
        Call New Messaging("description", "Test Clear", "one", "two", "contact", StringTableOne.Text01, "test.local").DoAddMessage()
        Call New Finish().DoFinish()
        Assert.NotEmpty(Entries())

        Assert.True(EventViewer.ClearLogFile(New myListViewItem(pc)))
        Assert.Empty(Entries())
        ListCaches.Cache10.Clear()

        Assert.False(EventViewer.DelLogFile(New myListViewItem(pc)))
        Assert.True(EventViewer.CheckLogExists(pc, False))
    End Sub

End Class
