' Extends the text box with two dispatch chains driven by the owning FormSecond's type flags. On
' the Enter key it runs a series of routines, each acting only for its own form type, mostly by
' calling DoEnter, Buttons or a similar member on the form's helper object. On each text change it
' runs a second series that enables, disables or fills controls on the same form. The key chain is
' skipped entirely on find-and-replace forms and sets the busy cursor through CurSet around its
' work. Port and UserItem turn the text into an AddPort and a list item built on demand.
Option Strict On
Option Explicit On 
Option Infer On

Imports System.DirectoryServices
Imports System.ComponentModel
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Globalization
Imports System.Management
Imports System.Net.Mail

Imports Microsoft.Win32.Registry
Imports System.Drawing
Imports System.Security
Imports Localization

Namespace AducPlus
''' <summary>
''' myTextbox
''' </summary>
Public Class myTextbox
    Inherits TextBox
    Public Builder As BuildControl
    Public FScs As BuildControl
    Private myForm As FormSecond

    Private myListViewItem1 As myListViewItem

    ''' <summary>
    ''' myTextbox
    ''' </summary>
    Public Sub New()
        Builder = New BuildControl(Me)
        ' FScs and Builder refer to the same BuildControl.
        FScs = Builder
        ' Uses an 8.25-point regular font from FontNames.ListFont, measured in points; the last
        ' argument is the GDI character set.
        Me.Font = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Regular,
                    System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub '    New


    ''' <summary>
    ''' FormTextbox_EnterDynamic
    ''' </summary>
    Private Sub Enter(ByVal sEnd As Object, ByVal eve As KeyEventArgs) Handles Me.KeyDown
        If Form Is Nothing Then
            Return
        End If
        If Form.FormType.IsFindAndReplace Then
            Return
        End If
        If eve.KeyCode <> Keys.Enter Then
            Return
        End If
        ' Each routine checks its own flag, so several may run for one key press when a form
        ' carries more than one flag.
        Form.CurSet(True)
        FEnter()
        FMembershipCopy()
        FEventEnter()
        FConnect(sEnd)
        FCreds()
        FHelp()
        FThreaded(eve)
        FThreadeCurrentUser(eve)
        FThreadeCurUsers(eve)
        FEnterAndDraw1()
        Form.CurSet(False)
    End Sub '    FormTextbox_EnterDynamic


    ''' <summary>
    ''' FormTextbox_TextChangedDynamic
    ''' </summary>
    Private Sub Change(ByVal sEnd As Object, ByVal eve As EventArgs) Handles Me.TextChanged
        If Form Is Nothing Then
            Return
        End If
        ' All of these routines run on every text change, including changes made in code, and each
        ' returns at once unless its form flag is set.
        FCrissCross()
        RepCommen(sEnd)
        FEmpty()
        FHome()
        FTokenR()
        FThreadedDeskmes()
        FEmail()
    End Sub '    FormTextbox_TextChangedDynamic

    Private Sub FEnter()
        If Not Form.FormType.IsMembershipCopy Then
            Return
        End If
        If Form.myTextbox1.Text Is String.Empty Then
            Return
        End If
        Form.FormMembershipCopy.DoEnter()
    End Sub '    FEnter

    Private Sub FMembershipCopy()
        If Not Form.FormType.IsEventEnter Then
            Return
        End If
        If Form.myTextbox1.Text Is String.Empty Then
            Return
        End If
        Form.FormEventEnter.DoEnter()
    End Sub '    FMembershipCopy

    Private Sub FEventEnter()
        If Not Form.FormType.IsEnter Then
            Return
        End If
        If Form.myTextbox1.Text Is String.Empty Then
            Return
        End If
        Form.FormEnter.DoEnter()
    End Sub '    FEventEnter

    Private Sub FEnterAndDraw1()
        If Not Form.FormType.IsEnterAndDraw Then
            Return
        End If
        Form.FormEnterDraw.ButtonOK()
    End Sub '    FEnterAndDraw1

    Private Sub FConnect(ByVal sEnd As Object)
        If Not Form.FormType.IsConnect Then
            Return
        End If
        ' On password-entry connect forms, Enter in the first box moves focus to the second box
        ' instead of connecting.
        If sEnd Is Form.myTextbox1 AndAlso Form.FormType.TypeIsEnterAndPassword Then
            Form.myTextbox2.Select()
        ElseIf Form.myTextbox1.Text Is String.Empty Then
            Return
        Else
            Form.FormConnect.DoEnter()
        End If
    End Sub '    FConnect

    Private Sub FCreds()
        If Not Form.FormType.IsRemoteControl Then 
            Return
        End If
        ' Remote-control forms confirm on Enter without looking at the text.
        Form.FormRemoteDesktopStart.Ok()
    End Sub '    FCreds

    Private Sub FHelp()
        If Not Form.FormType.IsHelp Then
            Return
        End If
        If Form.myTextbox1.Text Is String.Empty Then
            Return
        End If
        Form.FormHelp.ListSearchTopics()
    End Sub '    FHelp

    Private Sub FThreaded(ByVal eve As KeyEventArgs)
        If Not Form.FormType.IsThreaded Then
            Return
        End If
        ' The current-user and current-users subtypes are left to their own routines later in the
        ' chain.
        If Form.FormType.TypeIsThreadedAndCurrentUser Then
            Return
        End If
        If Form.FormType.TypeIsThreadedAndCurUsers Then
            Return
        End If
        ' Forms with their own helper object receive the key press as a press of myButton1. Any
        ' other threaded form starts a ThreadRun directly.
        If Form.FormType.IsLocalMultiple Then
            Form.FormLocalMultiple.Buttons(Form.myButton1)
        ElseIf Form.FormType.IsScan Then
            Form.FormScanRemote.Buttons(Form.myButton1)
        ElseIf Form.FormType.IsComputerInfo Then
            Form.FormComputerInfo.Buttons(Form.myButton1)
        ElseIf Form.FormType.IsRemoteCreds Then
            Form.FormRemoteCreds.Buttons(Form.myButton1)
        Else
            Dim ThrRun As New ThreadRun (Form)
            ThrRun.DoThreads()
        End If
    End Sub '    FThreaded

    Private Sub FThreadeCurrentUser(ByVal eve As KeyEventArgs)
        If Not Form.FormType.TypeIsThreadedAndCurrentUser Then
            Return
        End If
        If eve.KeyCode <> Keys.Enter Then
            Return
        End If
        Form.FormFindCurrentUser.Buttons(Form.myButton1)
    End Sub '    FThreadeCurrentUser

    Private Sub FThreadeCurUsers(ByVal eve As KeyEventArgs)
        If Not Form.FormType.TypeIsThreadedAndCurUsers Then
            Return
        End If
        If eve.KeyCode <> Keys.Enter Then
            Return
        End If
        Form.FormCurrentUsers.Buttons(Form.myButton1)
    End Sub '    FThreadeCurUsers

    Private Sub FEmail()
        If Not Form.FormType.TypeIsNoShowAndTerms Then
            Return
        End If
        If Form.myCheckBox1.Checked = False Then
            Return
        End If
        ' Runs only while myCheckBox1 is ticked. A valid address enables myButton1 and disables
        ' myButton2; an invalid one does the reverse.
        Dim CheMailAdd As CheckMailAddress = New CheckMailAddress(Me.Text)
        If CheMailAdd.IsOk = True Then
            Form.myButton1.Enabled = True
            Form.myButton2.Enabled = False
        Else
            Form.myButton1.Enabled = False
            Form.myButton2.Enabled = True
        End If
    End Sub '    FEmail

    Private Sub FCrissCross()
        If Not Form.FormType.IsCrissCross Then
            Return
        End If
        Form.FormFilterAdCrissCross.DoTextboxes()
    End Sub '    FCrissCross

    Private Sub RepCommen(ByVal sEnd As Object)
        If Not Form.FormType.TypeIsGroupConvertAndConvert Then
            Return
        End If
        ' Only edits to the first box are copied, so the copy into the second box does not trigger
        ' another copy.
        If sEnd IsNot Form.myTextbox1 Then
            Return
        End If
        ' The second box first receives the text unchanged. If the lowercased text contains
        ' Value061, it is replaced by the lowercased text with Value061 changed to Value062, so
        ' only then does the copy become lowercase.
        Form.myTextbox2.Text = Form.myTextbox1.Text 
        If Form.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture).Contains(StringResources2.Value061) Then
            Form.myTextbox2.Text = Form.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture).Replace(StringResources2.Value061, StringResources2.Value062)
        End If
    End Sub '    RepCommen

    Private Sub FEmpty()
        If Not Form.FormType.IsAcls Then
            Return
        End If
        ' Empty text unlocks the combo box and clears and locks both check boxes. Any text forces
        ' the combo to its first item and locks it. Items(0) throws ArgumentOutOfRangeException
        ' when the combo is empty.
        If Me.Text = String.Empty Then
            Form.myComboBox1.Enabled = True
            Form.myCheckBox1.Checked = False
            Form.myCheckBox2.Checked = False
            Form.myCheckBox1.Enabled = False
            Form.myCheckBox2.Enabled = False
        Else
            Form.myComboBox1.SelectedItem = Form.myComboBox1.Items(0)
            Form.myComboBox1.Enabled = False
        End If
    End Sub '    FEmpty

    Private Sub FHome()
        If Not Form.FormType.IsHome Then
            Return
        End If
        Form.FormHomeDirectory.Textbox1(Me)
    End Sub '    FHome

    Private Sub FTokenR()
        If Not Form.FormType.TypeIsAccessTokenAndAccessTokenRoot Then
            Return
        End If
        ' The two group boxes are switched opposite to each other: empty text enables only
        ' myGroupBox5, any text enables only myGroupBox2.
        If Me.Text = String.Empty Then
            Form.myGroupBox2.Enabled = False
            Form.myGroupBox5.Enabled = True
        Else
            Form.myGroupBox2.Enabled = True
            Form.myGroupBox5.Enabled = False
        End If
    End Sub '    FTokenR

    Private Sub FThreadedDeskmes()
        If Not Form.FormType.TypeIsThreadedAndSendDesktopMessage Then
            Return
        End If
        ' A length of 1 uses the singular label text; every other length, including 0, uses the
        ' plural. Above 255 characters the count turns red, and at 255 or fewer it is black.
        If CType(Me, TextBox).Text.Length = 1 Then
            Form.myLabel3.Text = InterfaceStrings2.strFrInterfaceNumberofCharacter(CType(Me, TextBox).Text.Length.ToString)
        Else
            Form.myLabel3.Text = InterfaceStrings2.strFrInterfaceNumberofCharacters(CType(Me, TextBox).Text.Length.ToString)
        End If
        If CType(Me, TextBox).Text.Length > 255 Then
            Form.myLabel3.ForeColor = Color.Red
        Else
            Form.myLabel3.ForeColor = Color.Black
        End If
    End Sub '    FThreadedDeskmes

    Public Property Form() As FormSecond
        Get
            If myForm Is Nothing Then
                myForm = CType(Me.FindForm, FormSecond)
            End If
            Return myForm
        End Get
        Set(ByVal value As FormSecond)
            myForm = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new AddPort on each read. CInt rounds numeric text and throws InvalidCastException
    ''' for text that is not numeric.
    ''' </summary>
    Public ReadOnly Property Port() As AddPort
        Get 
            Return New AddPort (CInt(Me.Text))
        End Get
    End Property

    ''' <summary>
    ''' Built from the text through Naming on the first read and then cached. Later edits to the
    ''' text do not change it; setting Nothing makes the next read rebuild it from the current text.
    ''' </summary>
    Public Property UserItem() As myListViewItem
        Get
            If Me.myListViewItem1 Is Nothing Then
                myListViewItem1 = New Naming(Me.Text).ReturnItem()
            End If
            Return myListViewItem1
        End Get
        Set(ByVal value As myListViewItem)
            Me.myListViewItem1 = value
        End Set
    End Property
End Class
End Namespace '    myTextbox
