' Renders a list view, tree view or draw box into one bitmap, counts how many print areas it spans
' across and down, and hands the result to myPrintDocument to print or preview. Every public
' method follows the same order. CheckAll walks a chain of printer checks, and its last check
' creates the print document. GetArea comes next, then a Set method that resizes the control,
' draws it into PrintDocument.Image and computes the page grid. DisposeAll runs in Finally. All
' working state lives in myInfo, so these steps depend on one another's results and must run in
' this order.
Imports Localization
Imports Localization.InterfaceStrings
Namespace AducPlus
''' <summary>
''' Prints or previews a list view, tree view or draw box as one bitmap spread over several pages.
''' Each public call builds its working state in myInfo, and DisposeAll releases it at the end.
''' </summary>
Public Class Printing
#Region " Fields "

    ''' <summary>
    ''' Info is a structure held in a field, so helpers update its members in place through myInfo;
    ''' copying it into a local variable would change only the copy.
    ''' </summary>
    Private myInfo As Info
    Public Sub New(ByVal sForm As FormSecond)
        myInfo = New Info(sForm)
    End Sub

#End Region

#Region " Structures "
    Private Structure Info
        Public Form As FormSecond
        Public InstalledPrinters As Drawing.Printing.PrinterSettings.StringCollection
        Public PrintDocument As myPrintDocument
        ''' <summary>
        ''' lView and tView hold the objects returned by Clone, and these are what DisposeAll
        ''' disposes.
        ''' </summary>
        Public lView As myListView
        Public tView As myTreeView
        Public DrawBox As myDrawBox
        ''' <summary>
        ''' Holds the count of installed printers taken at the start of CheckAll; InputReg waits for
        ''' the live count to rise above it.
        ''' </summary>
        Public IntDefaultPrinters As Integer
        ''' <summary>
        ''' DrawBoxWidth, DrawBoxHeught and DrawBoxSize keep the draw box's own size while it is
        ''' enlarged for drawing, so FlipDrawBoxInfo can restore it.
        ''' </summary>
        Public DrawBoxWidth As Integer
        Public DrawBoxHeught As Integer
        Public DrawBoxSize As System.Drawing.Size
        '===============================================================================
        Public Sub New(sForm As FormSecond)
            Form = sForm
            ' CheckForm calls InstallMissingPrinters on this form, so the form is created here
            ' when the owner has none yet.
            If Form.FormUsersAndPrinters Is Nothing Then
                Form.FormUsersAndPrinters = New FormUsersAndPrinters(Form, Helpers.AppHelper.AppComputer.Litem)
            End If
        End Sub
        '===============================================================================
    End Structure
#End Region

#Region " Functions "

#End Region

#Region " Subs "

#Region "Public Subs"

    '===============================================================================
    Public Sub PreviewListView(ByVal sListView As myListView)
        Try
            ' CheckAll has to run before GetArea, because CheckConnection is where
            ' myInfo.PrintDocument is created. True means a printer outside ArrDefaultPrinters
            ' answered.
            If CheckAll() = False Then Exit Sub

            ' GetArea must run before the Set step, because the widening helpers and SetArea read
            ' IntAreaWidth and IntAreaHeight from the print document.
            myInfo.PrintDocument.GetArea()

            SetListView(sListView)

            myInfo.PrintDocument.PrintBitMapPreview()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            ' Finally also runs after the early Exit Sub, so a print document that CheckConnection
            ' created before reporting failure is still disposed.
            DisposeAll()

        End Try
    End Sub
    '===============================================================================
    Public Sub PrintListView(ByVal sListView As myListView)
        Try
            ' CheckAll takes this count again as its first step, so the value set here is replaced
            ' before anything reads it.
            SetDefaultPrinter()

            If CheckAll() = False Then Exit Sub

            myInfo.PrintDocument.GetArea()

            SetListView(sListView)

            myInfo.PrintDocument.PrintBitMap()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            DisposeAll()

        End Try
    End Sub
    '===============================================================================
    Public Sub PreviewTreeView(ByVal sTreeView As myTreeView)
        Try
            If CheckAll() = False Then Exit Sub

            myInfo.PrintDocument.GetArea()

            SetTreeView(sTreeView)

            myInfo.PrintDocument.PrintBitMapPreview()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            DisposeAll()

        End Try
    End Sub
    '===============================================================================
    Public Sub PrintTreeView(ByVal sTreeView As myTreeView)
        Try
            If CheckAll() = False Then Exit Sub

            myInfo.PrintDocument.GetArea()

            SetTreeView(sTreeView)

            myInfo.PrintDocument.PrintBitMap()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            DisposeAll()

        End Try
    End Sub
    '===============================================================================
    Public Sub PreviewDrawBox(ByVal sDrawbox As myDrawBox)
        Try
            If CheckAll() = False Then Exit Sub

            myInfo.PrintDocument.GetArea()

            SetDrawBox(sDrawbox)

            myInfo.PrintDocument.PrintBitMapPreview()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            DisposeAll()

        End Try
    End Sub
    '===============================================================================
    Public Sub PrintDrawBox(ByVal sDrawbox As myDrawBox)
        Try
            If CheckAll() = False Then Exit Sub

            myInfo.PrintDocument.GetArea()

            SetDrawBox(sDrawbox)

            myInfo.PrintDocument.PrintBitMap()


        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        Finally

            DisposeAll()

        End Try
    End Sub
    '===============================================================================

