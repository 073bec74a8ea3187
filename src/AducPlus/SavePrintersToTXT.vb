' For each row of the form's first list view, writes a text file of printer paths inside a new
' folder under a folder picked in the PrinterSaveDialog. CreatePrintersFilesFromTxtFile walks the
' rows, and CreatePCFolderandTxt asks FilesHelper to create each row's folder and file. It then
' calls CreateTxtFile, which fills the printersText field from the row's ArrPrintersAsItems,
' writes it and posts a message. Errors are caught per row, so one failing row does not stop the
' rest.
Namespace AducPlus
Public Class SavePrintersToTXT
    Private parentForm As FormSecond
    Private fileHelper As SharedFile
    Private printersText As String
    Public Sub New(ByVal sForm As FormSecond)
        parentForm = sForm
        fileHelper = New SharedFile(parentForm)
    End Sub
    Public Sub ToFile()
        ShowDialogAndSave()
    End Sub
    Private Sub ShowDialogAndSave()
        Try
            If fileHelper.PrinterSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            ' SelectedPath gets a PathSeparator appended here, so later code only adds the row
            ' text to form the folder path.
            CreatePrintersFilesFromTxtFile(fileHelper.PrinterSaveDialog.SelectedPath & Localization.Separators.PathSeparator)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Private Sub CreatePrintersFilesFromTxtFile(ByVal strSelectedPathCREATEtxt As String)
        For Each mlvCurrentItemCREATEtxt As myListViewItem In parentForm.myListView1.Items
            CreatePCFolderandTxt(strSelectedPathCREATEtxt, mlvCurrentItemCREATEtxt)
        Next
    End Sub
    ''' <summary>
    ''' The folder name comes from the row's Text, but the file name and strPC come from
    ''' parentForm.InheritedItem.Text, which is the same for every row. For a row with Text R and an
    ''' inherited item with Text N, the file is the selected folder, PathSeparator, R,
    ''' PathSeparator, N plus TxtExtension.
    ''' </summary>
    Private Sub CreatePCFolderandTxt(ByVal strSelectedPathCREATEtxt As String, ByVal mlvPC As myListViewItem)
        Try
            Dim strPC As String = parentForm.InheritedItem.Text
            Dim strDirectory As String = strSelectedPathCREATEtxt & mlvPC.Text
            Dim strfileName As String = parentForm.InheritedItem.Text & Localization.StringResources2.TxtExtension
            ' A False result from DirCreate or TxtFileCreate skips this row only; the loop in
            ' CreatePrintersFilesFromTxtFile moves on.
            If Not Localization.Helpers.FilesHelper.DirCreate(strDirectory, strPC, parentForm.InheritedItem.AddDomain.DnsDomain, True) Then
                Exit Sub
            End If
            If Not Localization.Helpers.FilesHelper.TxtFileCreate(strDirectory, strfileName, strPC, True) Then
                Exit Sub
            End If
            ' Pass 0 makes AddPrinterTextToTxtFile overwrite the file; strPC also serves as the
            ' message text.
            CreateTxtFile(strDirectory, strPC, mlvPC.ArrPrintersAsItems, strPC, 0)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    Private Sub CreateTxtFile(ByVal StrDirectoryCREATEtxt As String, ByVal strPCCREATEtxt As String, ByVal ArrayListCREATEtxt As ArrayList, ByVal strMessageCREATEtxt As String, ByVal Pass As Integer)
        Try
            CreateStringToRTData(ArrayListCREATEtxt)
            AddPrinterTextToTxtFile(StrDirectoryCREATEtxt, strPCCREATEtxt, Pass)
            ' The message path names the file without the TxtExtension.
            Dim messageAddPrinter As New Messaging(StrDirectoryCREATEtxt & Localization.Separators.PathSeparator & strPCCREATEtxt, strMessageCREATEtxt, Localization.StringTableOne.Text22)
            messageAddPrinter.DoAddMessage()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' printersText is reset first so each row's file holds only its own paths, one per line, each
    ''' followed by LineBreak. Every entry in the list is written, with no IsAdded filter, and an
    ''' empty list writes an empty file.
    ''' </summary>
    Private Sub CreateStringToRTData(ByVal arrList As ArrayList)
        printersText = String.Empty
        For Each strToRichTextBox As myListViewItem In arrList
            printersText = printersText & strToRichTextBox.PrinterData.PrinterPath & Localization.StringTable.LineBreak()
        Next
    End Sub
    Private Sub AddPrinterTextToTxtFile(ByVal strDirectoryTxtCREATEtxt As String, ByVal PcNameTxtCREATEtxt As String, ByVal intWritePass As Integer)
        ' Pass 0 overwrites the file and any other value appends to it; the path is built the same
        ' way as in CreatePCFolderandTxt.
        If intWritePass = 0 Then
            My.Computer.FileSystem.WriteAllText(strDirectoryTxtCREATEtxt & Localization.Separators.PathSeparator & PcNameTxtCREATEtxt & Localization.StringResources2.TxtExtension, printersText, False)
        Else
            My.Computer.FileSystem.WriteAllText(strDirectoryTxtCREATEtxt & Localization.Separators.PathSeparator & PcNameTxtCREATEtxt & Localization.StringResources2.TxtExtension, printersText, True)
        End If
    End Sub
End Class
End Namespace
