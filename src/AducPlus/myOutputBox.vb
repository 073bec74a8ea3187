' A ListBox serves as a form's output pane and holds plain objects or myOutputBoxItem messages. A
' right-click runs AllClickItemGeneric with a myListViewItem cloned from the box's category
' fields. A double-click hands the selected entry's text to MessageAsker. myOutputBoxItem keeps
' the full message but lists only the text before Labels.MessageSeparator, cut to at most 5000
' characters.
Imports System.Globalization
Imports Localization

Namespace AducPlus


Public Class myOutPutBox : Inherits ListBox

    Public FScs As New BuildControl(Me)
    Private myForm As FormSecond
    Public ObjCategory As String
    Public ImageKey As String
    Public IsDoNotOpen As Boolean

    ''' <summary>
    ''' IsAdd chooses the category and registers the box in ListCaches.Cache8; both branches use the
    ''' same ImageKey.
    ''' </summary>
    Public Sub New(ByVal IsAdd As Boolean)
        MyBase.New()
        If IsAdd Then
            ObjCategory = StringTableTwo.Message69
            ImageKey = ConfigTexts.ConfigTextTwelve.ToLower(CultureInfo.CurrentCulture)
            ListCaches.Cache8.Add(Me)
        Else
            ObjCategory = StringTableTwo.Message70
            ImageKey = ConfigTexts.ConfigTextTwelve.ToLower(CultureInfo.CurrentCulture)
        End If
    End Sub

    ''' <summary>
    ''' Copies only the three category fields, not Items.
    ''' </summary>
    Public Function CloneToLitem() As myListViewItem
        Dim sItem As New myListViewItem
        sItem.ObjCategory = ObjCategory
        sItem.ImageKey = ImageKey
        sItem.IsDoNotOpen = IsDoNotOpen
        Return sItem
    End Function

    ''' <summary>
    ''' Appends the same item objects after any existing entries.
    ''' </summary>
    Public Sub Copy(ByVal sOutputBox As myOutPutBox)
        For Each sLit As Object In sOutputBox.Items
            Me.Items.Add(sLit)
        Next sLit
    End Sub

    Public Sub OMouseUp()
        Try
            Form.CurSet(True)
            Dim myAllClickItemGeneric As New AllClickItemGeneric(Form, Me, Me.CloneToLitem)
            myAllClickItemGeneric.LoadAll()
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
            Exit Sub
        Finally
            Form.CurSet(False)
        End Try
    End Sub

    Private Sub MyOutPutBox_MouseDoubleClick(ByVal SenderO As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Try
            Form.CurSet(True)
            ' Exit Sub inside Try still runs the Finally block, so the cursor state is restored.
            If Me.SelectedItem Is Nothing Then Exit Sub
            ' Message items pass StrippedMessage, which is not truncated like ShowText; any other
            ' item passes its ToString.
            If Me.SelectedItem.GetType Is GetType(myOutputBoxItem) Then
                Dim Ask As New MessageAsker(Form)
                Dim [cStr] = CType(SelectedItem, myOutputBoxItem).StrippedMessage
                Ask.AskOutPutBox([cStr])
                Exit Sub
            End If
            Dim AskGen As New MessageAsker(Form)
            Dim cStr2 = SelectedItem.ToString
            AskGen.AskOutPutBox(cStr2)
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
            Exit Sub
        Finally
            Form.CurSet(False)
        End Try
    End Sub

    Private Sub MyOutputBox_MouseUp(ByVal SenderO As Object, _
           ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Form Is Nothing Then Exit Sub
        ' Runs for every mouse button before the right-button test, so any click makes this box
        ' the current output box.
        UiControls.OutputBox = Me
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
        OMouseUp()
    End Sub

    Public Property Form() As FormSecond
        Get
            If myForm Is Nothing Then
                myForm = Me.FindForm
            End If
            Return myForm
        End Get
        Set(ByVal sForm As FormSecond)
            myForm = sForm
        End Set
    End Property
End Class

Public Class myOutputBoxItem

    ''' <summary>
    ''' Display limit, in characters, used by ShowText.
    ''' </summary>
    Private maxDisplay As Integer = 5000
    Private myMessage As String
    Private myStrippedMessage As String
    Private myShowText As String

    Public Sub New(ByVal strMessage As String)
        Me.Message = strMessage
    End Sub

    Property Message() As String
        Get
            Return myMessage
        End Get
        Set(ByVal Value As String)
            myMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Computed once and cached, so later changes to Message do not refresh it. Element 0 is the
    ''' text before the first separator, or the whole message when there is none.
    ''' </summary>
    Property StrippedMessage() As String
        Get
            If myStrippedMessage Is Nothing Then
                Dim array = Split(Me.Message, Labels.MessageSeparator)
                myStrippedMessage = array(0)
            End If
            Return myStrippedMessage
        End Get
        Set(ByVal Value As String)
            myStrippedMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter rebuilds the value on every read, so a value assigned through the setter is
    ''' overwritten on the next read.
    ''' </summary>
    Property ShowText() As String
        Get
            myShowText = StrippedMessage
            ' For example, a 6000-character message shows its first 4999 characters followed by
            ' StringResources2.Ellipsis.
            If StrippedMessage.Length > maxDisplay Then
                myShowText = StrippedMessage.Substring(0, maxDisplay - 1) & StringResources2.Ellipsis
            End If
            Return myShowText
        End Get
        Set(ByVal Value As String)
            myShowText = Value
        End Set
    End Property

    ''' <summary>
    ''' The ListBox displays ToString, so entries show the stripped, truncated text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return ShowText
    End Function
End Class
End Namespace
