Namespace AducPlus
''' <summary>
''' Confirms an upload to the remote computer. Parts are sent through a FileQueue timer, and
''' progress follows the queue's ItemSent event.
''' </summary>
Public Class FormRemoteDesktopConfirmUpload

    Public Form As FormSecond

    '==============================================================================================================================================

    Sub New(ByVal sForm As FormSecond)

        Form = sForm

    End Sub

    Sub LoadForm()

        Try

            If Check() Then
                Exit Sub
            End If

            ' Must run before AddToArrConfirmUpload. That step first reads FileQueue, which bakes
            ' intQueueNumber into the queue.
            DeclareQueueNumber()
            AddToArrConfirmUpload()
            AddHandlers()
            FillLabels()
            FormShow()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub DeclareQueueNumber()

        myAppGlobalVariables.intFileQueueNumber = myAppGlobalVariables.intFileQueueNumber + 1
        intQueueNumber = myAppGlobalVariables.intFileQueueNumber

    End Sub

    Private Sub AddToArrConfirmUpload()

        Control.ArrConfirmUploads.Add(Me)
        Control.ArrFileQueues.Add(FileQueue)

    End Sub

    Private Sub AddHandlers()

        ' ItemSent may be raised off the UI thread, so QueueInCache marshals the progress update
        ' through Invoke.
        AddHandler FileQueue.ItemSent, AddressOf QueueInCache
        AddHandler Form.FormClosed, AddressOf FormClosed

    End Sub

    Private Sub FillLabels()

        Form.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceFromToFileSystem(Control.MycompTreeview.RootNode.Text, Control.ImportTreeview.RootNode.Text)
        ' An empty source list throws here and is caught in LoadForm.
        Form.myLabel3.Text = Localization.InterfaceStrings2.strFrInterfaceFromToFileSystem(CType(ArrSourceFileObjects(0), AddFilSysObj).ParentPath, TargetFileObject.Path)

    End Sub

    Private Sub FormShow()

        Form.Show()

    End Sub

    Private Sub FormClosed()

        Try

            RemoveFromArrConfirmUpload()
            ' Removes the dialog from ArrConfirmUploads and disposes the queue.
            DisposeFileQueue()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub RemoveFromArrConfirmUpload()

        Control.ArrConfirmUploads.Remove(Me)

    End Sub

    Private Sub DisposeFileQueue()

        FileQueue.Dispose()

    End Sub

    Sub DoButtons(ByVal sButtonText As String)

        Select Case sButtonText

            Case Localization.InterfaceStrings2.strFrInterfaceCopy

                DoCopy()

            Case Localization.InterfaceStrings2.strFrInterfaceStop

                DoStop()

        End Select

    End Sub

    Private Sub DoCopy()

        Try

            ' The part list must be assigned before the timer starts. Reading SendFiles here also
            ' captures the checkbox state on the first copy.
            DefineFileQueue()
            UpdateInfoLabel()
            StartFileQueue()
            StartProgressbar()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub DefineFileQueue()

        FileQueue.FileQueueArray = SendFiles.ArrPartsAsSendData

    End Sub

    Private Sub UpdateInfoLabel()

        ' 1048576 bytes is one MiB. For example 1572864 bytes shows as 1.5.
        Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceDataAmount(Math.Round(SendFiles.ByteCount / 1048576, 2).ToString(), SendFiles.ByteCount.ToString())

    End Sub

    Private Sub StartFileQueue()

        FileQueue.StartTimer()

    End Sub

    Private Sub StartProgressbar()

        Form.myProgressBar1.Value = 0
        Form.myProgressBar1.Visible = True

        Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        Form.myButton2.Enabled = False
        Form.myCheckBox1.Enabled = False

    End Sub

    Private Sub DoStop()

        Try

            StopFileQueue()
            ReleaseStopToClient()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub StopFileQueue()

        FileQueue.StopTimer()

    End Sub

    Private Sub ReleaseStopToClient()

        Form.myProgressBar1.Visible = False

        Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceCopy
        Form.myButton2.Enabled = True

    End Sub

    Private Delegate Sub DelQueueInCache()

    Private Sub QueueInCache()

        Control.FormSecond.Invoke(New DelQueueInCache(AddressOf SetProgress))

    End Sub

    Private Sub SetProgress()

        Try

            Form.myProgressBar1.Value = ProgressValue

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        Finally

            CheckForConfirmationReady()

        End Try

    End Sub

    Private Sub CheckForConfirmationReady()

        ' The queue array empties as parts are sent. At zero the dialog closes itself.
        If FileQueue.FileQueueArray.Count <> 0 Then
            Exit Sub
        End If

        Form.Close()

    End Sub

    Private ReadOnly Property ProgressValue As Integer

        Get

            ' Example: 10 parts with 3 left gives (10 - 3 - 1) / 10 = 60. With PartCount 0 the
            ' division fails and SetProgress catches it.
            Return CInt(((FileQueue.PartCount - FileQueue.FileQueueArray.Count - 1) / FileQueue.PartCount) * 100)

        End Get

    End Property


    '==============================================================================================================================================

    Private m_FileQueue As FileQueue

    Public ReadOnly Property FileQueue As FileQueue

        Get

            If m_FileQueue Is Nothing Then
                ' Queue number and target path are fixed at first access.
                m_FileQueue = New FileQueue(Control, intQueueNumber, TargetFileObject.Path, True)
            End If
            Return m_FileQueue

        End Get

    End Property

    Private m_SendFiles As SendFiles

    Private ReadOnly Property SendFiles As SendFiles

        Get

            If m_SendFiles Is Nothing Then
                ' Created on the first Copy click. Later clicks reuse it, so the checkbox value
                ' from that click stays in effect.
                m_SendFiles = New SendFiles(ArrSourceFileObjects, TargetFileObject, Form.myCheckBox1.Checked, intQueueNumber)
            End If
            Return m_SendFiles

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
                m_TargetFileObject = Form.FormRemoteDesktopUploadFiles.TargetTreeNode.FileObject
            End If
            Return m_TargetFileObject

        End Get

    End Property

    Private m_Control As RDP

    Public ReadOnly Property Control As RDP

        Get

            If m_Control Is Nothing Then
                m_Control = Form.FormRemoteDesktop.Control
            End If
            Return m_Control

        End Get

    End Property

    '==============================================================================================================================================

    Private Function Check() As Boolean

        ' This instance is not yet registered, so a match is always another open upload dialog.
        For Each b As FormRemoteDesktopConfirmUpload In Control.ArrConfirmUploads
            If b.TargetFileObject.Path = TargetFileObject.Path Then
                Form.Close()
                Return True
            End If
        Next

        Return False

    End Function

    '==============================================================================================================================================

    Private intQueueNumber As Integer

End Class
End Namespace
