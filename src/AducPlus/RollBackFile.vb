' Reverts logged file, folder and share changes for a fixed set of event IDs. RunItem claims the
' record, finds the computer object in the record's domain unless the ID is 5002, and passes the
' ID to a Files helper or ApiShare call. The computer found is reused while consecutive records
' name the same computer, compared ignoring case.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class RollBackFile

    Private mForm As FormSecond
    Private mData As AddRollBackData
    Private mComputer As myListViewItem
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
            If ExitOnNoComputer() = True Then
                Exit Sub
            End If

            ExecuteChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' 5002 needs no computer. A repeated computer name keeps mComputer from the previous record,
    ''' even when that lookup found nothing, so ExitOnNoComputer reports again. PreviousName is set
    ''' before the domain check, so an unreachable domain is not retried for the same name.
    ''' </summary>
    Private Sub FindComputer()

        If mData.EventId = 5002 Then
            Exit Sub
        End If

        If mData.Computer.ToLower(CultureInfo.CurrentCulture) = PreviousName.ToLower(CultureInfo.CurrentCulture) Then
            Exit Sub
        End If

        PreviousName = mData.Computer
        mComputer = Nothing
        If ExitOnNoDomain() = True Then
            Exit Sub
        End If

        Dim sFind As New ADFind(New ADDomain().GetLdapDomFromDnsDomain(mData.DnsDomain), StringTableTwo.Message04, LocalizedStrings.strFrAdName, mData.Computer, False, False, False)
        mComputer = sFind.FindOneRetItem

    End Sub

    ''' <summary>
    ''' 5006 and 5009 both delete DirPath. 5004 and 5005 build an ApiShare from the record's folder,
    ''' local path and share name, and delete or create the share. 5011 sets one share property to
    ''' NewValue.
    ''' </summary>
    Private Sub ExecuteChange()
        Select Case mData.EventId

            Case 5002
                Dim sFileListView As Files = Helpers.FilesHelper
                sFileListView.FileDelete(mData.FilePath, True)

            Case 5004
                Dim sShare As New ApiShare(mComputer, mData.FolderName, mData.LocalPath, mData.ShareName, False)
                sShare.DeleteShare()

            Case 5005
                Dim sShare As New ApiShare(mComputer, mData.FolderName, mData.LocalPath, mData.ShareName, False)
                sShare.CreateShare(String.Empty, -1, (New Everyone())(HomeRightsSets.g), Nothing)

            Case 5006
                Dim sFileListView As Files = Helpers.FilesHelper
                sFileListView.DirDelete(mData.DirPath, mData.Computer, mData.DnsDomain, True)

            Case 5007
                Dim sFileListView As Files = Helpers.FilesHelper
                sFileListView.DirCreate(mData.DirPath, mData.Computer, mData.DnsDomain, True)

            Case 5009  'Raw Copy
                Dim sFileListView As Files = Helpers.FilesHelper
                sFileListView.DirDelete(mData.DirPath, mData.Computer, mData.DnsDomain, True)

            Case 5011
                Dim sShare As New ApiShare(mComputer, mData.FolderName, mData.LocalPath, mData.ShareName, False)
                sShare.ChangeProp(mData.PropData.Identifier, mData.NewValue)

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
    ''' Claims only the seven listed IDs, marking them handled before work; every other ID returns
    ''' False.
    ''' </summary>
    Private Function ClaimItem(ByVal a As AddRollBackData) As Boolean
        If a.IsHandled = True Then
            'Handled already

        ElseIf a.EventId = 5002 OrElse a.EventId = 5004 OrElse a.EventId = 5005 OrElse a.EventId = 5006 OrElse a.EventId = 5007 OrElse a.EventId = 5009 OrElse a.EventId = 5011 Then

            a.IsHandled = True
            mData = a
            Return True

        End If
    End Function

    ''' <summary>
    ''' Returns False for 5002 or when a computer was found; otherwise it reports the computer name
    ''' and stops RunItem.
    ''' </summary>
    Private Function ExitOnNoComputer() As Boolean
        If mData.EventId = 5002 Then
            Exit Function  'not required
        End If

        If mComputer Is Nothing = True Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacewasnotfound(mData.Computer))
            Return True
        End If

    End Function

    ''' <summary>
    ''' Fails only when the record's DNS domain cannot be resolved to a domain object; the message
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
