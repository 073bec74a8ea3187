' Extends the rich text box to colour chosen phrases blue, remember where each phrase sits, and
' react to keys, clicks and mouse moves according to the owning FormSecond's type. MakeBlue stores
' one LocationData per phrase in arrLocationData. The mouse-move handler tests the pointer against
' those records and switches to a hand cursor when it is over one. The click handlers act only
' while the hand cursor is showing, so a mouse move must come before a click can do anything. On
' Exchange forms a click also records the hit phrase and opens a new FormSecond; on help forms it
' starts the node's URL.
Option Strict On
Option Explicit On
Option Infer On

Imports System.DirectoryServices
Imports System.Collections

Imports System.Management
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.Registry

Imports System.Drawing

Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Globalization
Imports Localization

Namespace AducPlus
''' <summary>
''' myRichTextBox
''' </summary>
Public Class myRichTextBox
    Inherits RichTextBox

    Public Builder As BuildControl

    Private myForm As FormSecond

    ''' <summary>
    ''' Tree node whose URL a help click opens. It must be set before a hand-cursor click on a help
    ''' form.
    ''' </summary>
    Public Node As myTreeNode

    ''' <summary>
    ''' Describes one blue phrase: its character span in Text, the vertical tolerance Deviate used
    ''' in hit tests, and the AddProp it was added for.
    ''' </summary>
    Public Class LocationData

        Public startIndex As Integer
        ''' <summary>
        ''' endIndex is one past the last character, that is startIndex plus WordLength.
        ''' </summary>
        Public endIndex As Integer
        Public WordLength As Integer

        Public Deviate As Integer

        Public PropData As AddProp

        Public Sub New(ByVal sPropData As AddProp, ByVal sDeviate As Integer)
            Me.PropData = sPropData
            Me.Deviate = sDeviate

        End Sub '        New
    End Class '    LocationData

    ''' <summary>
    ''' Set by an Exchange click to the record under the pointer. It stays unchanged when the click
    ''' hits no record.
    ''' </summary>
    Public SelectedLocationData As LocationData
    Public arrLocationData As ArrayList

    ''' <summary>
    ''' myRichTextBox
    ''' </summary>
    Public Sub New()
        Builder = New BuildControl(Me)
        arrLocationData = New ArrayList
    End Sub '    New

    ''' <summary>
    ''' Order matters: PoData fills the indices that SetData then reads. The record is kept for the
    ''' hit tests even after colouring.
    ''' </summary>
    Public Sub MakeBlue(ByVal strSearchText As String, ByVal sPropData As AddProp, ByVal sDeviate As Integer)
        Dim lData As LocationData = New LocationData(sPropData, sDeviate)
        PoData(lData, strSearchText)
        SetData(lData)
        arrLocationData.Add(lData)
    End Sub '    MakeBlue


    Private Sub PoData(ByVal lData As LocationData, ByVal strSearchText As String)
        lData.WordLength = strSearchText.Length
        ' IndexOf finds only the first occurrence. Example: with Text "Owner: Bob" and search
        ' "Bob", WordLength is 3, startIndex 7 and endIndex 10. When the text is absent,
        ' startIndex is -1 and the Select in SetData throws ArgumentOutOfRangeException.
        lData.startIndex = Me.Text.IndexOf(strSearchText)
        lData.endIndex = lData.startIndex + lData.WordLength
    End Sub '    PoData

    Private Sub SetData(ByVal lData As LocationData)
        ' Selecting the span makes SelectionColor apply to it alone. Selecting (0, 0) afterwards
        ' drops the selection and puts the caret at the start.
        Me.[Select](lData.startIndex, lData.WordLength)
        Me.SelectionColor = Color.Blue
        Me.[Select](0, 0)
    End Sub '    SetData


    ''' <summary>
    ''' myRichTextBoxKeyDown
    ''' </summary>
    Private Sub FKey(ByVal sEnd As Object, ByVal eve As KeyEventArgs) Handles Me.KeyDown
        Try

            If Form Is Nothing Then
                Return
            End If
            ' myForm was filled by the Form check just above, so the field can be used directly.
            myForm.CurSet(True)
            SearchOnEnter(eve)

        Catch eX As Exception
            Dim EXCon As New ErrControl(eX)
            EXCon.FormErCon()

        Finally
            ' Without a window, or when the window could not be read, there is no cursor to reset.
            If myForm IsNot Nothing Then myForm.CurSet(False)
        End Try

    End Sub '    myRichTextBoxKeyDown

    Private Sub SearchOnEnter(ByVal eve As KeyEventArgs)
        ' Only the Enter key on an AD search form starts the search.
        If Not myForm.FormType.IsSearchAd Then
            Return
        End If
        If eve.KeyCode <> Keys.Enter Then
            Return
        End If
        Form.FormAdSearch.DoSearchAd()
    End Sub ' SearchOnEnter

    ''' <summary>
    ''' myRichTextBoxClick
    ''' </summary>
    Private Sub FClick(ByVal sEnd As Object, ByVal eve As MouseEventArgs) Handles Me.MouseClick
        If Form Is Nothing Then
            Return
        End If
        FCHelp()
        ExSearchC(sEnd, eve)
    End Sub '    myRichTextBoxClick

    ''' <summary>
    ''' ChangeCursorHelp
    ''' </summary>
    Private Sub FCHelp()
        If Not Form.FormType.IsHelp Then
            Return
        End If
        ' The mouse-move handler sets the hand cursor only over a recorded phrase, so the link
        ' opens only when the pointer is on one.
        If Me.Cursor <> Cursors.Hand Then
            Return
        End If
        ChangeUriString()
        System.Diagnostics.Process.Start(Node.URL)
    End Sub '    ChangeCursorHelp

    ''' <summary>
    ''' ChangeUriString
    ''' </summary>
    Private Sub ChangeUriString()
        If Not HelpOptions.LocalHelp Then
            Return
        End If
        ' Lowercases with the current culture, then removes HttpPrefix. The result is stored on the
        ' node, so later clicks reuse it.
        Node.URL = Node.URL.ToLower(CultureInfo.CurrentCulture).Replace(StringResources2.HttpPrefix, String.Empty)
    End Sub '    ChangeUriString

    ''' <summary>
    ''' myRichTextBoxSearchCriteriaClick
    ''' </summary>
    Private Sub ExSearchC(ByVal sEnd As Object, ByVal eve As MouseEventArgs)
        If Not Form.FormType.IsExchange Then
            Return
        End If
        If Me.Cursor <> Cursors.Hand Then
            Return
        End If
        ' Maps the click point to the nearest character. The click's Y is then compared with that
        ' character's top Y for the vertical part of the hit test.
        Dim indx As Integer = CType(sEnd, myRichTextBox).GetCharIndexFromPosition(eve.Location)
        SetSelectedLocationData(indx, eve.Location.Y, CType(sEnd, myRichTextBox).GetPositionFromCharIndex(indx).Y)
        ' SelectedLocationData is updated before the new FormSecond is created with the current
        ' form and built.
        Dim newForm As FormSecond = New FormSecond(Form)
        newForm.BuildForm(PrimaryStrings.Text223)

    End Sub '    myRichTextBoxSearchCriteriaClick

    ''' <summary>
    ''' SetSelectedLocationData
    ''' </summary>
    ''' <param name="sIndex">sIndex</param>
    ''' <param name="sLocY">sLocY</param>
    ''' <param name="sPosY">sPosY</param>
    Private Sub SetSelectedLocationData(ByVal sIndex As Integer, ByVal sLocY As Integer, ByVal sPosY As Integer)
        ' Takes the first matching record in the order they were added, so of two overlapping
        ' phrases the earlier one wins.
        For Each Iti As LocationData In Me.arrLocationData
            If IsInsideWord(Iti, sIndex, sLocY, sPosY) Then
                Me.SelectedLocationData = Iti
                Return
            End If
        Next
    End Sub '    SetSelectedLocationData

    ''' <summary>
    ''' myRichTextBoxMouseMove
    ''' </summary>
    Private Sub FMouse(ByVal sEnd As Object, ByVal eve As MouseEventArgs) Handles Me.MouseMove
        If Form Is Nothing Then
            Return
        End If
        If ReturnHelp() Then
            Return
        End If
        ' Resetting to the default cursor first means moving off a phrase clears the hand.
        Me.Cursor = Cursors.Default
        ' This is an exact type check, so a class derived from myRichTextBox raising the event
        ' also stops here.
        If sEnd.GetType IsNot GetType(myRichTextBox) Then
            Return
        End If
        Dim indx As Integer = CType(sEnd, myRichTextBox).GetCharIndexFromPosition(eve.Location)
        If Not IsInsideAnyWord(indx, eve.Location.Y, CType(sEnd, myRichTextBox).GetPositionFromCharIndex(indx).Y) Then
            Return
        End If
        Me.Cursor = Cursors.Hand
    End Sub '    myRichTextBoxMouseMove

    ''' <summary>
    ''' IsInsideAnyWord
    ''' </summary>
    Private Function IsInsideAnyWord(ByVal sIndex As Integer, ByVal sLocY As Integer, ByVal sPosY As Integer) As Boolean
        For Each Item As LocationData In Me.arrLocationData
            If IsInsideWord(Item, sIndex, sLocY, sPosY) Then
                Return True
            End If
        Next
        Return False
    End Function '    IsInsideAnyWord

    ''' <summary>
    ''' IsInsideWord
    ''' </summary>
    Private Function IsInsideWord(ByVal sItem As LocationData, ByVal sIndex As Integer, ByVal sLocY As Integer, ByVal sPosY As Integer) As Boolean
        ' The start index is inclusive and the other bounds are exclusive. Example: with start 10, end 15, Deviate 8 and line top 40,
        ' indices 10 to 14 and Y 33 to 47 count as inside.
        If sIndex >= sItem.startIndex AndAlso sIndex < sItem.endIndex AndAlso sLocY < sPosY + sItem.Deviate AndAlso sLocY > sPosY - sItem.Deviate Then
            Return True
        End If
        Return False
    End Function '    IsInsideWord

    ''' <summary>
    ''' Assigning Nothing here looks the window up again with FindForm instead of leaving the cache
    ''' empty.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If myForm Is Nothing Then
                myForm = CType(Me.FindForm, FormSecond)
            End If
            Return myForm
        End Get
        Set(ByVal value As FormSecond)
            If value Is Nothing Then
                value = CType(Me.FindForm, FormSecond)
            End If
            myForm = value
        End Set
    End Property

    ''' <summary>
    ''' ReturnHelp
    ''' </summary>
    Private Function ReturnHelp() As Boolean
        ' True tells FMouse to stop. Return Nothing in a Boolean function yields False, so help
        ' and Exchange forms go on to the cursor logic.
        If Form.FormType.IsHelp OrElse Form.FormType.IsExchange Then
            Return Nothing
        End If
        Return True
    End Function '    ReturnHelp

End Class
End Namespace '    myRichTextBox
