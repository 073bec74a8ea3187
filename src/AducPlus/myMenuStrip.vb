' A menu strip docked to the top of a FormSecond, whose items MenuBalk builds, with helpers that
' add a child under a top-level item or enable and disable items by caption. Captions are compared
' without regard to case, using the current culture. Each click on an added item, or on the strip
' itself, runs one fixed sequence. MenuStrip_Click clears clkItemTxt, Cache3 in ListCaches is
' refilled from the form, the clicked caption is captured, and MenuRedirect acts on it. On menu
' activation in threaded forms, second-level items follow the progress bar.
Imports System.Globalization
Imports Localization

Namespace AducPlus

Public Class myMenuStrip : Inherits MenuStrip

    ''' <summary>
    ''' Backing field for Form, filled by the constructor or lazily by FindForm.
    ''' </summary>
    Private myForm As FormSecond
    ''' <summary>
    ''' Caption of the item being clicked, cleared at the start of every click so an old caption is
    ''' never reused.
    ''' </summary>
    Dim clkItemTxt As String

    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        ' The form is stored explicitly so Form works before the strip has a parent.
        Me.Form = sForm
        Me.Location = New Point(0, 0)
        Me.Margin = New System.Windows.Forms.Padding(20)
        Me.Dock = DockStyle.Top
    End Sub

    ''' <summary>
    ''' Unlike MeRefresh, this does not clear Items first.
    ''' </summary>
    Public Sub Load()
        Dim myMenuBalk As New MenuBalk(Me)
        myMenuBalk.LoadMstrip()
    End Sub

    Public Sub MeRefresh()
        Try
            If Form Is Nothing Then Exit Sub
            ' Clears Items so the rebuild starts from an empty strip.
            Me.Items.Clear()
            Dim myMenuBalk As New MenuBalk(Me)
            myMenuBalk.LoadMstrip()
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Only top-level items are matched, and the loop stops at the first match, so among duplicate
    ''' captions only the first gets the child.
    ''' </summary>
    Public Sub AddItem(ByVal strTextToAddTo As String, ByVal strToAdd As String)
        For Each mi As Object In Me.Items
            Dim cLoop = RItemAdd(mi, strTextToAddTo, strToAdd)
            If cLoop Then Exit For
        Next mi
    End Sub

    '------------------------Start Recursive RItemAdd-----------------------------------
    Private Overloads Function RItemAdd(ByVal mi As Object, ByVal strTextToAddTo As String, ByVal strToAdd As String) As Boolean
        Try
            Dim miType As Type
            miType = mi.GetType
            ' The type test is exact, so separators and subclasses of ToolStripMenuItem are
            ' skipped and the result stays the default False.
            If miType IsNot GetType(System.Windows.Forms.ToolStripMenuItem) Then Exit Function
            Dim sIt As System.Windows.Forms.ToolStripMenuItem
            sIt = mi
            If (sIt.Text.ToLower(CultureInfo.CurrentCulture) <> strTextToAddTo.ToLower(CultureInfo.CurrentCulture)) Then Exit Function
            Dim newItem As New System.Windows.Forms.ToolStripMenuItem(strToAdd)
            ' Wiring the new item to MenuStrip_Click lets its caption reach MenuRedirect.
            AddHandler newItem.Click, AddressOf MenuStrip_Click
            sIt.DropDownItems.Add(newItem)
            Return True
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Top-level items themselves are never changed; every matching item below them at any depth
    ''' is.
    ''' </summary>
    Public Sub EnaDis(ByVal strToEnaDis As String, ByVal sBoolEnaDis As Boolean)
        For Each mi As Object In Me.Items
            RItemMenuChildEnableDisable(mi, strToEnaDis, sBoolEnaDis)
        Next mi
    End Sub

    '------------------------Start Recursive RItemMenuChildEnableDisable-----------------------------------
    Private Overloads Sub RItemMenuChildEnableDisable(ByVal mi As Object, ByVal strToEnaDis As String, ByVal sBoolEnaDis As Boolean)
        Dim miType As Type
        miType = mi.GetType
        If miType IsNot GetType(System.Windows.Forms.ToolStripMenuItem) Then Exit Sub
        ' Each child is first tested against the caption, then its own children are walked.
        For Each miI As Object In CType(mi, ToolStripMenuItem).DropDownItems
            RItemEnableDisable(miI, strToEnaDis, sBoolEnaDis)
            RItemMenuChildEnableDisable(miI, strToEnaDis, sBoolEnaDis)
        Next
    End Sub

    '------------------------Start Recursive RItemEnableDisable-----------------------------------
    Private Overloads Sub RItemEnableDisable(ByVal mi As Object, ByVal strToEnaDis As String, ByVal sBoolEnaDis As Boolean)
        Try
            Dim miType As Type
            miType = mi.GetType
            If miType IsNot GetType(System.Windows.Forms.ToolStripMenuItem) Then Exit Sub
            Dim sIt As System.Windows.Forms.ToolStripMenuItem
            sIt = mi
            If (sIt.Text.ToLower(CultureInfo.CurrentCulture) <> strToEnaDis.ToLower(CultureInfo.CurrentCulture)) Then Exit Sub
            sIt.Enabled = sBoolEnaDis
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------
    Public Sub MenuStrip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' When the strip itself is clicked, sender is not a ToolStripMenuItem, so the caches are
        ' refilled but no redirect runs.
        If Form Is Nothing Then Exit Sub
        SetProp()
        MenuchechItemType(sender)
    End Sub

    Private Sub SetProp()
        clkItemTxt = Nothing
    End Sub

    Private Sub MenuchechItemType(ByVal myMenuItem As Object)
        Try
            ' The Finally block pairs this with CurSet(False), even when a step throws.
            Form.CurSet(True)
            ' The caches are filled before ClickItem and ClkActionSuccess, so they are in place
            ' when MenuRedirect runs.
            HItemSet()
            ClickItem(myMenuItem)
            ClkActionSuccess()
            Exit Sub
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
            Exit Sub
        Finally
            Form.CurSet(False)
        End Try
    End Sub

    Private Sub HItemSet()
        ClearHitems()
        ' When its form-type test passes, SetHItems clears Cache3 again, so InheritedItem replaces
        ' the node clone.
        SetHItems()
    End Sub

    Private Sub ClickItem(ByVal myMenuItem As Object)
        Dim myType As Type = myMenuItem.GetType
        If myType IsNot GetType(System.Windows.Forms.ToolStripMenuItem) Then Exit Sub
        clkItemTxt = CType(myMenuItem, System.Windows.Forms.ToolStripMenuItem).Text
    End Sub

    Private Sub ClearHitems()
        If AppState.SkipNodeItem Then Exit Sub
        ' Exits when IsTool equals its type's default value.
        If Form.FormType.IsTool = Nothing Then Exit Sub
        If Form.PublicNode Is Nothing Then Exit Sub
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(Form.PublicNode.CloneToLitem)
    End Sub

    Private Sub SetHItems()
        ' Plain And evaluates both flags and exits only when neither is set.
        If Not Form.FormType.TypeIsProfileAndProps _
        And Not Form.FormType.TypeIsPropertiesAdAndProps Then Exit Sub
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(Form.InheritedItem)
    End Sub

    Private Sub ClkActionSuccess()
        If clkItemTxt Is Nothing Then Exit Sub
        ' This second test also exits on an empty caption, because VB string equality treats
        ' Nothing as empty.
        If clkItemTxt = Nothing Then Exit Sub
        Dim sMenuRedirect = New MenuRedirect(Form)
        sMenuRedirect.TextFunctions(clkItemTxt)
    End Sub

    ''' <summary>
    ''' Lazily resolved through FindForm, so the containing form must be a FormSecond.
    ''' </summary>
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

    Private Sub MenuStrip_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MenuActivate
        Try
            If Me.Form Is Nothing Then Exit Sub
            ' myForm is set here because the Form getter on the previous line filled it.
            If Not myForm.FormType.IsThreaded Then Exit Sub
            Dim sSt As ProgressBar = myForm.myProgressBar1
            For Each mi As Object In Me.Items
                If mi.GetType Is GetType(System.Windows.Forms.ToolStripMenuItem) Then
                    Dim sIt As System.Windows.Forms.ToolStripMenuItem
                    sIt = mi
                    For Each miI As Object In sIt.DropDownItems
                        If miI.GetType Is GetType(System.Windows.Forms.ToolStripMenuItem) Then
                            Dim sIi As System.Windows.Forms.ToolStripMenuItem
                            sIi = miI
                            ' Only direct children of top-level items are toggled: they are
                            ' disabled while the bar's Value is nonzero and enabled when it is 0.
                            If sSt.Value <> 0 Then
                                sIi.Enabled = False
                            Else
                                sIi.Enabled = True
                            End If
                        End If
                    Next miI
                End If
            Next mi
        Catch ex As Exception
            Dim cError As New ErrControl(ex)
            cError.FormErCon()
        End Try
    End Sub
End Class
End Namespace
