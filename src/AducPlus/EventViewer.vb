' Reads, writes and manages one named event log on a chosen computer, and shows its entries in
' list views and in a detail form's tree view. The shared helpers check, create, size, clear and
' delete the log, reporting through Messaging, MessageAsker or ErrControl rather than throwing.
' After WriteToEventLog writes an entry, DoAddEvent pushes the newest entry into every open event
' list held in ListCaches.Cache5. Instances are bound to one list view: the constructors copy its
' column PropData into mArrProps, and the list fill methods use that to build subitems. EventProps
' rebuilds a message that spans several adjacent entries, and AddNodes splits it into tree nodes.
Imports System
Imports System.Diagnostics
Imports Microsoft.Win32
Imports System.Management
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Security.AccessControl
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Globalization
Imports Localization


Namespace AducPlus
Partial Public Class EventViewer

#Region "Main Properties"

    Private mCounter As Integer = 1
    ''' <summary>
    ''' Stays Nothing when the instance is built from a list view alone, which is how DoAddEvent
    ''' builds it.
    ''' </summary>
    Private mForm As FormSecond
    Private mListView As myListView
    ''' <summary>
    ''' Holds each column's PropData in column order, so index a here matches column a and subitem a
    ''' of an item.
    ''' </summary>
    Private mArrProps As New ArrayList
    Private mColumns As ListView.ColumnHeaderCollection

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Binds to the form's myListView1 and reads its columns once, so columns added later are not
    ''' seen by this instance.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)
        Me.mForm = sForm
        Me.mListView = Me.mForm.myListView1
        Me.mColumns = Me.mListView.Columns
        DoFillColumns(Me.mArrProps, Me.mColumns)
    End Sub

    ''' <summary>
    ''' Used when only the list view is known, for example by DoAddEvent for each cached event list.
    ''' </summary>
    Public Sub New(ByVal sListView As myListView)
        Me.mListView = sListView
        Me.mColumns = Me.mListView.Columns
        DoFillColumns(Me.mArrProps, Me.mColumns)
    End Sub

#End Region

