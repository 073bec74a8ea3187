' Timer that drives periodic refreshes for a FormSecond. Each Elapsed event runs a fixed chain of
' routines, and each routine calls TimerTick on the form's helper object only when its type flag
' is set on the form. The interval comes from the form's TimerInterval at construction, and the
' process routine replaces it with a settings value on every tick. The optional AllThreads object
' is passed only to the process refresh.
Option Strict On
Option Explicit On 

Imports System.DirectoryServices

Imports System.Management
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Threading
Imports Localization

Namespace AducPlus
''' <summary>
''' myTimer
''' </summary>
Public Class myTimer
    Inherits System.Timers.Timer
    Private myForm As FormSecond
    ''' <summary>
    ''' Set only by the two-argument constructor and stays Nothing otherwise. Only FProcess uses it.
    ''' </summary>
    Private FSallThreads As AllThreads

    ''' <summary>
    ''' myTimer
    ''' </summary>
    ''' <param name="sForm">sForm</param>
    Public Sub New(ByVal sForm As FormSecond)
        Me.myForm = sForm
        ' Interval is in milliseconds. Neither constructor enables the timer.
        Me.Interval = myForm.TimerInterval
    End Sub '    New

    ''' <summary>
    ''' myTimer
    ''' </summary>
    ''' <param name="sForm">sForm</param>
    ''' <param name="sFSallThreads">sFSallThreads</param>
    Public Sub New(ByVal sForm As FormSecond, ByVal sFSallThreads As AllThreads)
        Me.myForm = sForm
        Me.FSallThreads = sFSallThreads
        Me.Interval = myForm.TimerInterval
    End Sub '    New

    ''' <summary>
    ''' StopNow
    ''' </summary>
    Public Sub StopNow()
        ' Stops further Elapsed events; a handler that is already running is not interrupted.
        Me.Enabled = False
    End Sub '    StopNow

    ''' <summary>
    ''' myTimerTick
    ''' </summary>
    Private Sub Tick(ByVal sEnds As Object, ByVal eve As System.Timers.ElapsedEventArgs) Handles Me.Elapsed
        ' SynchronizingObject is not set here, so System.Timers.Timer raises Elapsed on a
        ' thread-pool thread and these TimerTick calls run off the UI thread. Any exception from
        ' the chain goes to ErrControl's form.
        Try
            FFindCurrentUser()
            FCurrentUsers()
            FScan()
            FMultipleRCPServices()
            FComputerInfo()
            FRemoteCreds()
            FShut()
            FSendDesktopMessage()
            FProcess()
        Catch eX As Exception
            Dim EXCon As New ErrControl(eX)
            EXCon.FormErCon()
        End Try
    End Sub '    Tick

    Private Sub FFindCurrentUser()
        If Not myForm.FormType.TypeIsThreadedAndCurrentUser Then
            Return
        End If
        myForm.FormFindCurrentUser.TimerTick()
    End Sub
    
    Private Sub FCurrentUsers()
        If Not myForm.FormType.TypeIsThreadedAndCurUsers Then
            Return
        End If
        myForm.FormCurrentUsers.TimerTick()
    End Sub

    Private Sub FScan()
        If Not myForm.FormType.IsScan Then
            Return
        End If
        myForm.FormScanRemote.TimerTick()
    End Sub

    Private Sub FMultipleRCPServices()
        If Not myForm.FormType.IsMultipleRCPServices Then
            Return
        End If
        myForm.FormRemoteDesktopDistribute.TimerTick()
    End Sub ' FMultipleRCPServices

    Private Sub FComputerInfo()
        If Not myForm.FormType.IsComputerInfo Then
            Return
        End If
        myForm.FormComputerInfo.TimerTick()
    End Sub

    Private Sub FRemoteCreds()
        If Not myForm.FormType.IsRemoteCreds Then
            Return
        End If
        myForm.FormRemoteCreds.TimerTick()
    End Sub

    Private Sub FShut()
        If Not myForm.FormType.IsShut Then
            Return
        End If
        myForm.FormComputerShut.TimerTick()
    End Sub

    Private Sub FSendDesktopMessage()
        If Not myForm.FormType.TypeIsThreadedAndSendDesktopMessage Then
            Return
        End If
        myForm.FormSendDesktopMessage.TimerTick()
    End Sub

    Private Sub FProcess()
        If Not myForm.FormType.IsProcess Then
            Return
        End If
        ' The settings value is read again on every tick, so a changed setting applies to the
        ' following intervals; CType converts it to Double milliseconds.
        Me.Interval = CType(Helpers.Delimiters.SettingProcessesRefresh, Double)
        myForm.FormProcess.TimerTick(FSallThreads)
    End Sub

End Class
End Namespace '    myTimer
