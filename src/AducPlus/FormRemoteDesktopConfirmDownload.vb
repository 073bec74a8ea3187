Namespace AducPlus
''' <summary>
''' Confirms a download from the remote computer. Each open dialog gets its own queue number and is
''' registered in Control.ArrConfirmDownloads; incoming parts are matched to it by target path and
''' queue number.
''' </summary>
Public Class FormRemoteDesktopConfirmDownload

    Public Form As FormSecond

    '==============================================================================================================================================

    Sub New(ByVal sForm As FormSecond)

        Form = sForm

    End Sub

    Sub LoadForm()

        Try

            ' Check runs before the queue number, registration and close handler exist. A
            ' duplicate dialog for the same target therefore closes without sending a cancel and
            ' without being added to the list.
            If Check() Then
                Exit Sub
            End If

            DeclareQueueNumber()
            AddToConfirmDownloads()
            AdddHandlers()
            FillLabels()
            FormShow()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub DeclareQueueNumber()

        ' The counter is shared by download and upload dialogs, so every dialog gets a different
        ' queue number. Parts tagged with another number are ignored in AddPart and AddProhibit.
        myAppGlobalVariables.intFileQueueNumber = myAppGlobalVariables.intFileQueueNumber + 1
        intQueueNumber = myAppGlobalVariables.intFileQueueNumber

    End Sub

    Private Sub AddToConfirmDownloads()

        Control.ArrConfirmDownloads.Add(Me)

    End Sub

    Private Sub AdddHandlers()

        AddHandler Form.FormClosed, AddressOf FormClosed

    End Sub

    Private Sub FillLabels()

        Form.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceFromToFileSystem(Control.ImportTreeview.RootNode.Text, Control.MycompTreeview.RootNode.Text)
        ' Reads the first source object. With an empty source list this throws, and LoadForm's
        ' handler catches it.
        Form.myLabel3.Text = Localization.InterfaceStrings2.strFrInterfaceFromToFileSystem(CType(ArrSourceFileObjects(0), AddFilSysObj).ParentPath, TargetFileObject.Path)

    End Sub

    Private Sub FormShow()

        Form.Show()

    End Sub

    Private Sub FormClosed()

        Try

            ' Runs on every close, including the close after the last file arrives, so the server
            ' always receives a cancel request for this queue.
            SendCancelToServer()
            RemoveFromConfirmDownloads()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub SendCancelToServer()

        Dim a As New SendDataOverTCP(Control.Sender)
        ' Uses the same RequestFiles with only the last flag set. Start, stop and resume send the
        ' other flags below.
        a.Send(New SendData(RequestFiles, False, False, False, True))

    End Sub

    Private Sub RemoveFromConfirmDownloads()

        Control.ArrConfirmDownloads.Remove(Me)

    End Sub

    Private Delegate Sub DelAddPart()

    Sub AddPart(ByVal sSendPart As AddSendPart)

        ' Every registered dialog may receive a part. Both the target path and the queue number
        ' must match, otherwise the part belongs to another dialog.
        If sSendPart.RootTargetPath <> TargetFileObject.Path Then

            Exit Sub

        ElseIf sSendPart.QueueNumber <> intQueueNumber Then

            Exit Sub

        End If

        ' The counters are updated before UpdateProgressbar so the progress value and completion
        ' check see this part. The total count is taken fresh from each part.
        IncrementProgressValue(sSendPart)

        AddTransferedDataSize(sSendPart)

        InvokeFile.AddPart(sSendPart)

        UpdateProgressbar()

    End Sub

    Private Sub AddTransferedDataSize(ByVal sSendPart As AddSendPart)

        Control.FormSecond.Invoke(New DelAddPart(AddressOf UpdateTextData))

    End Sub

    Private Sub IncrementProgressValue(ByVal sSendPart As AddSendPart)

        intCopiedFiles = intCopiedFiles + 1
        intCopiableFiles = sSendPart.TotalCount
        ByteCount = sSendPart.ByteCount

    End Sub

    Private Sub UpdateTextData()

        ' Runs only once per dialog. The data amount label shows the ByteCount of the first part
        ' that arrives, and later parts do not change it.
        If stopOperationEnabled Then
            Exit Sub
        End If

        stopOperationEnabled = True
        ' 1048576 bytes is one MiB. For example 1572864 bytes shows as 1.5 next to the exact byte
        ' count.
        Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceDataAmount(Math.Round(ByteCount / 1048576, 2).ToString(), ByteCount.ToString())

    End Sub

    Private Sub UpdateProgressbar()

        ' Invoke runs UpdateValue on the UI thread that owns Control.FormSecond and blocks the
        ' caller until it finishes.
        Control.FormSecond.Invoke(New DelAddPart(AddressOf UpdateValue))

    End Sub

    Sub AddProhibit(ByVal sReceivePart As AddReceivePart)

        If sReceivePart.RootTargetPath <> TargetFileObject.Path Then

            Exit Sub

        ElseIf sReceivePart.QueueNumber <> intQueueNumber Then

            Exit Sub

        End If

        ' A refused file still counts as processed, so intCopiedFiles can reach the total and the
        ' dialog can close. It carries the total too, for when it comes before any sent part.
        IncrementProhibitCount(sReceivePart)
        UpdateProgressbar()

    End Sub

    Private Sub IncrementProhibitCount(ByVal sReceivePart As AddReceivePart)

        intCopiedFiles = intCopiedFiles + 1
        intCopiableFiles = sReceivePart.TotalCount

    End Sub

    Sub DoButtons(ByVal sButtonText As String)

        ' Matches the localized button text. Button1 switches between the copy and stop texts, so
        ' the same button starts, stops and resumes.
        Select Case sButtonText

            Case Localization.InterfaceStrings2.strFrInterfaceCopy

                DoCopy()

            Case Localization.InterfaceStrings2.strFrInterfaceStop

                DoStop()

        End Select

    End Sub

    Private Sub DoCopy()

        Try

            SendDataToServer()
            ChangeControls()
            StartProgressbar()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        Finally

            ' Set even when the send throws. From then on a Copy click sends the resume flags
            ' instead of the start request.
            firstCopy = True

        End Try

    End Sub

    Private Sub SendDataToServer()

        If firstCopy Then
            Exit Sub
        End If

        Dim a As New SendDataOverTCP(Control.Sender)
        a.Send(New SendData(RequestFiles, True, False, False, False))

    End Sub

    Private Sub ChangeControls()

        ' On the first click firstCopy is still False, so only the start request goes out. Later
        ' clicks send only this request.
        If Not firstCopy Then
            Exit Sub
        End If

        Dim a As New SendDataOverTCP(Control.Sender)
        a.Send(New SendData(RequestFiles, False, False, True, False))

    End Sub

    Private Sub StartProgressbar()

        ' Resets the bar on resume as well. intCopiedFiles is kept, so the next part restores the
        ' real percentage.
        Form.myProgressBar1.Value = 0
        Form.myProgressBar1.Visible = True

        Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        Form.myButton2.Enabled = False
        ' RequestFiles captures the checkbox value at first use, so it stays disabled and is not
        ' re-enabled on stop.
        Form.myCheckBox1.Enabled = False

    End Sub

    Private Sub DoStop()

        Try

            StopToServer()
            ReleaseStopToClient()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub StopToServer()

        Dim a As New SendDataOverTCP(Control.Sender)
        a.Send(New SendData(RequestFiles, False, True, False, False))

    End Sub

    Private Sub ReleaseStopToClient()

        Form.myProgressBar1.Visible = False

        Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceCopy
        Form.myButton2.Enabled = True

    End Sub

    Private Sub UpdateValue()

        Try

            ' An out-of-range value throws and is caught. Finally still runs the completion check.
            Form.myProgressBar1.Value = ProgressValue

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        Finally

            CheckForConfirmationReady()

        End Try

    End Sub

    Private Sub CheckForConfirmationReady()

        If intCopiedFiles <> intCopiableFiles Then
            Exit Sub
        End If

        ' Closing raises FormClosed, which sends the cancel request and unregisters the dialog.
        Form.Close()

    End Sub

    Private ReadOnly Property ProgressValue As Integer

        Get

            ' Example: 3 of 4 files gives 75. Every part, sent or refused, sets intCopiableFiles
            ' before this is read.
            Return CInt((intCopiedFiles / intCopiableFiles) * 100)

        End Get

    End Property

    '==============================================================================================================================================

    Private m_TargetTreeNode As myTreeNode

    Private ReadOnly Property TargetTreeNode As myTreeNode

        Get

            If m_TargetTreeNode Is Nothing Then
                m_TargetTreeNode = Form.FormRemoteDesktopUploadFiles.TargetTreeNode
            End If
            Return m_TargetTreeNode

        End Get

    End Property

    Private m_ArrSourceFileObjects As ArrayList

    Private ReadOnly Property ArrSourceFileObjects As ArrayList

        Get

            If m_ArrSourceFileObjects Is Nothing Then
                m_ArrSourceFileObjects = Form.FormRemoteDesktopUploadFiles.ArrFileObjects
            End If
            Return m_ArrSourceFileObjects

        End Get

    End Property

    Private m_TargetFileObject As AddFilSysObj

    Private ReadOnly Property TargetFileObject As AddFilSysObj

        Get

            If m_TargetFileObject Is Nothing Then
                If TargetTreeNode.IsFolder Then
                    ' Built once and cached. A non-folder node uses the computer item's text as
                    ' its parent path.
                    m_TargetFileObject = New AddFilSysObj(TargetTreeNode.DirInfo.Name, TargetTreeNode.DirInfo.FullName, TargetTreeNode.DirInfo.Parent.FullName, True)
                Else
                    m_TargetFileObject = New AddFilSysObj(TargetTreeNode.DirInfo.Name, TargetTreeNode.DirInfo.FullName, Localization.Helpers.AppHelper.AppComputer.Litem.Text, True)
                End If
            End If
            Return m_TargetFileObject

        End Get

    End Property

    Private m_RequestFiles As AddRequestFiles

    Private ReadOnly Property RequestFiles As AddRequestFiles

        Get

            If m_RequestFiles Is Nothing Then
                ' Captures the checkbox state and queue number when first read. That happens after
                ' DeclareQueueNumber, so the number is the one assigned to this dialog.
                m_RequestFiles = New AddRequestFiles(ArrSourceFileObjects, TargetFileObject, Form.myCheckBox1.Checked, intQueueNumber)
            End If
            Return m_RequestFiles

        End Get

    End Property

    Private m_Control As RDP

    Private ReadOnly Property Control As RDP

        Get

            If m_Control Is Nothing Then
                m_Control = Form.FormRemoteDesktop.Control
            End If
            Return m_Control

        End Get

    End Property

    Private m_InvokeFile As RDPInvokeFile

    Private ReadOnly Property InvokeFile As RDPInvokeFile

        Get

            If m_InvokeFile Is Nothing Then
                m_InvokeFile = New RDPInvokeFile(Control.Sender)
            End If
            Return m_InvokeFile

        End Get

    End Property

    '==============================================================================================================================================

    Private Function Check() As Boolean

        ' This instance is not yet in the list, so it can only match another open dialog.
        For Each b As FormRemoteDesktopConfirmDownload In Control.ArrConfirmDownloads
            If b.TargetFileObject.Path = TargetFileObject.Path Then
                Form.Close()
                Return True
            End If
        Next

        Return False

    End Function

    '==============================================================================================================================================

    Private intCopiedFiles As Integer

    Private intCopiableFiles As Integer

    Private firstCopy As Boolean

    Private ByteCount As Integer

    Private stopOperationEnabled As Boolean

    Private intQueueNumber As Integer

    '==============================================================================================================================================

End Class

End Namespace
