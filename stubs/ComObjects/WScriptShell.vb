' Stand-in for the Windows Script Host shell object (ProgId WScript.Shell), which has no COM here:
' the members the program calls to make a shortcut. Save writes a Shell Link (.lnk) file with the
' target as its relative path, the working folder, arguments, icon, window style and hot key.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace ComObjects
<ProgId("WScript.Shell")> Public Class WScriptShell

    Public Function CreateShortcut(ByVal strPath As String) As WshShortcut
        Return New WshShortcut(strPath)
    End Function

    Public Function ExpandEnvironmentStrings(ByVal strText As String) As String
        Return Environment.ExpandEnvironmentVariables(strText)
    End Function

End Class

Public Class WshShortcut

    Public FullName As String
    Public TargetPath As String = String.Empty
    Public WindowStyle As Integer = 1
    Public Hotkey As String = String.Empty
    Public WorkingDirectory As String = String.Empty
    Public Arguments As String = String.Empty
    Public IconLocation As String = String.Empty

    Public Sub New(ByVal strPath As String)
        FullName = strPath
    End Sub

    Public Sub Save()
        Dim arrStrings As String() = {TargetPath, WorkingDirectory, Arguments, IconLocation}
        ' HasRelativePath, HasWorkingDir, HasArguments, HasIconLocation and IsUnicode.
        Dim intFlags As Integer = &H8 Or &H10 Or &H20 Or &H40 Or &H80
        Using oWriter As New BinaryWriter(File.Create(FullName))
            oWriter.Write(&H4C)
            oWriter.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
            oWriter.Write(intFlags)
            oWriter.Write(0)
            oWriter.Write(New Byte(23) {})
            oWriter.Write(0)
            oWriter.Write(0)
            oWriter.Write(WindowStyle)
            oWriter.Write(HotkeyValue())
            oWriter.Write(New Byte(9) {})
            For Each strValue As String In arrStrings
                oWriter.Write(CShort(strValue.Length))
                oWriter.Write(Encoding.Unicode.GetBytes(strValue))
            Next
            oWriter.Write(0)
        End Using
    End Sub

    ''' <summary>
    ''' A hot key such as CTRL+SHIFT+R: the key's code in the low byte, SHIFT 1, CTRL 2 and ALT 4 in
    ''' the high byte.
    ''' </summary>
    Private Function HotkeyValue() As Short
        Dim intKey As Integer = 0
        Dim intModifiers As Integer = 0
        For Each strPart As String In Hotkey.ToUpperInvariant().Split("+"c)
            Select Case strPart.Trim()
                Case "SHIFT" : intModifiers = intModifiers Or 1
                Case "CTRL" : intModifiers = intModifiers Or 2
                Case "ALT" : intModifiers = intModifiers Or 4
                Case "" : Continue For
                Case Else : intKey = AscW(strPart.Trim()(0))
            End Select
        Next
        Return CShort(intModifiers * 256 + intKey)
    End Function

End Class
End Namespace
