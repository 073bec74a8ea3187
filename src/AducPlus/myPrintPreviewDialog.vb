Option Explicit On

Imports Localization

Namespace AducPlus
''' <summary>
''' Print preview dialog that puts three buttons at the front of the built-in preview toolstrip: a
''' replacement for the stock first button, save to bitmap, and choose printer.
''' </summary>
Public Class myPrintPreviewDialog

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' public sub New(PrintDocument) Initializes a new instance of a class.
    ''' </summary>
    ''' <param name="PrintDocument">PrintDocument a class instance.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PrintDocument As myPrintDocument)
        ' This overload does not call InitializeComponent, so components stays Nothing; the
        ' Dispose override checks for that.
        MyBase.New()

        Me.StartPosition = FormStartPosition.CenterScreen
        ' The document must be stored before the Add calls, because each new button is built from
        ' Me.PrintDocument.
        Me.PrintDocument = PrintDocument
        Me.Document = PrintDocument
        Call AddIcon()
        ' Keep this order: the later buttons go in at indexes 1 and 2, so they end up right after
        ' this first one.
        Call AddToTop()
        Call AddPrint()
        Call AddPrintDig()
        ' Widens the form by 55 pixels, the width set on each added text button.
        Me.Width = Me.Width + 55
    End Sub

    ''' <summary>
    ''' private sub AddIcon() A routine that adds the Adsiplus icon.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddIcon()
        Try
            Dim objIcon As New ComponentModel.ComponentResourceManager(GetType(Form1))
            Me.Icon = DirectCast(objIcon.GetObject(WmiAdsiNames.IconResourceKey), System.Drawing.Icon)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

#Region "Print Buttons"

    ''' <summary>
    ''' private sub AddToTop() A sub that adds first menu button.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddToTop()
        Try
            ' Hides the stock item named by LabelText077 and copies its size, image and tooltip
            ' onto the new button. If no item matches, the new button keeps its default look. If
            ' no toolstrip matches, myToolStrip stays Nothing and Insert throws. ErrControl then
            ' reports the error and no button is added.
            Dim myMyToolStripButton As New myToolStripButton(Me.PrintDocument, True)
            Dim myToolStrip As ToolStrip = Nothing
            For Each c As Control In Me.Controls
                If c.Name = LabelStrings.LabelText076 Then
                    myToolStrip = CType(c, ToolStrip)
                    For Each item As ToolStripItem In myToolStrip.Items
                        If item.Name = LabelStrings.LabelText077 Then
                            item.Visible = False
                            myMyToolStripButton.Size = item.Size
                            myMyToolStripButton.Image = item.Image
                            myMyToolStripButton.ToolTipText = item.ToolTipText
                            Exit For
                        End If
                    Next
                    ' Only the first control with the toolstrip name is searched.
                    Exit For
                End If
            Next
            myToolStrip.Items.Insert(0, myMyToolStripButton)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' private sub AddPrint() Adds a button that saves to a bitmap.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddPrint()
        Try
            Dim myMyToolStripButton As New myToolStripButton(Me.PrintDocument, False)

            Dim myToolStrip As ToolStrip = Nothing
            For Each c As Control In Me.Controls
                If c.Name = LabelStrings.LabelText076 Then
                    myToolStrip = CType(c, ToolStrip)
                    Exit For
                End If
            Next
            myMyToolStripButton.Width = 55
            myMyToolStripButton.Text = InterfaceStrings2.strFrInterfaceSavetoBitmap
            myToolStrip.Items.Insert(1, myMyToolStripButton)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' private sub AddPrintDig() Adds a button that allows printing to the Print dialog.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddPrintDig()
        Try
            Dim myMyToolStripButton As New myToolStripButton(Me.PrintDocument, False, True)

            Dim myToolStrip As ToolStrip = Nothing
            For Each c As Control In Me.Controls
                If c.Name = LabelStrings.LabelText076 Then
                    myToolStrip = CType(c, ToolStrip)
                    Exit For
                End If
            Next
            myMyToolStripButton.Width = 55
            myMyToolStripButton.Text = InterfaceStrings2.strFrInterfaceAddPrinter
            myToolStrip.Items.Insert(2, myMyToolStripButton)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Private Sub myPrintPreviewDialog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) After a form closes, we clean up the memory.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub myPrintPreviewDialog_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The dialog disposes the document it was given when it is disposed, so callers must not
        ' reuse that document afterwards.
        If Not PrintDocument Is Nothing _
        Then PrintDocument.Dispose()
    End Sub

    Public myPrintDocument As myPrintDocument
    ''' <summary>
    ''' Public Property PrintDocument As myPrintDocument a class instance.
    ''' </summary>
    ''' <value>myPrintDocument a class instance.</value>
    ''' <returns>myPrintDocument a class instance.</returns>
    ''' <remarks></remarks>
    Public Property PrintDocument() As myPrintDocument
        Get
            Return myPrintDocument
        End Get
        Set(ByVal value As myPrintDocument)
            myPrintDocument = value
        End Set
    End Property

End Class

End Namespace
