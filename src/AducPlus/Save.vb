' Saves what a FormSecond window shows to disk: its textbox as plain text, its tree view as text
' lines, and its file-system or Active Directory ACL trees as XML. A separate class packs one file
' into a System.IO.Packaging package. Each save class builds a SharedFile from the form to get its
' save dialogs. It returns quietly on cancel or an empty name, then writes and reports success
' through Messaging, and Finish.DoFinish runs in Finally on every path. Errors while writing go to
' SharedFile.OutPutMessage; errors around the dialog go to ErrControl.
Imports Localization

Namespace AducPlus
Public Class SaveTextboxToTXT

    ''' <summary>
    ''' The form whose textbox is saved; msgShared supplies the dialog that picks the target file.
    ''' </summary>
    Private msgForm As FormSecond
    Private msgShared As SharedFile
    Public Sub New(ByVal sForm As FormSecond)
        msgForm = sForm
        msgShared = New SharedFile(msgForm)
    End Sub

#Region "1.Main entrance"
    Public Sub ToFile()
        ShowSaveFileDialogTxt()
    End Sub

    Private Sub ShowSaveFileDialogTxt()

        Try
            If msgShared.TxtSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            If msgShared.TxtSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If

            SaveTextbox()

        Catch ex As Exception
            Dim message As New ErrControl(ex)
            message.FormErCon()
        Finally
            Dim sFinish As New Finish
            sFinish.DoFinish()
        End Try

    End Sub

    Private Sub SaveTextbox()

        Try
            ' Passing False overwrites any existing file rather than appending to it.
            My.Computer.FileSystem.WriteAllText(msgShared.TxtSaveDialog.FileName, msgForm.myTextbox1.Text, False)
            Dim message As New Messaging(msgShared.TxtSaveDialog.FileName, StringTableOne.Text18)
            message.DoAddMessage()
        Catch ex As Exception
            msgShared.OutPutMessage(ex)
        End Try

    End Sub
#End Region

End Class
''' <summary>
''' Which tree export runs depends on the form's FormType; ToFile(Boolean) also chooses between the
''' whole help tree and only its selected node.
''' </summary>
Public Class SaveTreeviewToTXT

    Private msgForm As FormSecond
    Private msgShare As SharedFile
    ''' <summary>
    ''' Set only by ToFile(Boolean), so the parameterless ToFile keeps the last value, which starts
    ''' as False (whole tree).
    ''' </summary>
    Private mIsSingleNode As Boolean
    Public Sub New(ByVal sForm As FormSecond)
        msgForm = sForm
        msgShare = New SharedFile(msgForm)
    End Sub

#Region "1.Main entrance"
    Public Sub ToFile()
        ShowSaveFileDialogTxt()
    End Sub
    Public Sub ToFile(ByVal sIsSingleNode As Boolean)
        mIsSingleNode = sIsSingleNode
        ShowSaveFileDialogTxt()
    End Sub
    Private Sub ShowSaveFileDialogTxt()

        Try
            If msgShare.TxtSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            If msgShare.TxtSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If

            ' Each of these checks the form type itself and returns early, so a form of neither
            ' type writes nothing, yet the dialog and Finish still run.
            SaveComputerInfoForm()
            SaveHelpForm()

        Catch ex As Exception
            Dim message As New ErrControl(ex)
            message.FormErCon()
        Finally
            Dim sFinish As New Finish
            sFinish.DoFinish()
        End Try

    End Sub
#End Region

#Region "2.ComputerInfoForm"
    Private Sub SaveComputerInfoForm()

        If Not msgForm.FormType.IsComputerInfo Then
            Exit Sub
        End If

        ToTxt()

    End Sub

    Private Sub ToTxt()

        Try
            ' Starts from the children of the first root node, so the root's own text is never
            ' written.
            AddToTxt(msgForm.myTreeView1.Nodes(0), 0)
            Dim message As New Messaging(msgShare.TxtSaveDialog.FileName, StringTableOne.Text18)
            message.DoAddMessage()
        Catch ex As Exception
            msgShare.OutPutMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' myLabel is ByRef, so one counter is shared through the whole depth-first walk. For root
    ''' children A and B, both checked: A is written with 0 and overwrites the file, the counter
    ''' becomes 1, and B is appended.
    ''' </summary>
    Private Sub AddToTxt(ByVal myNode As myTreeNode, ByRef myLabel As Integer)

        For Each subNode As myTreeNode In myNode.Nodes
            If subNode.Checked Then
                ' A string argument, so this calls the writing overload and not this recursive
                ' one.
                AddToTxt(subNode.Text, myLabel)
                myLabel += 1
            End If
            ' Descends whether or not subNode is checked, so checked nodes under unchecked parents
            ' are still saved.
            AddToTxt(subNode, myLabel)
        Next

    End Sub
#End Region

