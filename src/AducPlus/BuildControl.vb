Option Strict On
Option Explicit On
Namespace AducPlus
''' <summary>
''' Build control - Costruisce il controllo
''' </summary>
Public Class BuildControl
    ''' <summary>
    ''' Wraps one control. Every overload sets Location. Text, Size, Anchor, Font and Name are set
    ''' only by overloads that take them or, for Font, always except the Name overload.
    ''' </summary>
    Sub New(ByVal sControl As Control)
        targetControl = sControl
    End Sub
    Private targetControl As Control
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="strText">the text for this type of control</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal strText As String)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Text = strText
        ' 8.25 is a Single point size, and gdiCharSet 0 is ANSI. Every Font overload uses
        ' strFontMain at this size; only the style varies.
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="strText">the text for this type of control</param>
    ''' <param name="sFontStyle">Style To apply To text.</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal strText As String, ByVal sFontStyle As FontStyle)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Text = strText
        ' Same as the overload above, but with the caller's FontStyle, for example Bold for
        ' headings.
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, sFontStyle, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    ''' <param name="strText">the text for this type of control</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal strText As String)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        ' Overloads with a Size replace both width and height at once.
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Text = strText
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    ''' <param name="strText">the text for this type of control</param>
    ''' <param name="sFontStyle">Style To apply To text.</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal strText As String, ByVal sFontStyle As FontStyle)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Text = strText
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, sFontStyle, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the control</param>
    ''' <param name="sAnc">the anchor for this type of control</param>
    ''' <param name="strText">the text for this type of cntrol</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sAnc As AnchorStyles, ByVal strText As String)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        ' Anchor is set before Text and Font, matching the other overloads that take an anchor.
        targetControl.Anchor = sAnc
        targetControl.Text = strText
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the control</param>
    ''' <param name="sAnc">the anchor for this type of control</param>
    ''' <param name="strText">the text for this type of cntrol</param>
    ''' <param name="sFontStyle">Style To apply To text.</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sAnc As AnchorStyles, ByVal strText As String, ByVal sFontStyle As FontStyle)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Anchor = sAnc
        targetControl.Text = strText
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, sFontStyle, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the control</param>
    ''' <param name="sAnc">the anchor for this type of control</param>
    ''' <param name="strText">the text for this type of cntrol</param>
    ''' <param name="strControlName">the name of this control</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sAnc As AnchorStyles, ByVal strText As String, ByVal strControlName As String)
        ' The only overload that sets Name and leaves Font as it was. It differs from the
        ' FontStyle overload only in the type of its last argument.
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Anchor = sAnc
        targetControl.Text = strText
        targetControl.Name = strControlName
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size)
        ' Overloads without a text argument leave the control's Text unchanged.
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    ''' <param name="sFontStyle">Style To apply To text.</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sFontStyle As FontStyle)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, sFontStyle, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    ''' <param name="sAnc">the anchor for this type of control</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sAnc As AnchorStyles)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Anchor = sAnc
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' Costruisce il controllo con informazioni generiche
    ''' </summary>
    ''' <param name="sLoc">the location for this type of control</param>
    ''' <param name="sSiz">the size of the button</param>
    ''' <param name="sAnc">the anchor for this type of control</param>
    ''' <param name="sFontStyle">Style To apply To text.</param>
    Public Sub SetControl(ByVal sLoc As Point, ByVal sSiz As Size, ByVal sAnc As AnchorStyles, ByVal sFontStyle As FontStyle)
        targetControl.Location = New Point(sLoc.X, sLoc.Y)
        targetControl.Size = New Size(sSiz.Width, sSiz.Height)
        targetControl.Anchor = sAnc
        targetControl.Font = New Font(Software.Fonts.strFontMain, 8.25!, sFontStyle, GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
''' <summary>
''' Place the various parts of the form in their position.
''' </summary>
Public Class BuildControls
    ''' <summary>
    ''' The form type is read once at construction. SetTopMost may later set its IsTopMost.
    ''' </summary>
    Sub New(ByVal sForm As FormSecond)
        targetForm = sForm
        formType = sForm.FormType
    End Sub
    Private targetForm As FormSecond
    Private formType As BuildType
    ''' <summary>
    ''' Load the information.
    ''' </summary>
    Public Sub Load()
        ' Top-most and owner are settled before any child control is built. LoadRDPToolStrip runs
        ' last, so when both tool flags apply, myToolStrip1 ends up as the RDP strip.
        SetTopMost()
        SetOwner()
        LoadMenuStrip()
        LoadTreeView()
        LoadListViews()
        LoadToolStrip()
        LoadRDPToolStrip()
    End Sub
    Private Sub SetTopMost()
        ' A form with no asking form keeps its designer TopMost setting.
        If targetForm.AskingForm Is Nothing Then Exit Sub
        ' The form stays non-topmost only when neither its own type nor the asking form's type is
        ' TopMost. Otherwise both the type flag and the form become TopMost.
        If formType.IsTopMost = False And targetForm.AskingForm.FormType.IsTopMost = False Then Exit Sub
        formType.IsTopMost = True
        targetForm.TopMost = True
    End Sub
    Private Sub SetOwner()
        If targetForm.AskingForm Is Nothing Then Exit Sub
        If targetForm.AskingForm.FormType.IsNoOwner = True Then Exit Sub
        ' With an owner, the form closes and minimizes with the asking form and stays in front of
        ' it.
        targetForm.Owner = CType(targetForm.AskingForm, Form)
    End Sub
    Private Sub LoadMenuStrip()
        targetForm.myMenStrip = New myMenuStrip(targetForm)
        targetForm.myMenStrip.Load()
    End Sub
    Private Sub LoadTreeView()
        targetForm.myTreeView1 = New myTreeView(targetForm)
    End Sub
    Private Sub LoadListViews()
        targetForm.myListView1 = New myListView(targetForm)
        ' The second list view gets nSplitListview. The first uses the default constructor.
        targetForm.myListView2 = New myListView(targetForm, Software.Layout.nSplitListview)
    End Sub
    Private Sub LoadToolStrip()
        ' Only form types with IsTool get the standard tool strip.
        If formType.IsTool = False Then Exit Sub
        targetForm.myToolStrip1 = New myToolStrip(targetForm)
        targetForm.myToolStrip1.AddToolItems()
    End Sub
    Private Sub LoadRDPToolStrip()
        If formType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
        targetForm.myToolStrip1 = New myToolStrip(targetForm)
        ' The RDP strip hides its grip, so it cannot be dragged.
        targetForm.myToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        targetForm.myToolStrip1.AddRDPItems()
    End Sub
End Class
End Namespace
