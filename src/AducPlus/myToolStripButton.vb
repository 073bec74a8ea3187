Option Explicit On

Imports System.ComponentModel

Namespace AducPlus

    ''' <summary>
    ''' Класс расширенная кнопка основаная на ToolStripButton
    ''' </summary>
    Public Class myToolStripButton
        Inherits ToolStripButton

#Region " Windows Form Designer Control"

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            MyClass.New()

            'Required for Windows.Forms Class Composition Designer support
            If (container IsNot Nothing) Then
                container.Add(Me)
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

        End Sub

        'UserControl overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            Try

                If disposing Then
                    '---- Not required for designer ----
                    If Not (components Is Nothing) Then
                        components.Dispose()
                    End If
                    '---- End Not required for designer ----
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub
#End Region

        Public PrintDocument As myPrintDocument
        Public IsPrint As Boolean
        Public IsAddPrinter As Boolean
        Public IsToBitmap As Boolean

        Public Sub New(ByVal sPrintDocument As myPrintDocument, ByVal sIsPrint As Boolean)
            PrintDocument = sPrintDocument
            IsPrint = sIsPrint
            ' Exactly one of print or save is enabled by this constructor.
            IsToBitmap = Not (sIsPrint)
        End Sub
        Public Sub New(ByVal sPrintDocument As myPrintDocument, ByVal sIsPrint As Boolean, ByVal sIsAddPrinter As Boolean)
            PrintDocument = sPrintDocument
            IsPrint = sIsPrint
            ' IsToBitmap stays False, so a button built this way never saves. It can print, add a
            ' printer, or both.
            IsAddPrinter = sIsAddPrinter
        End Sub

        Private Sub ToolStripButton_Click(ByVal obj As Object, ByVal e As System.EventArgs) Handles Me.Click
            ' All three run on every click, and each checks its own flag. DoBuildForm catches
            ' nothing, so an exception there skips DoSaveAs.
            DoPrintBitmap()
            DoBuildForm()
            DoSaveAs()

        End Sub

        Private Sub DoPrintBitmap()
            Try
                If IsPrint = False Then Exit Sub
                ' Prints through a separate document that carries the preview's printer settings
                ' and image.
                Dim objmyPrintDocument As New myPrintDocument()
                objmyPrintDocument.PrinterSettings = PrintDocument.PrinterSettings
                objmyPrintDocument.Image = PrintDocument.Image
                objmyPrintDocument.PrintBitMapFromPreview()
            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            End Try
        End Sub

        Private Sub DoSaveAs()
            Try
                ' Exit Sub inside Try still runs Finally, so DoFinish runs on every click, even
                ' when saving is off or cancelled.
                If IsToBitmap = False Then Exit Sub
                Dim bmpImage As Bitmap = PrintDocument.Image
                Using obSaveWin As New SaveFileDialog
                With obSaveWin
                    .Filter = Localization.ExtraStringResources.Value001
                    .FilterIndex = 1
                    .Title = Localization.FileDialogStrings.strFrInterfaceSaveFile
                    .CheckPathExists = True
                    Dim r As DialogResult = obSaveWin.ShowDialog

                    If r = Windows.Forms.DialogResult.OK And obSaveWin.FileName <> String.Empty Then
                        ' Save(String) does not pick the image format from the chosen extension.
                        bmpImage.Save(obSaveWin.FileName)
                        Dim objb As New Messaging(obSaveWin.FileName, Localization.StringTableOne.Text18)
                        objb.DoAddMessage()
                    End If
                End With
                End Using

            Catch ex As Exception
                Dim objEr As New ErrControl(ex)
                objEr.FormErCon()
            Finally
                ' Runs after success, cancel or error alike.
                Dim myFinish As New Finish
                myFinish.DoFinish()
            End Try
        End Sub

        Private Sub DoBuildForm()
            If IsAddPrinter = False Then Exit Sub
            Dim objf As New FormSecond(Localization.UiControls.SecondForm)
            objf.BuildForm(Localization.PrimaryStrings.Text234)
        End Sub

    End Class

End Namespace

Namespace Localization

    Friend Class ContainerComponent
        Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            ' Container must not be Nothing, since Add is called on it without a check.
            MyClass.New()

            'Required for Windows.Forms Class Composition Designer support
            Container.Add(Me)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()

            'This call is required by the Component Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call

        End Sub

        'Component overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Component Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Component Designer
        'It can be modified using the Component Designer.
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

#End Region

    End Class

End Namespace
