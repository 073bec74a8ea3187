' Turns one property of a WMI process object into display text. DoGetValueToString tries handlers
' in a fixed order; each checks the property identifier or type and returns True once it has set
' sValue. The first match wins, and DoDef reads the raw value when no handler matches. Any
' exception is swallowed, so the result is whatever sValue held, Nothing if no handler got to set
' it.
Imports System.Management
Imports Localization

Namespace AducPlus
Public Class WMIprocessValue
    Private sPropData As AddProp
    Private sManObj As ManagementObject
    Private sValue As String

    Public Sub New(ByVal sPropData As AddProp, ByVal sManObj As ManagementObject)
        Me.sPropData = sPropData
        Me.sManObj = sManObj
    End Sub

    Public Function DoGetValueToString() As String
        Try
            ' Identifier checks come before the type checks, so a special-cased property is never
            ' formatted by DoDateTime or DoBool.
            If DoUserName() Then Exit Try
            If DoGetUserDomain() Then Exit Try
            If DoMemoryUsage() Then Exit Try
            If DoCpu() Then Exit Try
            If DoBasePriority() Then Exit Try
            If DoDateTime() Then Exit Try
            If DoBool() Then Exit Try
            DoDef()
        Catch ex As Exception
        End Try

        Return sValue
    End Function

    Private Function DoUserName() As Boolean
        If Not sPropData.Identifier = WmiLabels.strFrUserName Then Exit Function
        Dim UserParameters(1) As String
        ' InvokeMethod writes the out parameters back into the array. Element 0 is read and
        ' element 1 is not used.
        sManObj.InvokeMethod(WmiAdsiNames.GetOwnerMethod, CType(UserParameters, Object()))
        sValue = UserParameters(0)
        Return True
    End Function

    Private Function DoGetUserDomain() As Boolean
        If Not sPropData.Identifier = LocalizedStrings.strFrSIDUserName Then Exit Function
        Dim UserParameters(0) As String
        sManObj.InvokeMethod(WmiAdsiNames.GetOwnerSidMethod, CType(UserParameters, Object()))
        sValue = UserParameters(0)
        Return True
    End Function

    Private Function DoMemoryUsage() As Boolean
        If Not sPropData.Identifier = WmiLabels.strFrMemoryUsage Then Exit Function
        Dim intUso As Single
        ' For example, 2048 gives 2 and 1536 gives 1.5, written in the current culture's number
        ' format and followed by QuaternaryUpperG.
        intUso = CSng(sManObj.GetPropertyValue(New AddProp(WmiLabels.strFrMemoryUsage).PropName))
        sValue = (CStr((intUso / 1024)) + QuaternaryStrings.QuaternaryUpperG).ToString()
        Return True
    End Function

    Private Function DoCpu() As Boolean
        If Not sPropData.Identifier = WmiLabels.strFrCPU Then Exit Function
        ' The text is fixed, and nothing is read from the object.
        sValue = QuaternaryStrings.QuaternaryLowerG
        Return True
    End Function

    Private Function DoBasePriority() As Boolean
        If Not sPropData.Identifier = WmiLabels.strFrBasePriority Then Exit Function
        sValue = String.Empty
        Return True
    End Function

    Private Function DoDateTime() As Boolean
        If Not (sPropData.Type = TypeCode.DateTime) Then Exit Function
        ' The value is read as a DMTF date string and shown in local time. A malformed value
        ' throws and is swallowed by the caller.
        Dim dFileTime As Date = ManagementDateTimeConverter.ToDateTime(CStr(sManObj.GetPropertyValue(sPropData.PropName)))
        sValue = dFileTime.ToString()
        Return True
    End Function

    Private Function DoBool() As Boolean
        If Not sPropData.Type = TypeCode.Boolean Then Exit Function
        sValue = Conversions.ObjToBoolean(sManObj.GetPropertyValue(sPropData.PropName)).ToString()
        Return True
    End Function

    Private Sub DoDef()
        sValue = Conversions.ObjToString(sManObj.GetPropertyValue(sPropData.PropName))
    End Sub

End Class
End Namespace