#Region "3.HelpForm"
    Private Sub SaveHelpForm()

        If Not msgForm.FormType.IsHelp Then
            Exit Sub
        End If

        HelpToTxt()

    End Sub
    Private Sub HelpToTxt()

        Try
            AddAllNodesToTxt()
            AddSingleNodeToTxt()

            Dim message As New Messaging(msgShare.TxtSaveDialog.FileName, StringTableOne.Text18)
            message.DoAddMessage()
        Catch ex As Exception
            msgShare.OutPutMessage(ex)
        End Try

    End Sub
    Private Sub AddAllNodesToTxt()

        If mIsSingleNode Then
            Exit Sub
        End If
        AddToTxtHelp(msgForm.myTreeView1.Nodes(0), 0)

    End Sub
    ''' <summary>
    ''' myLabel is ByVal here. For root children X and Y: X's header is written with 0 (overwrite),
    ''' its text with 1 (append), and Y then starts at 1 (append). Each node gives a header line
    ''' ending in a tab, then its text followed by a blank line.
    ''' </summary>
    Private Sub AddToTxtHelp(ByVal myNode As myTreeNode, ByVal myLabel As Integer)

        For Each subNode As myTreeNode In myNode.Nodes
            AddToTxt(subNode.Header & vbTab, myLabel)
            AddToTxt(subNode.DisplayText & vbCrLf, myLabel + 1)
            myLabel += 1
            AddToTxtHelp(subNode, myLabel)
        Next

    End Sub

    ''' <summary>
    ''' Runs only in single-node mode and writes nothing when no node is selected.
    ''' </summary>
    Private Sub AddSingleNodeToTxt()

        If Not mIsSingleNode Then
            Exit Sub
        End If
        If msgForm.myTreeView1.SelectedNode Is Nothing Then Exit Sub
        AddSingleNodeToTxt(msgForm.myTreeView1.SelectedNode)

    End Sub
    Private Sub AddSingleNodeToTxt(ByVal myNode As myTreeNode)

        Dim strHeader As String = myNode.Header & vbTab
        Dim strText As String = myNode.DisplayText & vbCrLf
        ' Level 1 always appends, so a single-node save adds to an existing file instead of
        ' replacing it.
        AddToTxt(strHeader & strText, 1)

    End Sub
    ''' <summary>
    ''' Level 0 overwrites the file and any other level appends; every call opens the file and
    ''' writes one line.
    ''' </summary>
    Private Sub AddToTxt(ByVal myStr As String, ByVal myLabel As Integer)

        If myLabel = 0 Then
            My.Computer.FileSystem.WriteAllText(msgShare.TxtSaveDialog.FileName, myStr & vbCrLf, False)
        Else
            My.Computer.FileSystem.WriteAllText(msgShare.TxtSaveDialog.FileName, myStr & vbCrLf, True)
        End If

    End Sub
#End Region

End Class
Public Class SaveTreeviewToXML

    Private msgForm As FormSecond
    Private msgShared As SharedFile

    Public Sub New(ByVal sForm As FormSecond)
        msgForm = sForm
        msgShared = New SharedFile(msgForm)
    End Sub

#Region "1.Main entrance"
    Public Sub ToFile()
        ShowSaveFileDialog()
    End Sub
    Private Sub ShowSaveFileDialog()

        Try
            If msgShared.XmlSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If

            If msgShared.XmlSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If

            FsTreeviewToXML()
            AdTreeviewToXML()

        Catch ex As Exception
            Dim message As New ErrControl(ex)
            message.FormErCon()
        Finally
            Dim sFinish As New Finish
            sFinish.DoFinish()
        End Try

    End Sub

#End Region

#Region "2.SaveFileSystemTreeInXML"
    ''' <summary>
    ''' Public, so it can be called directly, but it still reads the file name left in
    ''' XmlSaveDialog.
    ''' </summary>
    Public Sub FsTreeviewToXML()

        If Not msgForm.FormType.IsGetFsAcls Then
            Exit Sub
        End If

        msgForm.FormGetFileSystemAcls.SaveToXml(msgShared.XmlSaveDialog.FileName)

    End Sub
#End Region
#Region "3.SaveAadTreeInXML"
    Public Sub AdTreeviewToXML()

        If Not msgForm.FormType.IsGetAdAcls Then
            Exit Sub
        End If

        msgForm.FormGetActiveDirectoryAcls.SaveToXml(msgShared.XmlSaveDialog.FileName)

    End Sub
#End Region

End Class
Public Class ZipFile

#Region "vab"
    Private mStrFilePath As String
#End Region

    Public Sub New(ByVal strFilePath As String)
        mStrFilePath = strFilePath
    End Sub
#Region "1.Main entrance"
    ''' <summary>
    ''' Returns True only when the part is written and the package closed. On an error it shows
    ''' ErrControl and returns the default False.
    ''' </summary>
    Public Function DoZip(ByVal strDestinationPath As String) As Boolean
        Try
            Dim mPack As System.IO.Packaging.Package
            ' OpenOrCreate adds to an existing package at the destination; a part with the same
            ' name already there makes CreatePart fail, giving False.
            mPack = System.IO.Packaging.Package.Open(strDestinationPath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
            Try
                FileZip(mPack, mStrFilePath)
            Finally
                ' Closing in Finally releases the package file even when adding the part throws.
                mPack.Close()
            End Try
            DoZip = True
        Catch ex As Exception
            Dim message As New ErrControl(ex)
            message.FormErCon()
        End Try

    End Function
#End Region

#Region "2.File"
    Private Sub FileZip(ByVal pack As System.IO.Packaging.Package, ByVal path As String)

        Dim strNewPath As String = path.Replace(Separators.SLASH, Separators.SLASH_PRO)
        ' Only the file name is kept, so the part sits at the package root and the source folder
        ' is dropped.
        Dim strXName As String = Separators.SLASH_PRO & IO.Path.GetFileName(strNewPath)
        Dim uri As New Uri(strXName, UriKind.Relative)
        Dim sMime As String = FileType.APPLICATION_OCTEC
        Dim part As System.IO.Packaging.PackagePart = pack.CreatePart(uri, sMime, System.IO.Packaging.CompressionOption.Normal)
        ' The whole source file is read into memory before it is written to the part stream.
        Dim bts As Byte() = IO.File.ReadAllBytes(path)
        part.GetStream().Write(bts, 0, bts.Length)

    End Sub
#End Region

End Class

End Namespace
