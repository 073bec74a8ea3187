' Holds the file and folder dialogs that the open and save classes use for one FormSecond, and
' reports save failures. Each dialog property creates and configures its dialog on first read and
' then returns the same object, so names and folders picked earlier stay on it. The open and save
' classes each build their own SharedFile in their constructor, so they do not share dialogs with
' each other. OutPutMessage turns a file-in-use error into a plain message box and sends anything
' else to ErrControl.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SharedFile

    ''' <summary>
    ''' The form whose InheritedItem text seeds the XML and folder dialogs and which is passed to
    ''' MessageAsker.
    ''' </summary>
    Private _firstForm As FormSecond

    Private _txtSaveDialog As SaveFileDialog
    Private _xlsSaveDialog As SaveFileDialog
    Private _xmlSaveDialog As SaveFileDialog
    Private _printDialog As FolderBrowserDialog

    Private _xmlOpenDialog As OpenFileDialog
    Private _txtOpenDialog As OpenFileDialog


    Public Sub New(ByVal sForm As FormSecond)

        Me._firstForm = sForm
    End Sub

#Region "Generic SaveFileDialogs And OpenFileDialogs"
    Public Sub OutPutMessage(ByVal sEx As Exception)

        ' The message is lower-cased with the current culture before the Contains check, so the
        ' match only succeeds when the UsedByAnotherProcess marker is itself lower case.
        If sEx.Message.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.UsedByAnotherProcess) Then

            Dim strMessage As String = InterfaceStrings.strFrInterfaceUnabletosaveDataFileisbeingusedbyanotherprocess
            Dim strTitle As String = InterfaceStrings2.strFrInterfaceInformation

            Dim askDialog As New MessageAsker(Me._firstForm)
            askDialog.AskMessageBox(strMessage, strTitle)
        Else
            Dim errControl As New ErrControl(sEx)
            errControl.FormErCon()
        End If
    End Sub

    Public Property TxtSaveDialog() As SaveFileDialog

        Get
            ' Settings apply only on creation; a dialog assigned through the setter is returned as
            ' given, and assigning Nothing makes the next read build a fresh default dialog.
            If Me._txtSaveDialog Is Nothing Then

                Me._txtSaveDialog = New SaveFileDialog

                With Me._txtSaveDialog
                    .Filter = ExtraStringResources.Value002
                    ' FilterIndex is 1-based, so 1 selects the first filter in the filter string.
                    .FilterIndex = 1
                    .Title = FileDialogStrings.strFrInterfaceSaveToTXT
                    .CheckPathExists = True
                End With
            End If

            Return Me._txtSaveDialog
        End Get

        Set(ByVal value As SaveFileDialog)
            Me._txtSaveDialog = value
        End Set

    End Property

    Public Property XlsSaveDialog() As SaveFileDialog

        Get
            If Me._xlsSaveDialog Is Nothing Then

                Me._xlsSaveDialog = New SaveFileDialog

                With Me._xlsSaveDialog
                    .Filter = ExtraStringResources.Value003
                    .FilterIndex = 1
                    .Title = FileDialogStrings.strFrInterfaceSaveToXLS
                    .CheckPathExists = True
                End With
            End If

            Return Me._xlsSaveDialog
        End Get

        Set(ByVal value As SaveFileDialog)
            Me._xlsSaveDialog = value
        End Set

    End Property

    Public Property XmlSaveDialog() As SaveFileDialog

        Get
            If Me._xmlSaveDialog Is Nothing Then

                Me._xmlSaveDialog = New SaveFileDialog

                With Me._xmlSaveDialog
                    .Filter = ExtraStringResources.Value004
                    .FilterIndex = 1
                    .Title = FileDialogStrings.strFrInterfaceSaveToXML
                    ' The default name is computed once from the InheritedItem text at first read,
                    ' and later changes to that text do not update it.
                    .FileName = Me._firstForm.InheritedItem.Text + StringResources2.XmlExtension
                    .CheckPathExists = True
                End With
            End If

            Return Me._xmlSaveDialog
        End Get

        Set(ByVal value As SaveFileDialog)
            Me._xmlSaveDialog = value
        End Set

    End Property

    Public Property PrinterSaveDialog() As FolderBrowserDialog

        Get
            If Me._printDialog Is Nothing Then

                Me._printDialog = New FolderBrowserDialog

                With Me._printDialog
                    .Description = InterfaceStrings.strFrInterfaceFoldersnamedafterthelistedusers(Me._firstForm.InheritedItem.Text)
                    ' Without a New Folder button the user can only pick a folder that already
                    ' exists.
                    .ShowNewFolderButton = False
                End With
            End If

            Return Me._printDialog
        End Get

        Set(ByVal value As FolderBrowserDialog)
            Me._printDialog = value
        End Set

    End Property

    Public Property XmlOpenDialog() As OpenFileDialog

        Get
            If Me._xmlOpenDialog Is Nothing Then
                Me._xmlOpenDialog = New System.Windows.Forms.OpenFileDialog

                With Me._xmlOpenDialog
                    ' Shares the filter resource with XmlSaveDialog; the open dialogs set no
                    ' FilterIndex, leaving the dialog's default of 1.
                    .Filter = ExtraStringResources.Value004
                    .Title = FileDialogStrings.strFrInterfaceOpenXML
                    .Multiselect = False
                End With
            End If
            Return Me._xmlOpenDialog
        End Get

        Set(ByVal value As OpenFileDialog)
            Me._xmlOpenDialog = value
        End Set

    End Property

    Public Property TxtOpenDialog() As OpenFileDialog

        Get

            If Me._txtOpenDialog Is Nothing Then

                Me._txtOpenDialog = New System.Windows.Forms.OpenFileDialog

                With Me._txtOpenDialog
                    .Filter = ExtraStringResources.Value002
                    .Title = FileDialogStrings.strFrInterfaceOpenTXT
                    .Multiselect = False
                End With
            End If
            Return Me._txtOpenDialog
        End Get

        Set(ByVal value As OpenFileDialog)
            Me._txtOpenDialog = value
        End Set

    End Property
#End Region

End Class
End Namespace
