' A Panel that shows or hides its own scroll bars by calling the Win32 ShowScrollBar function on
' its window handle, plus a Form property resolved lazily through FindForm.
Imports System.Runtime.InteropServices

Namespace AducPlus

Public Class myPanel : Inherits Panel
    ''' <summary>
    ''' Win32 scroll-bar identifiers passed as ShowScrollBar's bar argument.
    ''' </summary>
    Private Const SB_HORZ As Int32 = 0
    Private Const SB_VERT As Int32 = 1

    Public FScs As New BuildControl(Me)
    Public Builder As BuildControl = FScs
    Private myForm As FormSecond

    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="ShowScrollBar", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function ShowScrollBar(ByVal hwnd As IntPtr, _
                                          ByVal bar As Int32, _
                                          ByVal show As Boolean) As Boolean
    End Function

    Public Sub ShowHorizontalScrollBar(ByVal sIsVisible As Boolean)
        ' Reading Handle creates the window if needed; the Boolean result is ignored.
        ShowScrollBar(Me.Handle, SB_HORZ, sIsVisible)
    End Sub

    Public Sub ShowVerticalScrollBar(ByVal sIsVisible As Boolean)
        ShowScrollBar(Me.Handle, SB_VERT, sIsVisible)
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
End Namespace