#End Region

#Region "Private Subs"

    Private Sub SetDefaultPrinter()
        myInfo.IntDefaultPrinters = Drawing.Printing.PrinterSettings.InstalledPrinters.Count
    End Sub


    Private Sub InputReg()
        Dim a As Integer
        ' Waits only after the printer form reports an added printer. It polls once a second until
        ' the installed count exceeds the baseline or 30 polls have passed, so it waits about 30
        ' seconds at most.
        If FormUsersAndPrinters.IsPrinterAdded = False Then Exit Sub
        Do Until Drawing.Printing.PrinterSettings.InstalledPrinters.Count _
                          > myInfo.IntDefaultPrinters Or a = 30
            System.Threading.Thread.Sleep(1000)
            a += 1
        Loop
    End Sub

    Private Sub SetPrinters()
        ' All three checks that follow iterate this collection as read here.
        myInfo.InstalledPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters
    End Sub

    Private Sub SetTreeView(ByVal a As myTreeView)
        Try
            ' Each helper catches and reports its own exception and returns normally, so a failure
            ' in one step still lets the later steps, and the print or preview, run.
            SetTreeViewClone(a)
            ' Widens the tree to at least one print area width but never narrows it. The bitmap
            ' and SetArea both use this width, so the grid is at least one page across.
            InecrementWidth()
            SetTreeBitMap()
            SetArea(myInfo.tView.Width, myInfo.tView.Height)

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetTreeViewClone(ByVal a As myTreeView)
        Try
            ' Resizing, drawing and disposal all act on the object Clone returns, which is stored
            ' in tView; Expand is called on it before it is measured.
            myInfo.tView = a.Clone
            myInfo.tView.Expand()
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub InecrementWidth()
        Try
            If myInfo.tView.Width < myInfo.PrintDocument.IntAreaWidth Then
                myInfo.tView.Width = myInfo.PrintDocument.IntAreaWidth
            End If
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetTreeBitMap()
        Try
            ' The bitmap matches the widened control, and DrawToBitmap fills it from the top-left
            ' corner at the control's full size; this becomes PrintDocument.Image.
            myInfo.PrintDocument.Image = New Drawing.Bitmap(myInfo.tView.Width, myInfo.tView.Height)
            myInfo.tView.DrawToBitmap(myInfo.PrintDocument.Image, _
                                   New Drawing.Rectangle(New Drawing.Point(0, 0), _
                                                         myInfo.tView.Size))
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetListView(ByVal a As myListView)
        Try
            SetListViewClone(a)
            ' Applies the same at-least-one-area-wide rule as the tree view, here to the list view
            ' object from Clone.
            InecrementWidth_lw()
            SetListBitMap()
            SetArea(myInfo.lView.Width, myInfo.lView.Height)

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub


    Private Sub SetListViewClone(ByVal a As myListView)
        Try

            myInfo.lView = a.Clone
            myInfo.lView.Expand()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub


    Private Sub InecrementWidth_lw()
        Try
            If myInfo.lView.Width < myInfo.PrintDocument.IntAreaWidth Then
                myInfo.lView.Width = myInfo.PrintDocument.IntAreaWidth
            End If
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetListBitMap()
        Try

            myInfo.PrintDocument.Image = New Drawing.Bitmap(myInfo.lView.Width, myInfo.lView.Height)
            myInfo.lView.DrawToBitmap(myInfo.PrintDocument.Image, _
                                   New Drawing.Rectangle(New Drawing.Point(0, 0), _
                                                         myInfo.lView.Size))
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetDrawBox(ByVal a As myDrawBox)
        Try
            ' The draw box is used directly rather than cloned. Its size is saved first, enlarged
            ' to ToTalWidth by ToTalHeight for drawing, and restored by FlipDrawBoxInfo once the
            ' page count is taken.
            SetDrawBoxInfo(a)
            IncrementDrawBox()
            SetDrawBoxBitMap()
            ' The page count uses the enlarged ToTalWidth and ToTalHeight size, not the box's own
            ' size.
            SetArea(myInfo.DrawBox.Width, myInfo.DrawBox.Height)
            FlipDrawBoxInfo()

        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    Private Sub SetDrawBoxInfo(ByVal a As myDrawBox)
        Try
            myInfo.DrawBox = a
            myInfo.DrawBoxWidth = a.Width
            myInfo.DrawBoxHeught = a.Height
            myInfo.DrawBoxSize = a.Size
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub
    Private Sub IncrementDrawBox()
        ' Size is rebuilt from the new width and height so the rectangle passed to DrawToBitmap
        ' uses the enlarged values.
        myInfo.DrawBox.Width = myInfo.DrawBox.ToTalWidth
        myInfo.DrawBox.Height = myInfo.DrawBox.ToTalHeight
        myInfo.DrawBox.Size = New Drawing.Size(myInfo.DrawBox.Width, myInfo.DrawBox.Height)
    End Sub
    Private Sub SetDrawBoxBitMap()
        Try
            myInfo.PrintDocument.Image = New Drawing.Bitmap(myInfo.DrawBox.Width, myInfo.DrawBox.Height)
            myInfo.DrawBox.DrawToBitmap(myInfo.PrintDocument.Image, _
                                   New Drawing.Rectangle(New Drawing.Point(0, 0), _
                                                         myInfo.DrawBox.Size))
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub
    ''' <summary>
    ''' Runs after SetArea so that the drawing and page count use the enlarged size while the object
    ''' passed in gets its own dimensions back.
    ''' </summary>
    Private Sub FlipDrawBoxInfo()
        myInfo.DrawBox.Width = myInfo.DrawBoxWidth
        myInfo.DrawBox.Height = myInfo.DrawBoxHeught
        myInfo.DrawBox.Size = myInfo.DrawBoxSize
    End Sub

    Private Sub SetArea(ByVal sWidth As Integer, _
                       ByVal sHeigh As Integer)
        Dim a, b As Integer
        Try
            ' Adds one row per area height until the running total reaches sHeigh, does the same
            ' for columns, then multiplies. Example, with counters starting at zero: height 2500
            ' and area height 1000 step through 1000, 2000 and 3000, giving three rows; width 800
            ' with area width 1000 gives one column; IntTotalPages becomes 3. A height of zero
            ' adds no rows.
            Do While a < sHeigh
                myInfo.PrintDocument.IntNumberOfHeightPages += 1
                a += myInfo.PrintDocument.IntAreaHeight
            Loop
            Do While b < sWidth
                myInfo.PrintDocument.IntNumberOfWidthPages += 1
                b += myInfo.PrintDocument.IntAreaWidth
            Loop
            myInfo.PrintDocument.IntTotalPages = _
                myInfo.PrintDocument.IntNumberOfHeightPages * myInfo.PrintDocument.IntNumberOfWidthPages
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub
    ''' <summary>
    ''' DrawBox is not disposed here because it is the object passed in, not one obtained from
    ''' Clone.
    ''' </summary>
    Private Sub DisposeAll()
        Try

            If Not myInfo.PrintDocument Is Nothing Then
                myInfo.PrintDocument.Dispose()
            End If
            If Not myInfo.lView Is Nothing Then
                myInfo.lView.Dispose()
            End If
            If Not myInfo.tView Is Nothing Then
                myInfo.tView.Dispose()
            End If
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes and CheckConnection reached a printer. Every other
    ''' branch falls through to End Function and returns the default False, which makes the public
    ''' methods exit.
    ''' </summary>
    Private Function CheckAll() As Boolean
        SetDefaultPrinter()
        ' A True from CheckForm means InstallMissingPrinters did not return True, and the check
        ' ends there.
        If CheckForm() Then
        Else
            InputReg()
            SetPrinters()
            If CheckInstalled() Then
            Else
                If CheckInstalledUserPrinters() Then
                Else
                    If CheckConnection() Then
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function

#Region "Checking"

    ''' <summary>
    ''' Returns True when InstallMissingPrinters returns anything other than True; otherwise it
    ''' returns the default False.
    ''' </summary>
    Private Function CheckForm() As Boolean
        '----------------------------------------------------------
        If myInfo.Form.FormUsersAndPrinters.InstallMissingPrinters(Helpers.AppHelper.AppComputer.Litem, _
                                                                Helpers.AppHelper.AppUser.Litem) = True Then
        Else
            Return True
        End If
        '----------------------------------------------------------
    End Function


    Private Function CheckInstalled() As Boolean
        ' With no printers at all, the user is asked to install one, and True stops CheckAll.
        If myInfo.InstalledPrinters.Count = 0 Then
            '------------------------------------------------------------
            Dim A As New MessageAsker(myInfo.Form)
            A.AskPrinterInstall(strFrInterfaceTherearenoprintersinstalledforuserFSAppAppUserUseronFSAppAppComputerComputer)
            '------------------------------------------------------------
            Return True
        Else
            Return False
        End If
    End Function


    Private Function CheckInstalledUserPrinters() As Boolean
        ' Returns False at the first printer not found in ArrDefaultPrinters, so checking goes on.
        ' If every installed printer is in that list, the user is asked to install one and True
        ' stops CheckAll. Example: with A and B installed and only A listed, the loop returns
        ' False on B.
        For Each i As String In myInfo.InstalledPrinters
            If Arrs.ArrDefaultPrinters.Contains(i) Then
            Else
                Return False
            End If
        Next
        '------------------------------------------------------------
        Dim A As New MessageAsker(myInfo.Form)
        A.AskPrinterInstall(strFrInterfaceTherearenoprintersinstalledforuserFSAppAppUserUseronFSAppAppComputerComputer)
        '------------------------------------------------------------
        Return True
    End Function


    Private Function CheckConnection() As Boolean
        Try
            ' Only printers outside ArrDefaultPrinters are tried, and the first one Connect
            ' accepts ends the loop with False. If none answers, the user is asked to install a
            ' printer; if an exception occurs, the error is shown. Either way True stops CheckAll.
            myInfo.PrintDocument = New myPrintDocument()
            For Each Printer As String In myInfo.InstalledPrinters
                If Arrs.ArrDefaultPrinters.Contains(Printer) Then
                Else
                    If myInfo.PrintDocument.Connect(Printer) Then Return False
                End If
            Next
            '------------------------------------------------------------
            Dim A As New MessageAsker(myInfo.Form)
            A.AskPrinterInstall(strFrInterfaceNoneoftheprintersthatareinstalledforuserFSAppAppUserUsercouldbecontacted)
            Return True
            '------------------------------------------------------------
        Catch ex As Exception
            Dim erc As New ErrControl(ex)
            erc.FormErCon()
            Return True
        End Try
    End Function


#End Region

#End Region

#End Region

End Class
End Namespace
