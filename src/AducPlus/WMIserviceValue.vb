' Turns one WMI property value into display text, chosen by the property's identifier or type.
' DoGetValueToString tries the converters in a fixed order (service state, start mode, file-time
' date, boolean), and the first that reports True supplies the text; otherwise the value is cast
' to String. Any exception is swallowed, and whatever text was set so far, possibly Nothing, is
' returned.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class WMIserviceValue
    ''' <summary>
    ''' The property's Identifier selects the state and start-mode mappings; its Type selects the
    ''' date and boolean formatting.
    ''' </summary>
    Private PropData As AddProp
    Private objValue As Object
    Private StrReturnValue As String

    ''' <summary>
    ''' Diese Klasse sorgt dafür, dass die Werte in ein menschenlesbaren Ausdruck umgewandelt werden
    ''' </summary>
    ''' <param name="sPropData"></param>
    ''' <param name="sObjValue"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sPropData As AddProp, ByVal sObjValue As Object)
        Me.PropData = sPropData
        Me.objValue = sObjValue
    End Sub

    Public Function DoGetValueToString() As String
        Try
            ' Identifier checks come before type checks, so a state or start-mode property never
            ' reaches the date or boolean formatting.
            If GetStateReadable() = True Then Exit Try
            If GetStartmodeReadable() = True Then Exit Try
            If GetDateTimeReadable() = True Then Exit Try
            If GetBooleanReadable() = True Then Exit Try
            GetOnlyString()
        Catch ex As Exception

        End Try

        ' Nothing when a converter threw before setting any text, for example for a state value of
        ' Nothing.
        Return Me.StrReturnValue
    End Function

    ''' <summary>
    ''' Hier wird der Servicestatus ausgelesen. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetStateReadable() As Boolean
        ' Returning Nothing from a Boolean function yields False, which lets DoGetValueToString
        ' move on to the next converter.
        If Me.PropData.Identifier <> WmiLabels.strFrServiceState Then Return Nothing
        ' The value is lowercased with the current culture before each comparison. A state that
        ' matches no key is shown as its raw text.
        Dim Variable As String = CType(Me.objValue, String).ToLower(CultureInfo.CurrentCulture)
        If Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternarySlot06 Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStateStarted
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternarySlot07 Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStateStopped
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternarySlot08 Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStatePaused
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternarySlot09 Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStateStopPending
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternarySlot10 Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStateStartPending
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerA Then
            Me.StrReturnValue = WmiMessages.strFrWmiServiceStatePending
        Else
            Me.StrReturnValue = CType(Me.objValue, String)
        End If
        Return True
    End Function

    Private Function GetStartmodeReadable() As Boolean
        Dim Variable As String
        If Me.PropData.Identifier <> WmiLabels.strFrStartMode Then Return Nothing

        Variable = CType(Me.objValue, String).ToLower(CultureInfo.CurrentCulture)
        If Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerB Then
            Me.StrReturnValue = MenuStrings.strFrMenuServiceStartModeAutomatic
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryUpperB Then
            Me.StrReturnValue = MenuStrings.strFrMenuServiceStartModeDisabled
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerC Then
            Me.StrReturnValue = MenuStrings.strFrMenuServiceStartModeManual
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryUpperC Then
            Me.StrReturnValue = MenuStrings.strFrMenuServiceStartModeSystem
        ElseIf Variable.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerD Then
            Me.StrReturnValue = MenuStrings.strFrMenuServiceStartModeBoot
        End If
        ' True is returned even when no key matched, so DoGetValueToString stops here and returns
        ' the text as it stood.
        Return True
    End Function

    Private Function GetDateTimeReadable() As Boolean
        If Me.PropData.Type = TypeCode.DateTime Then
            Dim DModificationDate As DateTime
            ' The Int64 is read as a Windows file time and converted to local time.
            DModificationDate = DateTime.FromFileTime(CType(Me.objValue, Int64))
            ' Formatted with the current culture's default date and time pattern.
            Me.StrReturnValue = DModificationDate.ToString
            Return True
        End If
    End Function

    Private Function GetBooleanReadable() As Boolean
        If Me.PropData.Type = TypeCode.Boolean Then
            ' Gives the text Boolean.ToString produces, True or False, without localization.
            Me.StrReturnValue = CType(Me.objValue, Boolean).ToString
            Return True
        End If
    End Function

    Private Sub GetOnlyString()
        ' Fallback for all other properties. CType converts numbers to text; a value it cannot
        ' convert throws and leaves the text unset.
        Me.StrReturnValue = CType(Me.objValue, String)
    End Sub

End Class
End Namespace
