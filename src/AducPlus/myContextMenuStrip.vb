Imports System.Windows.Forms
Namespace AducPlus
    ''' <summary>
    ''' Клас myContextMenuStrip перевизначає контекстне меню. Коли клієнт 
    ''' вибирає пункт меню, спрацьовує подія ContextMenuStrip_Click(),
    ''' шукаючи функцію, що мусить виконуватися при даному виборі.
    ''' </summary>
    ''' <remarks>Пункти контекстного меню не є подіями, а є функціями.
    ''' </remarks>
    Public Class myContextMenuStrip
        Inherits ContextMenuStrip
        ' Батьківська форма:
        Private frm As FormSecond
        ' Заголовок меню, на який зробив клік клієнт:
        Private FunctionName As String
        ''' <summary>
        ''' Конструктор класу.
        ''' </summary>
        ''' <param name="sForm">Батьківська форма.</param>
        ''' <remarks>Виставляється розмір контекстного меню.
        ''' </remarks>
        Public Sub New(ByVal sForm As FormSecond)
            frm = sForm
            Size = New Size(61, 4)
        End Sub
        ''' <summary>
        ''' Подія реакції на вибір пункту меню.
        ''' </summary>
        ''' <param name="sender">Пункт меню.</param>
        ''' <param name="e"></param>
        Public Sub ContextMenuStrip_Click(
        ByVal sender As Object, ByVal e As System.EventArgs
        ) Handles Me.Click
            ' Without a parent form there is nothing to run the action on, so the busy state is
            ' not set either.
            If Form Is Nothing Then Exit Sub
            ' Clearing first keeps the previous title from being run again when the sender is not
            ' a menu item.
            ClearFunctionName()
            ExecuteMenuItem(sender)
        End Sub
        ''' <summary>
        ''' Виконання функції для вибраного пункту меню.
        ''' </summary>
        ''' <param name="ob">Об'єкт заголовку меню.</param>
        Private Sub ExecuteMenuItem(ByVal ob As Object)
            Dim ErCon As ErrControl
            Try
                Form.CurSet(True)
                SetFunctionName(ob)
                ' Виконати функцію заголовка:
                RedirectFunc()
            Catch ex As Exception
                ' Errors are handed to ErrControl instead of leaving the click handler.
                ErCon = New ErrControl(ex)
                ErCon.FormErCon()
            Finally
                ' The busy state is switched off even when the action throws.
                Form.CurSet(False)
            End Try
        End Sub
        ''' <summary>
        ''' Вставити заголовок на якій було клацнуто.
        ''' </summary>
        ''' <param name="ob">Об'єкт заголовку меню.</param>
        ''' <remarks>Якщо це не заголовок меню - то функція просто закінчується.
        ''' </remarks>
        Private Sub SetFunctionName(ByVal ob As Object)
            ' Only an item whose exact type is ToolStripMenuItem is taken; subclasses and other
            ' senders leave FunctionName as Nothing, so nothing runs.
            If ob.GetType IsNot GetType(ToolStripMenuItem) Then Exit Sub
            FunctionName = DirectCast(ob, ToolStripMenuItem).Text
        End Sub
        ''' <summary>
        ''' Знищення заголовку на який зробив клік клієнт.
        ''' </summary>
        ''' <remarks>При виборі кожного заголовку контекстного меню 
        ''' попередній заголовок очищається.
        ''' </remarks>
        Private Sub ClearFunctionName()
            FunctionName = Nothing
        End Sub
        ''' <summary>
        ''' Виклик функції, що відповідає вибраному заголовку меню.
        ''' </summary>
        ''' <remarks>Заголовок передається екземпляру MenuRedirect
        ''' батьківської форми.
        ''' </remarks>
        Private Sub RedirectFunc()
            If FunctionName Is Nothing Then Exit Sub
            If FunctionName = String.Empty Then Exit Sub
            ' The action is chosen by the item's visible text, so renaming an item changes what
            ' runs.
            Dim mr As New MenuRedirect(Form)
            mr.TextFunctions(FunctionName)
        End Sub
        ''' <summary>
        ''' Батьківська форма.
        ''' </summary>
        ''' <value>
        ''' Примусове засвоєння батьківської форми.
        ''' </value>
        ''' <returns>Повертається батьківська форма.</returns>
        ''' <remarks>Якщо форма не задана, вона шукається через FindForm.
        ''' </remarks>
        Public Property Form() As FormSecond
            Get
                If frm Is Nothing Then
                    ' Resolved lazily when no form was given to the constructor, then kept in frm;
                    ' without a hosting form this stays Nothing.
                    frm = CType(FindForm(), FormSecond)
                End If
                Return frm
            End Get
            Set(ByVal value As FormSecond)
                frm = value
            End Set
        End Property
    End Class
End Namespace
