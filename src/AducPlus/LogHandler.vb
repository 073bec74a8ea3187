' Writes the messages gathered in Cache10 to the event log, then reports the outcome to the output
' pane. The text goes as one entry, or as several chunked entries when it is longer than
' NumericLimits.TimeoutLong. LogHandling first registers or updates a rollback record in IxaList
' built from the non-warning messages, then makes sure the log exists before writing. EventString,
' RollBackString, CatchString and ArrIntEvents are built once from Cache10 and cached. EventType
' and IntEvent are recomputed from Cache10 on every read.
Imports Localization

Namespace AducPlus
Public Class LogHandler
    Private BoolWriteCatched As Boolean
    Private EventString1 As String
    Private CatchString1 As String
    Private RollBackString1 As String
    Private MyType As System.Diagnostics.EventLogEntryType
    Private IntEventId As Integer
    Private MyListofEvents As ArrayList

    Public Sub LogHandling()
        Try
            ' EventString stays Nothing when Cache10 is empty, so this check must come before
            ' anything reads it.
            If CatchNoEvents() = True Then
                Exit Sub
            End If
            FormEventRoll()
            ReplaceLast()
            HandleWrite()
        Catch ex As Exception
            Dim cs As New ErrControl(ex)
            cs.FormErCon()
        End Try
    End Sub

    Private Sub HandleWrite()
        If CreateLog() = True Then
            Exit Sub
        End If
        ' A set BoolEndCatching skips both writes for this call.
        If RollbackFlags.BoolEndCatching = True Then
            Exit Sub
        End If
        HandleNormal()
        HandleCatched()
        RollbackFlags.BoolEndCatching = False
    End Sub

    Private Sub HandleNormal()
        ' Exactly one of HandleNormal and HandleCatched writes, since both compare the same length
        ' against the same limit.
        If EventString.Length <= NumericLimits.TimeoutLong Then
            Dim Tmp As Boolean = EventViewer.WriteToEventLog(EventString & StringTable.StrN() & ExtraPathStrings.ExtraPathPrefix, EventType, IntEvent)
            Dim tmpout As New WriteOutput
            tmpout.WriteToOutputBox(LocalizedStrings2.strFrInterfaceSingleWritten(Tmp.ToString))
        End If
    End Sub

    Private Sub HandleCatched()
        If EventString.Length <= NumericLimits.TimeoutLong Then
            Exit Sub
        Else
            ' Example with limit L and a text of 2.5L: the first pass writes L characters and
            ' leaves 1.5L; the second writes L and leaves 0.5L, which CatchTooShort writes and
            ' empties, giving three entries. A text of exactly 2L gives two entries.
            While CatchString.Length > 0
                CatchTooLong()
                CatchTooShort()
            End While
        End If
        Dim tmpout As New WriteOutput
        ' Reports True only if no chunk write returned False.
        tmpout.WriteToOutputBox(LocalizedStrings2.strFrInterfaceEventMultipleWritten((Not BoolWriteCatched).ToString))
    End Sub

    Private Sub CatchTooLong()
        If CatchString.Length > NumericLimits.TimeoutLong Then
            ' Every chunk except the last ends with ExtraPathSuffix. The last, written by
            ' CatchTooShort, ends with ExtraPathPrefix like a single entry.
            Dim TmpBool As Boolean = EventViewer.WriteToEventLog(CatchString.Substring(0, NumericLimits.TimeoutLong) & StringTable.StrN() & ExtraPathStrings.ExtraPathSuffix, EventType, IntEvent)
            If TmpBool = False Then
                BoolWriteCatched = True
            End If
            CatchString = CatchString.Substring(NumericLimits.TimeoutLong)
        End If
    End Sub

    Private Sub CatchTooShort()
        If CatchString.Length <= NumericLimits.TimeoutLong Then
            Dim TmpBool As Boolean = EventViewer.WriteToEventLog(CatchString & StringTable.StrN() & ExtraPathStrings.ExtraPathPrefix, EventType, IntEvent)
            If TmpBool = False Then
                BoolWriteCatched = True
            End If
            CatchString = String.Empty
        End If
    End Sub

    Private Sub FormEventRoll()
        If RollbackFlags.BoolEventRollCreated = True Then
            Exit Sub
        Else
            ' Created once, guarded by BoolEventRollCreated. RollBackString is Nothing when every
            ' message is a warning.
            Dim LogRoll As New AddRollBack(RollBackString)
            LogRoll.RMessage = RollBackString
            ListCaches.IxaList.Add(LogRoll)
            UiControls.ToolButton5.Enabled = False
        End If
    End Sub

    Private Sub ReplaceLast()
        If RollbackFlags.BoolEventRollEdited = True Then
            ' Overwrites the message of the IxaList entry at index NumericLimits.ValueUpperA
            ' instead of adding a new one.
            DirectCast(ListCaches.IxaList.Item(NumericLimits.ValueUpperA), AddRollBack).RMessage = RollBackString
        Else : Exit Sub
        End If
    End Sub

    Public Property CatchString() As String
        Get
            If CatchString1 Is Nothing Then
                CatchString1 = EventString
            End If
            Return CatchString1
        End Get
        Set(ByVal value As String)
            CatchString1 = value
        End Set
    End Property

    Public ReadOnly Property EventString() As String
        Get
            If EventString1 Is Nothing Then
                For Each TmpMessage As AddMessage In ListCaches.Cache10
                    ' Each message is preceded by StrN(), so the result starts with that
                    ' separator.
                    EventString1 = EventString1 & StringTable.StrN() & TmpMessage.Message
                Next TmpMessage
            End If
            Return EventString1
        End Get
    End Property

    Public ReadOnly Property RollBackString() As String
        Get
            If RollBackString1 Is Nothing Then
                For Each TmpMessage As AddMessage In ListCaches.Cache10
                    ' Warnings are left out of the rollback text but still appear in EventString.
                    If TmpMessage.EventType <> EventLogEntryType.Warning Then
                        RollBackString1 = RollBackString1 & StringTable.StrN() & TmpMessage.Message
                    End If
                Next TmpMessage
            End If
            Return RollBackString1
        End Get
    End Property

    Public ReadOnly Property EventType() As System.Diagnostics.EventLogEntryType
        Get
            MyType = EventLogEntryType.Information
            For Each TmpMessage As AddMessage In ListCaches.Cache10
                ' A single warning anywhere makes the whole entry a Warning; otherwise it is
                ' Information.
                If TmpMessage.EventType = EventLogEntryType.Warning Then
                    MyType = EventLogEntryType.Warning
                    Exit For
                End If
            Next TmpMessage
            Return MyType
        End Get
    End Property

    Public ReadOnly Property IntEvent() As Integer
        Get
            IntEventId = Nothing
            If ArrIntEvents.Count = 1 Then
                ' With one distinct ID, every message carries it, so item 0 is read. Several
                ' distinct IDs give the fixed value 9999, and none gives 0.
                IntEventId = DirectCast(ListCaches.Cache10.Item(0), AddMessage).EventID
            ElseIf ArrIntEvents.Count > 1 Then
                IntEventId = 9999
            End If
            Return IntEventId
        End Get
    End Property

    Public ReadOnly Property ArrIntEvents() As ArrayList
        Get
            If MyListofEvents Is Nothing Then
                MyListofEvents = New ArrayList
                For Each TmpMessage As AddMessage In ListCaches.Cache10
                    ' Contains compares the boxed Integers by value, so each ID is listed once.
                    If MyListofEvents.Contains(TmpMessage.EventID) = False Then
                        MyListofEvents.Add(TmpMessage.EventID)
                    End If
                Next TmpMessage
            End If
            Return MyListofEvents
        End Get
    End Property

    Private Function CatchNoEvents() As Boolean
        If ListCaches.Cache10.Count = 0 Then
            Return True
        End If
        Return Nothing
    End Function

    Private Function CreateLog() As Boolean
        ' Returns True, stopping the write, only when creation failed and BoolEventLogNotCreated
        ' is set. A failed creation with the flag clear still lets the write go ahead.
        If EventViewer.CreateLog(Helpers.AppHelper.SettingEventComputer, True) = True Then
        Else
            If RollbackFlags.BoolEventLogNotCreated = False Then
                Exit Function
            Else
                Dim TmpOut As New WriteOutput
                TmpOut.WriteToOutputBox(InterfaceStrings.strFrInterfaceUnabletowriteeventtoEventViewerLogFilenotfound)
                Return True
            End If
        End If
        Return Nothing
    End Function
End Class
End Namespace
