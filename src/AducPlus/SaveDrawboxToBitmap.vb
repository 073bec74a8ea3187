' Draws the drawing control of a FormSecond into a bitmap and writes it to a file chosen in a save
' dialog. SaveDrawboxToBitmap owns a SharedBitMap, which creates the dialog on first use and
' reports errors against the form. ToFile shows the dialog and calls SaveToBitmap only after OK
' with a file name. SaveToBitmap can also be called directly, and then it uses the FileName the
' dialog already holds. When a save is not "as is", the control is briefly enlarged to its total
' width and height so the whole drawing is captured, and then set back.
Imports Localization
Namespace AducPlus
Public Class SaveDrawboxToBitmap
    Private myFormSecond As FormSecond

    ''' <summary>
    ''' When False, the capture uses the control's total size, not its visible size.
    ''' </summary>
    Private boolSaveAsIs As Boolean
    Private DrawBoxBitMap As SharedBitMap
    ''' <summary>
    ''' Keeps the control's size before any resize, so it can be put back after the capture.
    ''' </summary>
    Private Size1 As Size
    ''' <summary>
    ''' Held as a field so the Finally block in SaveToBitmap can dispose it on both success and
    ''' failure.
    ''' </summary>
    Private Bm2 As Bitmap

    Public Sub New(ByVal sForm As FormSecond, ByVal sBoolSaveAsIs As Boolean)
        myFormSecond = sForm
        boolSaveAsIs = sBoolSaveAsIs
        DrawBoxBitMap = New SharedBitMap(myFormSecond)
    End Sub
    Public Sub ToFile()

        DoSave()
    End Sub
    Private Sub DoSave()
        Try

            ' A cancelled dialog exits here, but the Finally block still runs Finish.
            If DrawBoxBitMap.BitMapSaveDialog.ShowDialog <> DialogResult.OK Then Exit Sub
            If DrawBoxBitMap.BitMapSaveDialog.FileName Is String.Empty Then Exit Sub
            SaveToBitmap()

            Exit Sub
        Catch ex As Exception
            ' SaveToBitmap catches its own exceptions, so errors that get here mostly come from
            ' showing the dialog.
            Dim MyERR As New ErrControl(ex)
            MyERR.FormErCon()
            Exit Sub
        Finally
            ' Runs after a cancel, a save or an error alike.
            Dim Fin As New Finish
            Fin.DoFinish()

        End Try
    End Sub
    Public Sub SaveToBitmap()
        Try
            Size1 = myFormSecond.myDrawBox1.Size

            If boolSaveAsIs = False Then
                ' Example: visible 400x300 and total 1200x900 give a 1200x900 bitmap, and the
                ' control is then set back to 400x300.
                myFormSecond.myDrawBox1.Size = New Size(myFormSecond.myDrawBox1.ToTalWidth, myFormSecond.myDrawBox1.ToTalHeight)
            End If
            Bm2 = New Bitmap(myFormSecond.myDrawBox1.Size.Width, myFormSecond.myDrawBox1.Size.Height)
            ' DrawToBitmap paints the control at its current size, which is why the resize above
            ' has to come first.
            myFormSecond.myDrawBox1.DrawToBitmap(Bm2, New Rectangle(New Point(0, 0), myFormSecond.myDrawBox1.Size))

            If boolSaveAsIs = False Then
                ' The size is put back before the file is written, so the control is already back
                ' at its visible size during the slow disk step.
                myFormSecond.myDrawBox1.Size = Size1
            End If
            Bm2.Save(DrawBoxBitMap.BitMapSaveDialog.FileName)

            ' On success, posts a message that contains the saved file name.
            Dim MsgAdd As New Messaging(DrawBoxBitMap.BitMapSaveDialog.FileName, StringTableOne.Text18)
            MsgAdd.DoAddMessage()
        Catch ex As Exception
            DrawBoxBitMap.OutPutMessage(ex)
        Finally
            ' Disposes the bitmap and clears the field, so a later call starts with no leftover
            ' bitmap.
            If Bm2 IsNot Nothing Then
                Bm2.Dispose()
                Bm2 = Nothing
            End If
        End Try
    End Sub


End Class
''' <summary>
''' Holds the form used to show messages and one save dialog that is built only when first needed.
''' </summary>
Public Class SharedBitMap
    Private myFormSecond As FormSecond
    Private myBitMapSaveDialog As SaveFileDialog
    Public Sub New(ByVal sForm As FormSecond)
        myFormSecond = sForm
    End Sub
    Public Sub OutPutMessage(ByVal sEx As Exception)

        ' Errors whose lowercased message contains SecondaryStrings2.UsedByAnotherProcess get the
        ' file-in-use notice. All other errors go to the general error form.
        If sEx.Message.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.UsedByAnotherProcess) = True Then
            Dim ASKFileError As New MessageAsker(myFormSecond)
            ASKFileError.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletosaveDataFileisbeingusedbyanotherprocess, InterfaceStrings2.strFrInterfaceInformation)
            ' Exits here so a file-in-use error does not also open the general error form.
            Exit Sub
        End If
        Dim MyEr As New ErrControl(sEx)
        MyEr.FormErCon()

    End Sub
    ''' <summary>
    ''' Get creates the dialog once and then reuses it, so DoSave and SaveToBitmap read the same
    ''' FileName. Setting it to Nothing makes the next Get build a fresh one.
    ''' </summary>
    Public Property BitMapSaveDialog() As SaveFileDialog
        Get
            If myBitMapSaveDialog Is Nothing Then
                myBitMapSaveDialog = New SaveFileDialog
                With myBitMapSaveDialog
                    .Filter = ExtraStringResources.Value001
                    ' FilterIndex counts from 1, so this selects the first filter in the list.
                    .FilterIndex = 1
                    .Title = FileDialogStrings.strFrInterfaceSaveBitmap
                    ' The dialog will not accept a path whose folder does not exist.
                    .CheckPathExists = True

                End With


            End If
            Return myBitMapSaveDialog
        End Get
        Set(ByVal value As SaveFileDialog)
            myBitMapSaveDialog = value
        End Set
    End Property
End Class
End Namespace
