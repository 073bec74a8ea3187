' Adds a file object as a row in the list view of the FormSecond given at construction. Its image
' is first stored in the view's small image list under the object's name, then the row is added.
' Any exception is reported through ErrControl rather than thrown.
Namespace AducPlus
Public Class RDPfileAddFile
    Public Form As FormSecond
    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub

    ''' <summary>
    ''' Add file to listview
    ''' </summary>
    ''' <param name="sFileObject">Name of file which is added</param>
    Public Sub AddFile(ByVal sFileObject As AddFilSysObj)
        Try
            AddListViewImage(sFileObject)
            AddListViewItem(sFileObject)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Private Sub AddListViewImage(ByVal sFileObject As AddFilSysObj)
        Form.myListView1.SmallImageList.Images.Add(sFileObject.Name, sFileObject.Image)
    End Sub

    Private Sub AddListViewItem(ByVal sFileObject As AddFilSysObj)
        Dim myElement As New myListViewItem(sFileObject, Localization.StringTableTwo.Message31, sFileObject.Name)
        ' Amount in bytes divided by 1024^2 gives megabytes, rounded to two decimals: 1,572,864
        ' bytes gives 1.5.
        myElement.SubItems.Add(New mySubItem(Localization.InterfaceStrings2.strFrInterfaceDataAmount(Math.Round(sFileObject.Amount / 1024 ^ 2, 2).ToString))) ' from bytes To Mbytes
        myElement.SubItems.Add(New mySubItem(sFileObject.LastWriteTime.ToString))
        ' The new row takes its TreeviewName from the form's InheritedItem.
        myElement.TreeviewName = Form.InheritedItem.TreeviewName
        Form.myListView1.Items.Add(myElement)
    End Sub
End Class
End Namespace
