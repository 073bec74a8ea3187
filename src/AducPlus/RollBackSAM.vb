' Reverts logged changes to local account objects on a remote computer, for event IDs 7001 to
' 7999. After refusing IDs 7002 and 7005 with a message, RunItem finds the computer object, opens
' a FormRemoteSam on it, fetches the item the record describes and applies the matching change.
' The computer object is reused while consecutive records name the same computer, but the
' FormRemoteSam is closed and reopened for every record.
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class RollBackSAM

    Private mForm As FormSecond
    Private mData As AddRollBackData
    Private mComputer As myListViewItem
    Private mSamItem As myListViewItem
    Private mRemoteSam As FormRemoteSam
    Private mPreviousName As String

    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
    End Sub

    Public Sub RunItem(ByVal sData As AddRollBackData)

        Try

            If ClaimItem(sData) = False Then
                Exit Sub
            End If

            ' Both refusals happen before any lookup; OrElse stops after the first that applies.
            If ExitOnLocalSam() = True OrElse ExitOnSamPassword() = True Then
                Exit Sub
            End If


            FindComputer()
            OpenRemoteSam()
            FindSamItem()
            ReportMissingItem()
            ApplyChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' A case-insensitive match with the previous name reuses mComputer, even a Nothing left by a
    ''' failed lookup. PreviousName is set before the domain check.
    ''' </summary>
    Private Sub FindComputer()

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

    Private Sub OpenRemoteSam()
        ' Closed and cleared first so that ApplyChange does nothing when the computer was not found.
        DoCloseConn()
        mRemoteSam = Nothing
        If mComputer Is Nothing Then
            Exit Sub
        End If

        mRemoteSam = New FormRemoteSam(mComputer.Checker)

    End Sub

    ''' <summary>
    ''' Closes the previous session's root connection; does nothing when no session is open.
    ''' </summary>
    Private Sub DoCloseConn()
        If mRemoteSam Is Nothing Then
            Exit Sub
        End If

        mRemoteSam.DoCloseConnFromRemote(mRemoteSam.myInfo.ConnRoot)

    End Sub


    ''' <summary>
    ''' Needs a found and reachable computer; GetItem receives the whole record to identify the
    ''' item.
    ''' </summary>
    Private Sub FindSamItem()
        mSamItem = Nothing
        If mComputer Is Nothing Then
            Exit Sub
        End If

        If mComputer.Checker.IsConnectedOk(False, True) = False Then
            Exit Sub
        End If

        mSamItem = mRemoteSam.GetItem(mData)

    End Sub


    ''' <summary>
    ''' Reports whenever no item was fetched, including when the computer was missing or
    ''' unreachable.
    ''' </summary>
    Private Sub ReportMissingItem()
        If mSamItem Is Nothing = False Then
            Exit Sub
        End If

        Dim WriteOutput As New WriteOutput
        WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceServiceNamedoesnotexistonComputer(mData.Name, mData.Computer))

    End Sub

    ''' <summary>
    ''' ExitOnDisable and ExitOnEnable stop 7003 and 7004 when the item's image key shows the target
    ''' state already holds.
    ''' </summary>
    Private Sub ApplyChange()
        'Do all but change password
        If mRemoteSam Is Nothing OrElse mSamItem Is Nothing Then
            Exit Sub
        End If

        If ExitOnDisable() = True Then
            Exit Sub
        End If

        If ExitOnEnable() = True Then
            Exit Sub
        End If

        ExecuteChange()

    End Sub


    ''' <summary>
    ''' 7003 and 7004 both call ChangeEnaDis with NewValue, so the direction comes from the record.
    ''' 7001 passes both the current and the new value. Other IDs in range are claimed but change
    ''' nothing.
    ''' </summary>
    Private Sub ExecuteChange()

        Select Case mData.EventId

            Case 7001
                mRemoteSam.ChangeAttribute(mSamItem, mData.PropData, mData.CurrentValue, mData.NewValue)

            Case 7003
                mRemoteSam.ChangeEnaDis(mSamItem, mData.NewValue)

            Case 7004
                mRemoteSam.ChangeEnaDis(mSamItem, mData.NewValue)

            Case 7006
                mRemoteSam.ChangeDelete(mSamItem)

            Case 7007
                mRemoteSam.ChangeRename(mSamItem, mData.NewValue)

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


    ''' <summary>
    ''' Marks the record handled before work; for handled or out-of-range records it returns False
    ''' by default.
    ''' </summary>
    Private Function ClaimItem(ByVal a As AddRollBackData) As Boolean
        If a.IsHandled = True Then
            'Handled already

        ElseIf a.EventId > 7000 AndAlso a.EventId < 8000 Then

            a.IsHandled = True
            mData = a
            Return True

        End If
    End Function

    Private Function ExitOnLocalSam() As Boolean
        If mData.EventId = 7002 Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceLocalSamObjectscannotberestored(mData.Name, mData.Computer))
            Return True
        End If
    End Function

    Public Function ExitOnSamPassword() As Boolean
        If mData.EventId = 7005 Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacePasswordsarenotlogged(mData.Name, mData.Computer))
            Return True
        End If
    End Function

    ''' <summary>
    ''' For 7003, stops when the image key does not start with DisabledPrefix and reports the object as
    ''' already enabled.
    ''' </summary>
    Public Function ExitOnDisable() As Boolean
        If mData.EventId = 7003 Then
            If mSamItem.ImageKey.StartsWith(StringResources2.DisabledPrefix) = False Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectalreadybeenenabled(mData.Name, mData.Computer))

                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' For 7004, stops when the image key starts with DisabledPrefix and reports the object as already
    ''' disabled.
    ''' </summary>
    Public Function ExitOnEnable() As Boolean
        If mData.EventId = 7004 Then
            If mSamItem.ImageKey.StartsWith(StringResources2.DisabledPrefix) = True Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectalreadybeendisabled(mData.Name, mData.Computer))

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Fails only when the record's DNS domain does not resolve to a domain object; the message
    ''' names that domain.
    ''' </summary>
    Private Function ExitOnNoDomain() As Boolean

        'check that domain was returned when info was read
        Dim addDom As New ADDomain
        Dim Dom As AddDomain = addDom.GetDomainFromDnsName(mData.DnsDomain)

        If Dom Is Nothing = True Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))

            Return True
        End If

    End Function

End Class
End Namespace