#Region "General Functions"

    ''' <summary>
    ''' Picks a computer for the event log by trying fallbacks in order: use the log on strComputer
    ''' if it exists, else create it there. If that fails and strComputer is the application's own
    ''' computer, it gives up. Otherwise it tries Helpers.MustHaveHelper.Computer the same way and
    ''' stores it as the EventComputer property. RollbackFlags.NoEventLog is True only when every
    ''' step failed.
    ''' </summary>
    Public Shared Sub CheckViewer(ByVal strComputer As String, ByVal sBoolMessage As Boolean)
        Try

            ' Reset first so that a success on any path leaves the flag False.
            RollbackFlags.NoEventLog = False

            If CheckLogExists(strComputer, sBoolMessage) = True Then
                Dim Msg As New WriteOutput
                Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettocomputer(strComputer)) : Exit Sub
            Else
                If CreateLog(strComputer, sBoolMessage) = True Then
                    Dim Msg As New WriteOutput
                    Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettocomputer(strComputer)) : Exit Sub
                Else
                    ' The comparison ignores case, so "PC1" and "pc1" count as the same computer
                    ' and no further fallback is tried.
                    If String.Compare(strComputer, Helpers.AppHelper.AppComputer.Computer, True, System.Globalization.CultureInfo.CurrentCulture) = 0 Then
                        Dim Msg As New WriteOutput
                        Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettodefaultcomputer(strComputer))
                        RollbackFlags.NoEventLog = True : Exit Sub
                    Else
                        ' This point is reached only when strComputer is not the application's
                        ' computer and no log could be found or made there.
                        If CheckLogExists(Helpers.MustHaveHelper.Computer, sBoolMessage) = True Then
                            Helpers.AppHelper.AppProps.DoSetProp(ControlNames.EventComputer, Helpers.MustHaveHelper.Computer)
                            Dim Msg As New WriteOutput
                            Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettoDefaultcomputer(strComputer, Helpers.MustHaveHelper.Computer))
                            Exit Sub
                        Else
                            If CreateLog(Helpers.MustHaveHelper.Computer, sBoolMessage) = True Then
                                Helpers.AppHelper.AppProps.DoSetProp(ControlNames.EventComputer, Helpers.MustHaveHelper.Computer)
                                Dim Msg As New WriteOutput
                                Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettoDefaultcomputer(strComputer, Helpers.MustHaveHelper.Computer))
                                Exit Sub
                            Else
                                Dim Msg As New WriteOutput
                                Msg.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissettodefaultcomputer(Helpers.MustHaveHelper.Computer))
                                ' Every attempt failed, and the flag tells other code there is no
                                ' usable log.
                                RollbackFlags.NoEventLog = True
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the log on the configured event computer, then refreshes the open event lists.
    ''' Returns True on success. On any other failure it shows the error and returns the Boolean
    ''' default False.
    ''' </summary>
    Public Shared Function WriteToEventLog(ByVal sEntry As String, ByVal sEventType As EventLogEntryType, ByVal sIntID As Integer) As Boolean
        Try
            Using Eventlog As New System.Diagnostics.EventLog
                Eventlog.Source = ObjectStateFlags.EventSource
                Eventlog.Log = Labels.EventLogName
                ' The target is the current SettingEventComputer setting, unlike the other
                ' overload, which takes the computer as a parameter.
                Eventlog.MachineName = Helpers.AppHelper.SettingEventComputer

                Eventlog.WriteEntry(sEntry, sEventType, sIntID)
            End Using

            ' Runs only after a successful write, so the entry just written is the last one that
            ' AddLastItem reads.
            DoAddEvent()

            Return True
        Catch ex As System.Exception
            ' The exception message is lowercased before the search, so the match depends on
            ' SecondaryStrings2.EventLogFileIsFull being in lower case.
            If ex.Message.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.EventLogFileIsFull) = True Then
                Dim myAsk As New MessageAsker(Nothing)
                If myAsk.AskLogIncrease = True Then
                    ' Retries the same write by recursion. If the log is still full, the user is
                    ' asked again, so the call repeats until a write succeeds or the user
                    ' declines.
                    Return WriteToEventLog(sEntry, sEventType, sIntID)
                End If
            Else
                Dim myerrorControl As New ErrControl(ex)
                myerrorControl.FormErCon()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies an existing entry's message, type and instance ID to the log on strComputer. It does
    ''' not refresh open lists.
    ''' </summary>
    Public Shared Function WriteToEventLog(ByVal strComputer As String, ByVal sEntry As System.Diagnostics.EventLogEntry) As Boolean
        Try
            Using Eventlog As New System.Diagnostics.EventLog
                Eventlog.Source = ObjectStateFlags.EventSource
                Eventlog.Log = Labels.EventLogName
                Eventlog.MachineName = strComputer

                ' CInt throws OverflowException for an InstanceId outside the Integer range; the
                ' Catch below reports it and the function returns False.
                Eventlog.WriteEntry(sEntry.Message, sEntry.EntryType, CInt(sEntry.InstanceId))
            End Using

            Return True
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Wraps every entry of the log on strComputer in a myListViewItem, in collection order and
    ''' without subitems. Returns whatever was collected before an error.
    ''' </summary>
    Public Shared Function AddItemsToArray(ByVal strComputer As String) As ArrayList
        Dim FArr As New ArrayList

        Try
            Dim MyEventLog As New EventLog
            MyEventLog.Source = ObjectStateFlags.EventSource
            MyEventLog.Log = Labels.EventLogName
            MyEventLog.MachineName = strComputer

            For Each [Event] As EventLogEntry In MyEventLog.Entries
                FArr.Add(New myListViewItem([Event]))
            Next

        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try

        Return FArr

    End Function

    ''' <summary>
    ''' Returns the raw EventLogEntry objects of the log on the computer named by the item's text,
    ''' in collection order.
    ''' </summary>
    Public Shared Function AddEntriesToArray(ByVal sComputerItem As myListViewItem) As ArrayList
        Dim FArr As New ArrayList

        Try
            Dim MyEventLog As New EventLog
            MyEventLog.Source = ObjectStateFlags.EventSource
            MyEventLog.Log = Labels.EventLogName
            MyEventLog.MachineName = sComputerItem.Text

            For Each [Event] As EventLogEntry In MyEventLog.Entries
                FArr.Add([Event])
            Next
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try

        Return FArr

    End Function

    ''' <summary>
    ''' Changes the log's maximum size only when it differs from the current value, and records the
    ''' old and new sizes as a message. For example, 512 to 1024 sets 1024 and logs both values,
    ''' while 512 to 512 does nothing.
    ''' </summary>
    Public Shared Sub SetSize(ByVal strComputer As String, ByVal sIntSize As Long)
        Try
            Dim EventLog As New System.Diagnostics.EventLog
            EventLog.Source = ObjectStateFlags.EventSource
            EventLog.Log = Labels.EventLogName
            EventLog.MachineName = strComputer
            Dim Size As Long = EventLog.MaximumKilobytes
            If sIntSize = Size Then
                Exit Sub
            Else
                EventLog.MaximumKilobytes = sIntSize
                Dim myMessaging As New Messaging(strComputer, Size.ToString, sIntSize.ToString, StringTableOne.Text27)
                myMessaging.DoAddMessage()
            End If

        Catch ex As System.NotSupportedException
            ' The platform's log has no size to set.
        Catch ex As System.Exception
            Dim myAsk As New MessageAsker(Nothing)
            myAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletochangeEventViewerLogFilesizeonexMessage(strComputer, ex.Message), InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the two-argument overload, but quiet when sBoolMessage is False. Returns True when
    ''' the size already matched, was changed or is not supported. Any other failure returns the
    ''' Boolean default False.
    ''' </summary>
    Public Shared Function SetSize(ByVal strComputer As String, ByVal sIntSize As Long, ByVal sBoolMessage As Boolean) As Boolean
        Try
            Dim EventLog As New System.Diagnostics.EventLog
            EventLog.Source = ObjectStateFlags.EventSource
            EventLog.Log = Labels.EventLogName
            EventLog.MachineName = strComputer
            Dim Size As Long = EventLog.MaximumKilobytes
            If sIntSize = Size Then
                Return True
            Else
                EventLog.MaximumKilobytes = sIntSize
                If sBoolMessage = True Then
                    Dim myMessaging As New Messaging(strComputer, Size.ToString, sIntSize.ToString, StringTableOne.Text27)
                    myMessaging.DoAddMessage()
                End If
                Return True
            End If

        Catch ex As System.NotSupportedException
            ' The platform's log has no size to set.
            Return True
        Catch ex As System.Exception
            If sBoolMessage = True Then
                Dim myAsk As New MessageAsker(Nothing)
                myAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletochangeEventViewerLogFilesizeonexMessage(strComputer, ex.Message), InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the log's MaximumKilobytes on strComputer. Errors while setting up the EventLog
    ''' object are reported but do not stop the read on the return line.
    ''' </summary>
    Public Shared Function GetSize(ByVal strComputer As String) As Long
        Dim EventLog As New System.Diagnostics.EventLog
        Try
            EventLog.Source = ObjectStateFlags.EventSource
            EventLog.Log = Labels.EventLogName
            EventLog.MachineName = strComputer
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try

        Return EventLog.MaximumKilobytes
    End Function

    ''' <summary>
    ''' Clears the log only if CheckLogExists confirms it, and that check may show its own message.
    ''' Returns True after clearing and recording the action. Returns False when the log is missing
    ''' or the clear fails.
    ''' </summary>
    Public Shared Function ClearLogFile(ByVal sComputerItem As myListViewItem) As Boolean
        Dim EventLog As New System.Diagnostics.EventLog
        Try
            If CheckLogExists(sComputerItem.Text, True) = True Then
                EventLog.Source = ObjectStateFlags.EventSource
                EventLog.Log = Labels.EventLogName
                EventLog.MachineName = sComputerItem.Text

                EventLog.Clear()

                Dim myMessaging As New Messaging(sComputerItem.Text, String.Empty, String.Empty, StringTableOne.Text28)
                myMessaging.DoAddMessage()
                Return True
            End If
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Refuses to delete the log on the computer that events are currently written to; it shows an
    ''' information box and returns False. Otherwise it deletes the log only if it exists.
    ''' </summary>
    Public Shared Function DelLogFile(ByVal sComputerItem As myListViewItem) As Boolean
        Try
            ' Both sides are lowercased with the current culture, so the comparison ignores case.
            If sComputerItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) = Helpers.AppHelper.SettingEventComputer.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                Dim MyAsk As New MessageAsker(Nothing)
                MyAsk.AskMessageBox(InterfaceStrings.strFrInterfaceEventsarewrittentotheLogFileon(sComputerItem.Text), InterfaceStrings2.strFrInterfaceInformation)
            Else
                If CheckLogExists(sComputerItem.Text, True) = True Then
                    ' EventLog.Delete removes the whole named log from that computer, not just its
                    ' entries.
                    EventLog.Delete(Labels.EventLogName, sComputerItem.Text)
                    Dim myMessaging As New Messaging(sComputerItem.Text, String.Empty, String.Empty, StringTableOne.Text52)
                    myMessaging.DoAddMessage()
                    Return True
                End If
            End If
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Returns True at once if the source already exists. Otherwise it registers the source under
    ''' the log name on strComputer, and CreateEventSource also creates the log if it is not there
    ''' yet. Returns False on failure.
    ''' </summary>
    Public Shared Function CreateLog(ByVal strComputer As String, ByVal sBoolMessage As Boolean) As Boolean
        Try
            ' The check passes False so that a missing log, which is the normal case here, shows
            ' no message.
            If CheckLogExists(strComputer, False) = True Then
                Return True
            Else
                Dim EventLogOb As New System.Diagnostics.EventSourceCreationData(ObjectStateFlags.EventSource, Labels.EventLogName)
                EventLogOb.MachineName = strComputer
                EventLog.CreateEventSource(EventLogOb)
                If sBoolMessage = True Then
                    Dim myMessaging As New Messaging(strComputer, String.Empty, String.Empty, StringTableOne.Text29)
                    myMessaging.DoAddMessage()
                End If
                Return True
            End If
        Catch ex As System.Exception
            If sBoolMessage = True Then
                Dim MyAsk As New MessageAsker(Nothing)
                MyAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletocreateEventVieweron(strComputer), InterfaceStrings2.strFrInterfaceInformation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Tests whether the event source is registered on strComputer. An empty name, a missing source
    ''' or a connection error each give False, with a message only when sBoolMessage is True.
    ''' </summary>
    Public Shared Function CheckLogExists(ByVal strComputer As String, ByVal sBoolMessage As Boolean) As Boolean
        Try
            ' An empty name is rejected before any remote call. With sBoolMessage False it falls
            ' through to the end and the function returns False.
            If strComputer = String.Empty Then
                If sBoolMessage = True Then
                    Dim MyAsk As New MessageAsker(Nothing)
                    MyAsk.AskMessageBox(InterfaceStrings.strFrInterfaceNoEventViewerComputerhasbeendefined, InterfaceStrings2.strFrInterfaceInformation)
                    Exit Function
                End If
            ElseIf EventLog.SourceExists(ObjectStateFlags.EventSource, strComputer) = False Then
                If sBoolMessage = True Then
                    Dim MyAsk As New MessageAsker(Nothing)
                    MyAsk.AskMessageBox(InterfaceStrings.strFrInterfacedoesnotcontainaneventlogfile(strComputer), InterfaceStrings2.strFrInterfaceInformation)
                    Exit Function
                End If
            Else
                Return True
            End If
        Catch ex As System.Exception
            If sBoolMessage = True Then
                Dim MyAsk As New MessageAsker(Nothing)
                MyAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletoconnecttoEventVieweron(strComputer), InterfaceStrings2.strFrInterfaceInformation)
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds the newest entry of the current event computer's log to the top of each open event
    ''' list.
    ''' </summary>
    Public Shared Sub DoAddEvent()
        Try
            For a As Integer = 0 To ListCaches.Cache5.Count - 1
                ' The cache may hold Nothing slots, which are skipped rather than cast.
                If ListCaches.Cache5.Item(a) Is Nothing Then Continue For
                Dim MyListView As myListView = DirectCast(ListCaches.Cache5.Item(a), myListView)
                Dim MyForm As FormSecond = MyListView.Form
                If MyListView.IsEvent = True Then
                    If MyForm IsNot Nothing Then
                        ' The sorter is removed so that the item inserted at index 0 stays at the
                        ' top instead of being re-sorted.
                        MyListView.ListViewItemSorter = Nothing
                        ' BeginUpdate and EndUpdate wrap the insert so the list redraws once.
                        MyListView.BeginUpdate()
                        Dim myevent As New EventViewer(MyListView)
                        myevent.AddLastItem(Helpers.AppHelper.SettingEventComputer)
                        MyListView.EndUpdate()
                        Helpers.ToPageHelper.ToolStrip(MyListView, MyListView.Form.myToolStripStatusLabel1)
                    End If
                End If
            Next
        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Empties every open event list and updates each status label. The log itself is not touched.
    ''' </summary>
    Public Shared Sub DoRemoveEvents()
        Try
            For a As Integer = 0 To ListCaches.Cache5.Count - 1
                If ListCaches.Cache5.Item(a) Is Nothing Then Continue For
                Dim MyListView As myListView = DirectCast(ListCaches.Cache5.Item(a), myListView)
                Dim MyForm As FormSecond = MyListView.Form
                If MyListView.IsEvent = True Then
                    If MyForm IsNot Nothing Then
                        MyListView.Items.Clear()
                        Helpers.ToPageHelper.ToolStrip(MyListView, MyListView.Form.myToolStripStatusLabel1)
                    End If
                End If
            Next
        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form of each open event list. It walks from the end so that, if closing removes
    ''' an entry from the cache, the indices still to visit stay valid.
    ''' </summary>
    Public Shared Sub DoCloseForms()
        Try
            For a As Integer = ListCaches.Cache5.Count - 1 To 0 Step -1
                If ListCaches.Cache5.Item(a) Is Nothing Then Continue For
                Dim MyListView As myListView = DirectCast(ListCaches.Cache5.Item(a), myListView)
                Dim MyForm As FormSecond = MyListView.Form
                If MyListView.IsEvent = True Then
                    If MyForm IsNot Nothing Then
                        MyForm.Close()
                    End If
                End If
            Next
        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail form for the list item at sIntIndex. It rebuilds a message that is split
    ''' over neighbouring entries, highlights those entries, shows category, ID, date and time, and
    ''' then builds the tree nodes.
    ''' </summary>
    Public Shared Sub EventProps(ByVal sForm As FormSecond, ByVal slItem As myListViewItem, ByVal sIntIndex As Integer)
        Try
            sForm.myTreeView1.Nodes.Clear()
            sForm.ArrEventMessage.Clear()

            Dim strFullMessage As String = slItem.EventEntry.Message
            Dim MyListView As myListView = sForm.AskingForm.myListView1

            ' Every row is reset to white first, so only the rows that belong to the current
            ' message end up gray.
            For Each Item As myListViewItem In MyListView.Items
                Item.BackColor = Color.White
                If Item.Index = sIntIndex Then
                    Item.BackColor = Color.LightGray
                End If
            Next

            Dim strNextMessage As String = String.Empty

            ' The next row is read only if it exists; for the last row strNextMessage stays empty
            ' and cannot match the suffix.
            If MyListView.Items.Count > sIntIndex + 1 Then
                strNextMessage = DirectCast(MyListView.Items(sIntIndex + 1), myListViewItem).EventEntry.Message
            End If

            ' The message is rebuilt only when the selected entry or the row after it ends with
            ' the continuation suffix. Otherwise the selected message is shown alone.
            If strFullMessage.EndsWith(ExtraPathStrings.ExtraPathSuffix) Or strNextMessage.EndsWith(ExtraPathStrings.ExtraPathSuffix) Then
                ' Removes the marker text joined to the suffix, so a piece that ended with that
                ' pair no longer ends with the suffix.
                strFullMessage = strFullMessage.Replace(String.Concat(StringTable.RemoveTextFromPacket(), ExtraPathStrings.ExtraPathSuffix), String.Empty)
                For a As Integer = sIntIndex - 1 To 0 Step -1
                    ' When the selected message already ends with the prefix and the next row
                    ' continues it, the selected row starts the chain, so nothing above it is
                    ' added.
                    If strFullMessage.EndsWith(ExtraPathStrings.ExtraPathPrefix) AndAlso strNextMessage.EndsWith(ExtraPathStrings.ExtraPathSuffix) Then
                        Exit For
                    End If
                    Dim NewSlItem As myListViewItem = DirectCast(MyListView.Items(a), myListViewItem)
                    Dim strNewFullMessage As String = NewSlItem.EventEntry.Message
                    NewSlItem.BackColor = Color.LightGray
                    strNewFullMessage = strNewFullMessage.Replace(String.Concat(StringTable.RemoveTextFromPacket(), ExtraPathStrings.ExtraPathSuffix), String.Empty)
                    strFullMessage = String.Concat(strFullMessage, strNewFullMessage)

                    If strNewFullMessage.EndsWith(ExtraPathStrings.ExtraPathPrefix) Then
                        DoAddEventCategoryAndID(sForm, NewSlItem)
                        Exit For
                    End If
                Next

                ' Walks down while rows end with the suffix, putting each one in front of the
                ' text. Continuing the example, if row 5 ends with the suffix and row 6 does not,
                ' the result is message 5, then 4, then 3.
                For a As Integer = sIntIndex + 1 To MyListView.Items.Count - 1
                    Dim NewSlItem As myListViewItem = DirectCast(MyListView.Items(a), myListViewItem)
                    Dim strNewEntry As String = NewSlItem.EventEntry.Message
                    If strNewEntry.EndsWith(ExtraPathStrings.ExtraPathSuffix) = False Then
                        Exit For
                    Else
                        NewSlItem.BackColor = Color.LightGray
                        strNewEntry = strNewEntry.Replace(String.Concat(StringTable.RemoveTextFromPacket(), ExtraPathStrings.ExtraPathSuffix), String.Empty)
                        strFullMessage = String.Concat(strNewEntry, strFullMessage)
                    End If
                Next
            End If

            DoAddEventCategoryAndID(sForm, slItem)
            AddNodes(strFullMessage, sForm)
            ' The status label shows the number of tree nodes that AddNodes created.
            sForm.myToolStripStatusLabel1.Text = InterfaceStrings2.strFrInterfaceCountItems(sForm.myTreeView1.Nodes.Count.ToString)

        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Strips the marker strings, splits the text on StringResources2.OutputPrefix, and adds one
    ''' tree node per piece after the first. Each piece is also kept in sForm.ArrEventMessage with
    ''' the prefix put back.
    ''' </summary>
    Public Shared Sub AddNodes(ByVal strFullMessage As String, ByVal sForm As FormSecond)
        Try

            Dim NewFullMessage As String = strFullMessage
            NewFullMessage = NewFullMessage.Replace(StringTable.RemoveTextFromPacket(), String.Empty)
            NewFullMessage = NewFullMessage.Replace(ExtraPathStrings.ExtraPathPrefix, String.Empty)
            NewFullMessage = NewFullMessage.Replace(ExtraPathStrings.ExtraPathSuffix, String.Empty)
            ' A limit of -1 keeps every piece. For example, text with two prefixes gives three
            ' pieces, and index 0 (the text before the first prefix) is skipped, which makes two
            ' nodes.
            Dim splitarray() As String = Split(NewFullMessage, StringResources2.OutputPrefix, -1, Microsoft.VisualBasic.CompareMethod.Binary)
            For b As Integer = 1 To splitarray.Length - 1


                Dim newnode As New myTreeNode
                ' The node shows only the text before the first separator, while FullEventMessage
                ' keeps the whole piece.
                newnode.Text = FlipMessage(splitarray(b))
                newnode.FullEventMessage = splitarray(b)

                ' The node takes the EventID of the first category whose name appears in its text.
                ' If none match, EventID is left as it was.
                For Each AEC As AddEventCategory In Arrs.ArrEventCategories()
                    If newnode.Text.Contains(AEC.Category) Then
                        newnode.EventID = AEC.EventID
                        Exit For
                    End If
                Next

                sForm.myTreeView1.Nodes.Add(newnode)
                sForm.ArrEventMessage.Add(String.Concat(StringResources2.OutputPrefix, newnode.Text))

            Next
        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the part of strMessage before the first Labels.MessageSeparator, or the whole string
    ''' when no separator is present.
    ''' </summary>
    Private Shared Function FlipMessage(ByVal strMessage As String) As String
        Dim notefield() As String = Split(strMessage, Labels.MessageSeparator)
        strMessage = notefield(0)

        Return strMessage
    End Function


#End Region

#Region "List View Functions"

    ''' <summary>
    ''' Adds one item per log entry directly to the bound list, starting at the last index, so the
    ''' last entry in the collection shows at the top.
    ''' </summary>
    Public Sub AddItems(ByVal strComputer As String)
        Try
            Dim MyEventLog As New EventLog
            MyEventLog.Source = ObjectStateFlags.EventSource
            MyEventLog.Log = Labels.EventLogName
            MyEventLog.MachineName = strComputer

            ' Sorting is turned off so the list keeps the order in which items are added.
            mListView.Sorting = SortOrder.None

            Dim Item As myListViewItem

            For a As Integer = MyEventLog.Entries.Count - 1 To 0 Step -1
                Item = New myListViewItem(MyEventLog.Entries.Item(a))
                DoAddSubitems(Item)
                mListView.Items.Add(Item)
            Next

        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same items as AddItems, with subitems, but returns them instead of adding them.
    ''' Errors are ignored and give a partial or empty list.
    ''' </summary>
    Public Function ReturnItems(ByVal strComputer As String) As ArrayList
        Dim FArr As New ArrayList

        Try
            Dim MyEventLog As New EventLog
            MyEventLog.Source = ObjectStateFlags.EventSource
            MyEventLog.Log = Labels.EventLogName
            MyEventLog.MachineName = strComputer

            Dim Item As myListViewItem

            For a As Integer = MyEventLog.Entries.Count - 1 To 0 Step -1

                Item = New myListViewItem(MyEventLog.Entries.Item(a))
                DoAddSubitems(Item)
                FArr.Add(Item)
            Next

        Catch ex As System.Exception

        End Try

        Return FArr
    End Function

    ''' <summary>
    ''' The loop stops after its first pass, so only the entry at the last index is inserted at the
    ''' top of the list. For example, with 5 entries only index 4 is added; with 0 entries nothing
    ''' is added.
    ''' </summary>
    Public Sub AddLastItem(ByVal strComputer As String)
        Try

            Dim MyEventLog As New EventLog
            MyEventLog.Source = ObjectStateFlags.EventSource
            MyEventLog.Log = Labels.EventLogName
            MyEventLog.MachineName = strComputer

            For a As Integer = MyEventLog.Entries.Count - 1 To 0 Step -1
                Dim [Event] As EventLogEntry = MyEventLog.Entries.Item(a)
                Dim Item As New myListViewItem([Event])
                DoAddSubitems(Item)

                mListView.Items.Insert(0, Item)
                Exit For
            Next

        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Adds one subitem per column the item does not have yet, read from its event entry.
    ''' </summary>
    Public Sub DoAddSubitems(ByVal slItem As myListViewItem)
        ' Starts at the current subitem count, so existing subitems are kept and calling it again
        ' adds nothing. For example, with 1 subitem and 4 columns it adds values for columns 1 to
        ' 3.
        For a As Integer = slItem.SubItems.Count To mArrProps.Count - 1
            slItem.SubItems.Add(New mySubItem(CStr(ReturnEventProp(CType(mArrProps(a), AddProp), slItem.EventEntry))))
        Next
    End Sub

    ''' <summary>
    ''' Collects each column header's PropData in column order. Every column must be a
    ''' myListViewColumnHeader, or the cast fails and is reported.
    ''' </summary>
    Private Shared Sub DoFillColumns(ByVal sArrProps As ArrayList, ByVal sColumns As ListView.ColumnHeaderCollection)
        Try
            For Each MyColumnHeader As myListViewColumnHeader In sColumns
                sArrProps.Add(MyColumnHeader.PropData)
            Next
        Catch ex As System.Exception
            Dim myerrorControl As New ErrControl(ex)
            myerrorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' With no declared return type this returns Object, which is why the caller applies CStr. It
    ''' maps a column identifier to the matching entry field. Unknown identifiers and errors give an
    ''' empty string.
    ''' </summary>
    Private Shared Function ReturnEventProp(ByVal sProp As AddProp, ByVal sEntry As EventLogEntry)
        Dim strEventProp As String = String.Empty
        Try
            Select Case sProp.Identifier
                Case LocalizedStrings.strFrEventDescription()
                    ' The description has the marker strings removed, so column text does not show
                    ' the continuation markers.
                    strEventProp = sEntry.Message.Replace((StringTable.RemoveTextFromPacket()), String.Empty)
                    strEventProp = strEventProp.Replace(ExtraPathStrings.ExtraPathPrefix, String.Empty)
                    strEventProp = strEventProp.Replace(ExtraPathStrings.ExtraPathSuffix, String.Empty)
                Case WmiLabels.strFrDate
                    strEventProp = sEntry.TimeWritten.ToShortDateString
                Case WmiLabels.strFrTime
                    strEventProp = sEntry.TimeWritten.ToLongTimeString
                Case WmiLabels.strFrSource
                    strEventProp = sEntry.Source
                Case WmiLabels.strFrCategoryNumber
                    strEventProp = sEntry.CategoryNumber.ToString
                Case LocalizedStrings.strFrEvent
                    strEventProp = sEntry.InstanceId.ToString
                Case StringTableTwo.Message02
                    strEventProp = sEntry.UserName
                Case LocalizedStrings.strFrComputer
                    strEventProp = sEntry.MachineName
                Case WmiLabels.strFrCategory
                    ' Category is looked up by matching the entry's InstanceId to a configured
                    ' EventID. With no match the cell stays empty.
                    For Each AEC As AddEventCategory In Arrs.ArrEventCategories()
                        If AEC.EventID = sEntry.InstanceId Then
                            strEventProp = AEC.Category
                            Exit For
                        End If
                    Next
            End Select
        Catch ex As System.Exception

        End Try

        Return strEventProp
    End Function

    ''' <summary>
    ''' Fills the detail labels from one entry. If no category matches its InstanceId, myLabel5
    ''' keeps its earlier text while the other three labels are still updated.
    ''' </summary>
    Private Shared Sub DoAddEventCategoryAndID(ByVal sForm As FormSecond, ByVal slItem As myListViewItem)
        Try

            For Each AEC As AddEventCategory In Arrs.ArrEventCategories()
                If AEC.EventID = slItem.EventEntry.InstanceId Then
                    sForm.myLabel5.Text = AEC.Category
                    Exit For
                End If

            Next

            sForm.myLabel6.Text = slItem.EventEntry.InstanceId.ToString
            sForm.myLabel7.Text = slItem.EventEntry.TimeWritten.ToShortDateString()
            sForm.myLabel8.Text = slItem.EventEntry.TimeWritten.ToLongTimeString()
        Catch ex As System.Exception
            Dim MyerrorControl As New ErrControl(ex)
            MyerrorControl.FormErCon()
        End Try
    End Sub

#End Region

End Class
End Namespace
