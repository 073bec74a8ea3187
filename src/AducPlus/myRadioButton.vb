' Extends the radio button so one click handler serves many kinds of dialog. On a click it finds
' the owning FormSecond and runs a fixed chain of checks on Form.FormType. Each check whose type
' flag matches either turns controls on that form on or off, or hands the button to the matching
' sub-form object. Inside the Exchange checks, the action is chosen by comparing the button's Name
' with LabelStrings entries, so a button has an effect there only if its Name equals one of those
' texts. The Form property keeps the owner window in myForm after the first lookup.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols

Imports System.Management
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic


Imports System.Security

Imports Microsoft.Win32
Imports System.Net.Mail
Imports Localization

Namespace AducPlus
''' <summary>
''' myRadioButton
''' </summary>
Public Class myRadioButton
    Inherits RadioButton
    Public Builder As BuildControl
    ''' <summary>
    ''' Builder and ControlBuilder are set to the same BuildControl instance in the constructor, so
    ''' either name reaches one object.
    ''' </summary>
    Public ControlBuilder As BuildControl
    Public ObjCategory As String
    ''' <summary>
    ''' Cache for the Form property. It stays Nothing until Form is read or set.
    ''' </summary>
    Private myForm As FormSecond

    ''' <summary>
    ''' myRadioButton
    ''' </summary>
    Public Sub New()
        ' The BuildControl is created with this button as its argument before any styling is
        ' applied.
        Builder = New BuildControl(Me)
        ControlBuilder = Builder
        Me.AutoSize = True
        Me.UseVisualStyleBackColor = True
        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    End Sub '    New

    ''' <summary>
    ''' Finds the owner with FindForm on the first read and keeps it. While the button has no form
    ''' the result is Nothing, and CType throws InvalidCastException if the owning form is not a
    ''' FormSecond. Setting Nothing clears the cache, so the next read searches again.
    ''' </summary>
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
    ''' myRadioButtonClick
    ''' </summary>
    Private Sub RadioButtonClick(ByVal sEnd As Object, ByVal eVe As EventArgs) Handles Me.Click
        ' Without a parent FormSecond the routines below have nothing to act on, so the click is
        ' ignored.
        If Form Is Nothing Then
            Return
        End If
        ' Each routine checks its own FormType flag and returns at once when it does not apply.
        ' Order therefore matters only when a form carries several of these flags.
        FRdp()
        FRdpProperties()
        FExchange()
        FFilterObsolete()
    End Sub '    myRadioButtonClick

    Private Sub FRdp()
        If Not Form.FormType.IsRemoteControl Then
            Return
        End If
        Form.FormRemoteDesktopStart.DoRadioButtons(Me)
    End Sub

    Private Sub FRdpProperties()
        If Not Form.FormType.IsRDPprops Then
            Return
        End If
        Form.FormRemoteDesktopProps.RadioReact(Me)
    End Sub

    Private Sub FExchange()
        If Not Form.FormType.IsExchange Then
            Return
        End If
        ' Each of the first three routines handles one Exchange subtype. FExOther repeats those
        ' subtype checks and acts only when none of them is set.
        FExRestrictions()
        FExOpt()
        FExLdapFilter()
        FExOther()
    End Sub

    Private Sub FExRestrictions()
        If Not Form.FormType.TypeIsExchangeAndDeliveryRestrictions Then
            Return
        End If
        ' Names come in pairs: the first of a pair disables a control and the second enables it.
        ' For example, LabelText004 turns myTextbox1 off and LabelText005 turns it back on.
        If Me.Name = LabelStrings.LabelText004 Then
            Form.myTextbox1.Enabled = False
        ElseIf Me.Name = LabelStrings.LabelText005 Then
            Form.myTextbox1.Enabled = True
        ElseIf Me.Name = LabelStrings.LabelText006 Then
            Form.myTextbox2.Enabled = False
        ElseIf Me.Name = LabelStrings.LabelText007 Then
            Form.myTextbox2.Enabled = True
        ElseIf Me.Name = LabelStrings.LabelText008 Then
            ' LabelText008 locks the list and its two buttons and greys its items. LabelText009
            ' and LabelText010 both unlock them and whiten the items.
            Form.myListView1.Enabled = False
            ' myForm is already filled here because the Form getter ran first.
            Helpers.GridHelpers.grayItems(myForm.myListView1)
            Form.myButton3.Enabled = False
            Form.myButton4.Enabled = False
        ElseIf Me.Name = LabelStrings.LabelText009 Then
            Form.myListView1.Enabled = True
            Helpers.GridHelpers.whiteItems(myForm.myListView1)
            Form.myButton3.Enabled = True
            Form.myButton4.Enabled = True
        ElseIf Me.Name = LabelStrings.LabelText010 Then
            Form.myListView1.Enabled = True
            Helpers.GridHelpers.whiteItems(myForm.myListView1)
            Form.myButton3.Enabled = True
            Form.myButton4.Enabled = True
        End If
    End Sub

    Private Sub FExOpt()
        If Not Form.FormType.TypeIsExchangeAndDeliveryOptions Then
            Return
        End If
        ' Uses the same pairing as the restrictions handler. Here LabelText004 and LabelText005
        ' also switch myCheckBox1 and myButton5 together with myTextbox1.
        If Me.Name = LabelStrings.LabelText004 Then
            Form.myTextbox1.Enabled = False
            Form.myCheckBox1.Enabled = False
            Form.myButton5.Enabled = False
        ElseIf Me.Name = LabelStrings.LabelText005 Then
            Form.myTextbox1.Enabled = True
            Form.myCheckBox1.Enabled = True
            Form.myButton5.Enabled = True
        ElseIf Me.Name = LabelStrings.LabelText006 Then
            Form.myTextbox2.Enabled = False
        ElseIf Me.Name = LabelStrings.LabelText007 Then
            Form.myTextbox2.Enabled = True
        End If
    End Sub '    FExOpt

    Private Sub FExLdapFilter()
        If Not Form.FormType.TypeIsExchangeAndLdapAndExchangeFilter Then
            Return
        End If
        ' On the LDAP filter subtype the button itself is passed to the dynamic distribution list
        ' object.
        Form.FormExchange.ADDynamicDisList.RadioButtonReact(Me)
    End Sub '    FExLdapFilter

    Private Sub FExOther()
        If Not Form.FormType.IsExchange Then
            Return
        End If
        If Form.FormType.TypeIsExchangeAndDeliveryRestrictions Then
            Return
        End If
        If Form.FormType.TypeIsExchangeAndDeliveryOptions Then
            Return
        End If
        If Form.FormType.TypeIsExchangeAndLdapAndExchangeFilter Then
            Return
        End If
        ' On the remaining Exchange forms the call is skipped when the dynamic list object is
        ' Nothing.
        If Form.FormExchange.ADDynamicDisList Is Nothing Then
            Return
        End If

        Form.FormExchange.ADDynamicDisList.RadioButtonReact(Me)
    End Sub '    FExOther

    Private Sub FFilterObsolete()
        If Not Form.FormType.IsFilterOnObsolete Then
            Return
        End If
        ' On obsolete-object filter forms the button is passed to that form's helper.
        Form.FormFilterOnObsolete.DoRadioButtons(Me)
    End Sub '    FFilterObsolete


End Class
End Namespace '    myRadioButton
