' Makes sure a service on the machine in RemoteMachine is running before other work, and can stop
' it again later if it was started here. ExitOnStartService stores the display name and runs a
' chain of checks; True tells the caller to give up, and False means the work can go ahead. The
' chain stores the WMI service item in myInfo and sets IsStopService only when it started the
' service itself. StopService must therefore be called on the same instance after
' ExitOnStartService, and it acts only in that case.
Imports Localization

Namespace AducPlus
Public Class TempService
#Region " Structures "
    Private Structure Info
        Public Form As FormSecond
        Public RemoteMachine As myListViewItem
        Public Wmi As WMIfolder
        Public ServiceItem As myListViewItem
        ''' <summary>
        ''' Set only after this instance started the service, so StopService leaves a service that
        ''' was already running alone.
        ''' </summary>
        Public IsStopService As Boolean
        Public ServiceDisPlayName As String
        Public IsMessage As Boolean
        Public Sub New(ByVal sForm As FormSecond, _
                       ByVal sRemoteMachine As myListViewItem)
            With Me
                .Form = sForm
                .RemoteMachine = sRemoteMachine
            End With
        End Sub
    End Structure
#End Region
#Region " Fields "

    Private myInfo As Info
    Public Sub New(ByVal sForm As FormSecond, ByVal sRemoteMachine As myListViewItem)
        myInfo = New Info(sForm, sRemoteMachine)
    End Sub

#End Region

#Region " Functions "


#End Region

#Region " Subs "

#Region "Public Subs"

    Public Function ExitOnStartService(ByVal strServiceDisPlayName As String) As Boolean
        '================================================================
        myInfo.ServiceDisPlayName = strServiceDisPlayName
        Return Exit_OnStartService()
        '================================================================
    End Function


    Public Function ExitOnStartService(ByVal strServiceDisPlayName As String, _
                                       ByVal sIsMessage As Boolean) As Boolean
        '================================================================
        myInfo.ServiceDisPlayName = strServiceDisPlayName
        myInfo.IsMessage = sIsMessage
        Return Exit_OnStartService()
        '================================================================
    End Function
    '===============================================================================
    Public Sub StopService()
        If myInfo.IsStopService Then
            Dim WmiHandler As New WMIservice(myInfo.ServiceItem)
            WmiHandler.WmiHandleService(MenuStrings.strFrMenuServiceStateStop)
        End If
    End Sub
#End Region

#Region "Private Subs"

    '===============================================================================
    Private Function Exit_OnStartService() As Boolean
        '================================================================
        If Exit_CheckService() Then
        Else
            If Exit_CheckMachine() Then
                Return True
            Else
                If Exit_CheckWMIService() Then
                Else
                    If Exit_CheckValue() Then
                        Return True
                    Else
                        If Exit_CheckReg() Then
                            Return True
                        End If
                    End If
                End If
            End If
        End If
        '================================================================
    End Function

#Region "Helper Functions , Subroutines"


    Private Function Exit_CheckService() As Boolean
        ' True only when the name equals StringTableThree.TextE and the remote machine is the
        ' local computer, with both compared in lower case under the current culture.
        If myInfo.ServiceDisPlayName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = _
            StringTableThree.TextE.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            If myInfo.RemoteMachine.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> _
                Helpers.AppHelper.AppComputer.Computer.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Else
                Return True
            End If
        End If
    End Function


    Private Function Exit_CheckMachine() As Boolean
        ' True_False is read as a pass test; when it returns False, the chain ends with True.
        If myInfo.RemoteMachine.Checker.True_False(RType.True_False.SRVTrue, _
                                                         RType.True_False.SRVFalse) Then
            '------------------------------------------------------------------
        Else
            Return True
            '------------------------------------------------------------------
        End If
    End Function

    Private Function Exit_CheckWMIService() As Boolean
        '------------------------------------------------------------------
        myInfo.ServiceItem = New WMIget(myInfo.RemoteMachine.Checker).GetServiceAsLitem(StringTableThree.TextE)
        If myInfo.ServiceItem.Data.IsStarted Then
            Return True
        End If
    End Function

    Private Function Exit_CheckValue() As Boolean
        ' The user is asked only when the rollback flag is not set, and a refusal ends the chain
        ' with True.
        If RollbackFlags.gblBoolRegisterValue Then
        Else
            Dim A As New MessageAsker(myInfo.Form)
            If A.AskReg() Then
            Else
                Return True
            End If
        End If
    End Function

    Private Function Exit_CheckReg() As Boolean
        Dim WmiHandler As New WMIservice(myInfo.ServiceItem)
        WmiHandler.WmiHandleService(MenuStrings.strFrMenuServiceStateStart)
        ' If the service reports started after the request, it is marked to be stopped later; if
        ' not, True tells the caller to exit.
        If myInfo.ServiceItem.Data.IsStarted Then
            myInfo.IsStopService = True
        Else
            Return True
        End If
    End Function

#End Region

#End Region

#End Region

End Class
End Namespace
