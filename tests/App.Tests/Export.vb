Imports System.IO
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Files in and out: a list saved to TXT from the Save menu (J83) and as a bitmap (J84), and a
''' bulk file loaded into the bulk grid (J27, J28). The user's part in the file dialogs is played
''' by Dialogs.PickFile; files go to the temp folder.
''' </summary>
Public Class ExportTests
    Inherits ProgramTest

    Private Shared Function TempFile(ByVal sExt As String) As String
        Return Path.Combine(Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N") & sExt)
    End Function

    ''' <summary>A list window opened on the staff OU holding two users, as ADListView adds them.</summary>
    Private Shared Function StaffList() As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("OU=Staff,OU=Company")).RetItem())
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text196)
        ListCaches.Cache3.Clear()
        Call New ADListView(DirectoryTests.PathOf("CN=John Doe,OU=Staff,OU=Company"), f.myListView1).AddItem()
        Call New ADListView(DirectoryTests.PathOf("CN=Anna Smith,OU=Staff,OU=Company"), f.myListView1).AddItem()
        Return f
    End Function

    ''' <summary>Header line of the columns, then one line per item, fields split by the save delimiter.</summary>
    <Fact>
    Public Sub J83_ListViewIsSavedToTxt()
        Dim f = StaffList()
        Dim file As String = TempFile(".txt")
        Try
            Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file),
                              Sub() Call New MenuRedirect(f).TextFunctions(MenuText.strFrMenuSaveListViewtoTXT))
            Dim lines = IO.File.ReadAllText(file).Split({StringTable.LineBreak}, StringSplitOptions.RemoveEmptyEntries)
            Dim sep As String = Helpers.Delimiters.SettingSaveDelimiter
            Assert.Equal(String.Join(sep, f.myListView1.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Text)), lines(0))
            Assert.Equal(3, lines.Length)
            Dim john = lines.Single(Function(l) l.StartsWith("John Doe" & sep))
            Assert.Equal(f.myListView1.Columns.Count, john.Split({sep}, StringSplitOptions.None).Length)
            Assert.Contains("CN=John Doe,OU=Staff,OU=Company", john)
        Finally
            Done(f)
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' An existing file chosen in the dialog, its replacement confirmed, holds only the saved list
    ''' afterwards.
    ''' </summary>
    <Fact>
    Public Sub J83_ListViewSavedOverAnExistingFileReplacesIt()
        Dim f = StaffList()
        Dim file As String = TempFile(".txt")
        IO.File.WriteAllText(file, "old line")
        Try
            Dialogs.Answering(Sub(d)
                                  If Dialogs.FileDialogOf(d) Is Nothing Then
                                      d.DialogResult = DialogResult.OK
                                  Else
                                      ' Later, so that the replace question it raises is answered too.
                                      d.BeginInvoke(Sub() Dialogs.PickFile(d, file))
                                  End If
                              End Sub,
                              Sub() Call New MenuRedirect(f).TextFunctions(MenuText.strFrMenuSaveListViewtoTXT))
            Dim lines = IO.File.ReadAllText(file).Split({StringTable.LineBreak}, StringSplitOptions.RemoveEmptyEntries)
            Assert.DoesNotContain("old line", IO.File.ReadAllText(file))
            Assert.Equal(3, lines.Length)
        Finally
            Done(f)
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>The bitmap window's Save draws the asking window's list into the chosen file and closes.</summary>
    <Fact>
    Public Sub J84_ListViewIsSavedAsBitmap()
        Dim f = StaffList()
        Dim file As String = TempFile(".png")
        Try
            Dim b As New FormSecond(f)
            b.BuildForm(PrimaryStrings.Text171)
            Assert.True(b.FormType.TypeIsEnterAndListviewToBitmap)
            Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file), Sub() b.myButton1.PerformClick())
            Assert.True(b.IsDisposed)
            Using img = Drawing.Image.FromFile(file)
                Assert.Equal(f.myListView1.Size, img.Size)
            End Using
        Finally
            Done(f)
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' Opens bulk window sKey on the staff OU, loads a file through the Load file button and takes
    ''' its first line as the column names, which name the attributes as the program's bulk list does.
    ''' </summary>
    Private Shared Function LoadBulkFile(ByVal sKey As String, ByVal sRows As String()()) As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("OU=Staff,OU=Company")).RetItem())
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(sKey)
        ListCaches.Cache3.Clear()
        Dim sep As String = CType(f.myComboBox1.SelectedItem, AddDelimiters).PropName
        Dim file As String = TempFile(".txt")
        IO.File.WriteAllText(file, String.Join(StringTable.ColumnEndProp, sRows.Select(Function(r) String.Join(sep, r))))
        Try
            Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file), Sub() f.myButton3.PerformClick())
        Finally
            IO.File.Delete(file)
        End Try
        ' The user ticks "first line holds the column names" after the load.
        f.myCheckBox1.Checked = True
        Return f
    End Function

    ''' <summary>The header line maps the columns; each further line becomes one row under the mapping row.</summary>
    <Fact>
    Public Sub J27_ImportFileIsLoadedIntoTheGrid()
        Dim f = LoadBulkFile(PrimaryStrings.Text009, {
            New String() {LocalizedStrings.strFrAdName, LocalizedStrings.strFrSamAccountName},
            New String() {"Bulk One", "bulkone"},
            New String() {"Bulk Two", "bulktwo"}})
        Try
            Assert.True(f.FormType.TypeIsBulkImportAndUserFromFile)
            Dim g As DataGridView = f.myDataGridView1
            Assert.Equal(2, g.Columns.Count)
            Assert.Equal(3, g.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            Assert.Equal(LocalizedStrings.strFrSamAccountName, f.FormBulk.RootRow.Cells(1).Value)
            Assert.Equal("bulktwo", g.Rows(2).Cells(1).Value)
        Finally
            Done(f)
        End Try
    End Sub

    ''' <summary>
    ''' Tab pressed in the bulk window's grid before a file is loaded (no current cell) is passed on
    ''' as unprocessed, as in any other window.
    ''' </summary>
    <Fact>
    Public Sub J27_TabInTheEmptyBulkGridIsPassedOn()
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("OU=Staff,OU=Company")).RetItem())
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text009)
        ListCaches.Cache3.Clear()
        Try
            Dim g As myDataGridView = f.myDataGridView1
            Assert.Null(g.CurrentCell)
            Dim m As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(g.Handle, &H100, New IntPtr(Keys.Tab), IntPtr.Zero)
            Assert.False(g.PreProcessMessage(m))
        Finally
            Done(f)
        End Try
    End Sub

    ''' <summary>A header that names no attribute of the list leaves its column excluded.</summary>
    <Fact>
    Public Sub J28_ModifyFileWithUnknownHeaderLeavesColumnExcluded()
        Dim f = LoadBulkFile(PrimaryStrings.Text014, {
            New String() {LocalizedStrings.strFrAdName, "no such attribute"},
            New String() {"John Doe", "x"}})
        Try
            Assert.True(f.FormType.TypeIsBulkModifyAndUserFromFile)
            Assert.Equal(LocalizedStrings.strFrAdName, f.FormBulk.RootRow.Cells(0).Value)
            Assert.Equal(LocalizedStrings.strFrExcludeColumn, f.FormBulk.RootRow.Cells(1).Value)
        Finally
            Done(f)
        End Try
    End Sub

    ''' <summary>Unticking the header option puts the first line back as data and excludes every column.</summary>
    <Fact>
    Public Sub BulkHeaderLineGoesBackToDataWhenUnticked()
        Dim f = LoadBulkFile(PrimaryStrings.Text009, {
            New String() {LocalizedStrings.strFrAdName, LocalizedStrings.strFrSamAccountName},
            New String() {"Bulk One", "bulkone"}})
        Try
            f.myCheckBox1.Checked = False
            Assert.Equal(LocalizedStrings.strFrAdName, f.myDataGridView1.Rows(1).Cells(0).Value)
            Assert.All(f.FormBulk.RootRow.Cells.Cast(Of DataGridViewCell)(), Sub(c) Assert.Equal(LocalizedStrings.strFrExcludeColumn, c.Value))
        Finally
            Done(f)
        End Try
    End Sub

End Class
