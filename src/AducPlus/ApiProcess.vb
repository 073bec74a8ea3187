' Starts a program under the token of the user signed in to the active console session. If the
' token query fails, the call returns without starting anything. Exceptions go to ErrControl, and
' the Finally block releases the token whether or not the process started.
Imports System.Runtime.InteropServices

Namespace AducPlus
Public Class ApiProcess

    Private sVAppName As String

    Public Sub New(ByVal strAppName As String)
        Me.sVAppName = strAppName
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Start the process as the user that is logged on to the active console session
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Public Sub CreateProcessAsUser(ByVal strCommandLine As String)
        Dim usrToken As IntPtr = IntPtr.Zero

        Try
            Dim retval As Boolean = WindowsApi.WTSQueryUserToken(WindowsApi.WTSGetActiveConsoleSessionId(), usrToken)

            If Not retval Then Exit Sub

            Dim pi As New WindowsApi.PROCESS_INFORMATION
            Dim si As New WindowsApi.STARTUPINFOW
            ' cb must hold the structure's marshalled size before CreateProcessAsUser reads the
            ' structure.
            si.cb = Marshal.SizeOf(si)

            ' sVAppName names the executable and strCommandLine is passed as its command line;
            ' zero flags and Nothing for environment and directory leave those to defaults.
            retval = WindowsApi.CreateProcessAsUser(usrToken, sVAppName, strCommandLine, IntPtr.Zero, IntPtr.Zero, False, 0, IntPtr.Zero, _
                                                    Nothing, si, pi)

            ' Both handles are closed at once because the child is neither waited on nor tracked
            ' here.
            If retval Then
                WindowsApi.CloseHandle(pi.hThread)
                WindowsApi.CloseHandle(pi.hProcess)
            End If

        Catch eEx As Exception
            Dim OErr As New ErrControl(eEx)
            OErr.FormErCon()
        Finally
            ' Checking for IntPtr.Zero avoids closing a handle that was never returned.
            If Not usrToken = IntPtr.Zero Then
                WindowsApi.CloseHandle(usrToken)
            End If
        End Try
    End Sub

End Class
End Namespace
