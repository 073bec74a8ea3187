' Reverts logged process actions on a remote computer through WMI, for event IDs 3001 to 3999.
' RunItem claims the record, finds the computer object, opens WMI on it, looks up the recorded
' process and reports a mismatch. It then ends the process, starts it again or sets its priority.
' Each step checks for Nothing, so a failure earlier in the chain simply stops later ones. The
' computer object is reused while consecutive records name the same computer.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class RollBackProcess

    Private mForm As FormSecond
    Private mData As AddRollBackData
    Private mComputer As myListViewItem
    Private mProcess As myListViewItem
    Private mWmi As WMIget
    Private mPreviousName As String

    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
    End Sub

    Public Sub RunItem(ByVal sData As AddRollBackData)

        Try

            If ClaimItem(sData) = False Then
                Exit Sub
            End If

            FindComputer()
            OpenWmi()
            FindProcess()
            ReportMissingProcess()
            ApplyChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' The name is compared ignoring case. PreviousName is set before the domain check, so a failed
    ''' lookup is not retried for the same name.
    ''' </summary>
    Private Sub FindComputer()

        'check same computer
        If mData.Computer.ToLower(CultureInfo.CurrentCulture) = PreviousName.ToLower(CultureInfo.CurrentCulture) Then
            Exit Sub
        End If

        PreviousName = mData.Computer
        mComputer = Nothing
        If ExitOnNoDomain() = True Then
            Exit Sub
        End If

        Dim sFind As New ADFind(New ADDomain().GetLdapDomFromDnsDomain(mData.DnsDomain), StringTableTwo.Message04, LocalizedStrings.strFrAdName, mData.Computer, False, True, True)
        mComputer = sFind.FindOneRetItem

    End Sub


    ''' <summary>
    ''' Rebuilt for every record, so it uses the current mComputer's connection checker.
    ''' </summary>
    Private Sub OpenWmi()
        mWmi = Nothing
        If mComputer Is Nothing Then
            Exit Sub
        End If

        mWmi = New WMIget(mComputer.Checker)

    End Sub

    ''' <summary>
    ''' Needs a found and reachable computer. For 3002 no existing process is looked up; other IDs
    ''' read the process by the recorded ID.
    ''' </summary>
    Private Sub FindProcess()
        mProcess = Nothing
        If mComputer Is Nothing Then
            Exit Sub
        End If

        If mComputer.Checker.IsConnectedOk(False, True) = False Then
            Exit Sub
        End If

        If mData.EventId = 3002 Then
            Exit Sub  'Create process
        End If

        mProcess = mWmi.GetProcessAsLitem(mData.ProcessID)

    End Sub

    ''' <summary>
    ''' A process found by ID counts only if its command line matches the recorded one, ignoring
    ''' case. Otherwise a different program under that ID, or no process at all, is reported as
    ''' missing and mProcess is cleared.
    ''' </summary>
    Private Sub ReportMissingProcess()
        If mData.EventId = 3002 Then
            Exit Sub
        End If

        If mProcess Is Nothing = False Then
            If mProcess.Data.CommandLine.ToLower(CultureInfo.CurrentCulture) = mData.ProcessCommandLine.ToLower(CultureInfo.CurrentCulture) Then
                Exit Sub
            End If
        End If

        Dim WriteOutput As New WriteOutput
        WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceProcessdoesnotexistonComputer(mData.ProcessCommandLine, mData.ProcessID.ToString, mData.Computer))
        mProcess = Nothing

    End Sub

    ''' <summary>
    ''' 3002 proceeds with only WMI open; the other IDs also need the matched process.
    ''' </summary>
    Private Sub ApplyChange()

        If mWmi Is Nothing Then
            Exit Sub
        End If

        If mData.EventId <> 3002 AndAlso mProcess Is Nothing Then
            Exit Sub
        End If

        If ExitOnPriority() = True Then
            Exit Sub
        End If

        ExecuteChange()
    End Sub


    ''' <summary>
    ''' 3001 ends the process, 3002 starts PathToExe with the recorded command line, and 3003 passes
    ''' NewValue to WmiHandleProcess.
    ''' </summary>
    Private Sub ExecuteChange()

        Select Case mData.EventId

            Case 3001
                Dim sWMIprocess As New WMIprocess(mProcess)
                sWMIprocess.WmiHandleProcess(MenuStrings.strFrMenuProcessEndProcess)

            Case 3002
                Dim sWmiCreate As New WMIcreate(mComputer.Checker)
                sWmiCreate.WmiCreateProcess(mData.PathToExe, mData.ProcessCommandLine, 1)

            Case 3003
                Dim sWMIprocess As New WMIprocess(mProcess)
                sWMIprocess.WmiHandleProcess(mData.NewValue)

        End Select

    End Sub

    Public Property PreviousName() As String
        Get
            If mPreviousName Is Nothing Then
                mPreviousName = String.Empty
            End If
            Return mPreviousName
        End Get
        Set(ByVal value As String)
            mPreviousName = value
        End Set
    End Property

    Private Function ClaimItem(ByVal a As AddRollBackData) As Boolean
        If a.IsHandled = True Then
            'Handled already

        ElseIf a.EventId > 3000 AndAlso a.EventId < 4000 Then

            a.IsHandled = True
            mData = a
            Return True

        End If
    End Function

    ''' <summary>
    ''' For 3003: stops when the process's base priority already equals NewValue, ignoring case.
    ''' </summary>
    Public Function ExitOnPriority() As Boolean
        If mData.EventId = 3003 Then  'Set priority

            If mData.NewValue.ToLower(CultureInfo.CurrentCulture) = mProcess.Data.BasePriority.ToLower(CultureInfo.CurrentCulture) Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceProcesshasalreadybeensettoNewValue(mData.ProcessCommandLine, mData.ProcessID.ToString, mData.Computer, mData.NewValue))

                Return True
            End If
        End If
    End Function

    Private Function ExitOnNoDomain() As Boolean

        'check that domain was returned when info was read
        Dim Dom As AddDomain = New ADDomain().GetDomainFromDnsName(mData.DnsDomain)
        If Dom Is Nothing = True Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))
            Return True
        End If

    End Function

End Class
End Namespace
