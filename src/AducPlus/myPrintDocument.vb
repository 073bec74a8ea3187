' A PrintDocument that prints a Bitmap tiled over several pages, or one text Line. Callers set
' Image, the page counts and IntTotalPages, then call GetArea and PrintBitMap or the preview.
' BeginPrint attaches PrintBitMapHandler once. Each PrintPage draws the next tile from
' GetPrintRectangle until IntTotalPrinted reaches IntTotalPages. The counter fields are only ever
' incremented here, so they carry over between runs unless a caller resets them.
Imports System.Drawing.Printing
Imports Localization

Namespace AducPlus


Public Class myPrintDocument : Inherits PrintDocument

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Owned by the document and disposed in its Disposed handler.
    ''' </summary>
    Public Image As Bitmap
    Public Line As String
    Public IntNumberOfHeightPages As Integer
    Public IntNumberOfWidthPages As Integer
    Public IntAreaWidth As Integer
    Public IntAreaHeight As Integer
    Public IntTotalPages As Integer
    Public IntCurrentPrintHeight As Integer
    Public IntCurrentPrintWidth As Integer
    Public IntTotalPrinted As Integer

    ''' <summary>
    ''' Set only when the dialog's PrintToFile box was checked; never cleared here.
    ''' </summary>
    Public myPrintToFile As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Required for Windows.Forms Class Composition Designer support
        InitializeComponent()
    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' Printable area is paper size minus margins, in hundredths of an inch: an 850 by 1100 sheet
    ''' with 100 margins gives 650 by 900.
    ''' </summary>
    Public Sub GetArea()
        Try
            With Me
                IntAreaWidth = .DefaultPageSettings.PaperSize.Width - (.DefaultPageSettings.Margins.Left + .DefaultPageSettings.Margins.Right)
                IntAreaHeight = .DefaultPageSettings.PaperSize.Height - (.DefaultPageSettings.Margins.Top + .DefaultPageSettings.Margins.Bottom)
            End With
        Catch ex As Exception
            Dim cEr As New ErrControl(ex)
            cEr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the named printer is valid; otherwise, including on an exception, it
    ''' returns the default False.
    ''' </summary>
    Public Function Connect(ByVal strPrinter As String) As Boolean
        Try
            Me.PrinterSettings.PrinterName = strPrinter
            If (Me.PrinterSettings.IsValid = True) Then
                Return True
            End If
        Catch ex As Exception

        End Try
    End Function

    '---------------------------------------------------------------------------------
    Public Sub PrintBitMapPreview()
        Try
            Dim myPrintPreviewDialogI As New myPrintPreviewDialog(Me)
            myPrintPreviewDialogI.TopMost = True
            myPrintPreviewDialogI.ShowDialog()
            myPrintPreviewDialogI.Dispose()
        Catch ex As Exception
            Dim cEr As New ErrControl(ex)
            cEr.FormErCon()
        End Try
    End Sub

    Public Sub PrintBitMap()
        Try
            Dim PrintDlg As New PrintDialog
            ' The extended dialog is used only when the computer item reports IsWin7.
            If Helpers.AppHelper.AppComputer.Litem.IsWin7 Then PrintDlg.UseEXDialog = True
            Dim DocumentI As System.Drawing.Printing.PrintDocument
            DocumentI = Me
            PrintDlg.Document = DocumentI
            Dim DialogResultI As DialogResult = _
            PrintDlg.ShowDialog()
            If (DialogResultI = DialogResult.OK) Then
                ' This is the only difference from PrintBitMapFromPreview.
                If PrintDlg.PrintToFile = True Then myPrintToFile = True
                Me.Print()
                Dim cWrite As New WriteOutput
                cWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceOutputhasbeensenttoprinter(Me.PrinterSettings.PrinterName))
            End If
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Sub

    Public Sub PrintBitMapFromPreview()
        Try
            Dim PrintDlg As New PrintDialog
            If Helpers.AppHelper.AppComputer.Litem.IsWin7 Then PrintDlg.UseEXDialog = True
            Dim DocumentI As System.Drawing.Printing.PrintDocument
            DocumentI = Me
            PrintDlg.Document = DocumentI
            Dim DialogResultI As DialogResult = _
            PrintDlg.ShowDialog()
            If (DialogResultI = DialogResult.OK) Then
                Me.Print()
                Dim cWrite As New WriteOutput
                cWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceOutputhasbeensenttoprinter(Me.PrinterSettings.PrinterName))
            End If
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The tile's source offset is the current column and row times the area size. Counters then
    ''' advance column by column, wrapping to the next row. With two width pages, successive calls
    ''' give (0,0), (W,0), (0,H) and (W,H). The size is MarginBounds.Size, so the image maps one
    ''' pixel to one margin unit.
    ''' </summary>
    Private Function GetPrintRectangle(ByVal e As PrintPageEventArgs) As Rectangle
        Dim PrintArea As New Rectangle
        Try
            Dim xLocation As Integer = IntCurrentPrintWidth * IntAreaWidth
            Dim yLocation As Integer = IntCurrentPrintHeight * IntAreaHeight
            If IntNumberOfWidthPages > 1 Then
                If IntCurrentPrintWidth < IntNumberOfWidthPages - 1 Then
                    IntCurrentPrintWidth += 1
                Else
                    IntCurrentPrintHeight += 1
                    IntCurrentPrintWidth = 0
                End If
            Else
                IntCurrentPrintHeight += 1
            End If
            Dim p As New Point(xLocation, yLocation)
            PrintArea = New Rectangle(p, e.MarginBounds.Size)
        Catch ex As Exception
            Dim cEr As New ErrControl(ex)
            cEr.FormErCon()
        End Try
        Return PrintArea
    End Function

    Private Function MorePagesToPrint() As Boolean
        ' Otherwise it returns the default False, which ends the print job.
        If IntTotalPrinted < IntTotalPages Then Return True
    End Function

    Private Sub PageBeginPrint_PrintPageEventHandler(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Me.BeginPrint
        ' Removing the handler before adding it keeps repeated print runs from attaching it twice.
        RemoveHandler Me.PrintPage, AddressOf PrintBitMapHandler
        AddHandler Me.PrintPage, AddressOf PrintBitMapHandler
    End Sub

    ''' <summary>
    ''' Draws Line at (50,50) in a 10-point regular ListFont; nothing in this class attaches it to
    ''' PrintPage.
    ''' </summary>
    Public Sub PrintLineHandler(ByVal sender As Object, ByVal args As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Using FontI As New Font(FontNames.ListFont, 10)
                Using FontR As New Font(FontI, FontStyle.Regular)
                    args.Graphics.DrawString(Line, FontR, Brushes.Black, 50, 50)
                End Using
            End Using
        Catch ex As Exception
            Dim cEr As New ErrControl(ex)
            cEr.FormErCon()
        End Try
    End Sub

    Public Sub PrintBitMapHandler(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Try
            e.Graphics.DrawImage(CType(Image, System.Drawing.Image), _
                e.MarginBounds, _
                GetPrintRectangle(e), _
                GraphicsUnit.Pixel)
            ' Each page drawn is counted before HasMorePages is decided.
            IntTotalPrinted += 1
            e.HasMorePages = MorePagesToPrint()
        Catch ex As Exception
            Dim cEr = New ErrControl(ex)
            cEr.FormErCon()
        End Try
    End Sub

    Private Sub myPrintDocument_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Me.Image Is Nothing Then
            Exit Sub
        End If
        ' The image is released together with the document.
        Me.Image.Dispose()
    End Sub
End Class
End Namespace
