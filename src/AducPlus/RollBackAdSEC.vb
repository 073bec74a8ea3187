' Reverts logged security changes on directory objects, for event IDs 11001 to 11999. RunItem
' claims a record, LoadItem finds the object by its distinguished name and opens an ADSec on it,
' and ApplyChange maps the ID to one ADSec call. Consecutive records with the same ADsPath reuse
' the object and ADSec from the first. For one object category, the current manager-can-update
' value is also queued in ListCaches.Cache2.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class RollBackAdSEC

    Private mForm As FormSecond
    Private mData As AddRollBackData
    Private mItem As myListViewItem
    Private mAdjust As AddAdjust
    Private mSec As ADSec
    Private mPreviousName As String

    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
    End Sub

    Public Sub RunItem(ByVal sData As AddRollBackData)

        Try

            If ClaimItem(sData) = False Then
                Exit Sub
            End If

            LoadItem()
            ApplyChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Consecutive records for the same AdsPath skip the lookup and reuse mItem and mSec; if the
    ''' first lookup found nothing, the records that follow for that path also do nothing.
    ''' </summary>
    Private Sub LoadItem()

        'in case only setSecurity
        If mData.AdsPath = PreviousName Then
            Exit Sub
        End If

        FindItem()
        OpenSecurity()

    End Sub

    ''' <summary>
    ''' PreviousName is updated before the domain check, so a path whose domain is unreachable is
    ''' not retried for the records that follow it.
    ''' </summary>
    Private Sub FindItem()
        PreviousName = mData.AdsPath
        mItem = Nothing

        If ExitOnNoDomain() = True Then
            Exit Sub
        End If


        Dim sFind As New ADFind(mData.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrDistinguishedName, New ADDomain().GetDistNameFromAdsPath(mData.AdsPath), False, True, True)
        mItem = sFind.FindOneRetItem
    End Sub

    Private Sub OpenSecurity()

        ' Closed and cleared first so that ApplyChange does nothing when no item was found.
        DoCloseConn()
        mSec = Nothing
        If mItem Is Nothing Then
            Exit Sub
        End If

        mSec = New ADSec(mItem, True)


    End Sub

    Private Sub DoCloseConn()
        If mSec Is Nothing Then
            Exit Sub
        End If

        mSec.DoCloseConn()
    End Sub

    Private Sub ApplyChange()

        'Check if proceed...
        If mSec Is Nothing Then
            Exit Sub
        End If

        ExecuteChange()
        QueueManagerUpdate()

    End Sub


    ''' <summary>
    ''' IDs in range with no case here are claimed but change nothing.
    ''' </summary>
    Private Sub ExecuteChange()

        Select Case mData.EventId

            Case 11001
                mSec.RemoveAccessRule(mData.NewValue)

            Case 11002
                mSec.AddAccessRule(mData.NewValue)

            Case 11003
                mSec.RemoveInheritance(True, True)

            Case 11004
                mSec.RestoreFromPreserve()

            Case 11005
                mSec.RestoreInheritance(True)

            Case 11006
                mSec.ChangeOwner(mData.NewValue)

            Case 11007
                mSec.RemoveWithPreserve(True)

        End Select

    End Sub

    ''' <summary>
    ''' Only for objects whose category equals StringTableTwo.Message03: the manager-can-update
    ''' attribute is read after the change and queued, with the object's path, as an attribute
    ''' adjustment in ListCaches.Cache2.
    ''' </summary>
    Private Sub QueueManagerUpdate()
        If mItem.ObjCategory <> StringTableTwo.Message03 Then
            Exit Sub
        End If

        CreateAdjust()
        StoreAdjust()
    End Sub

    Private Sub CreateAdjust()
        mAdjust = New AddAdjust(New AddProp(LocalizedStrings.strFrManagerCanUpdate), New ADEntry(mItem.AdsPath).RetAttrToString(LocalizedStrings.strFrManagerCanUpdate))
        mAdjust.AdsPath = mItem.AdsPath
        mAdjust.IsAttribute = True
    End Sub

    Private Sub StoreAdjust()
        ListCaches.Cache2.Add(mAdjust)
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
    ''' Marks the record handled before any work; for handled or out-of-range records it returns
    ''' False by default.
    ''' </summary>
    Private Function ClaimItem(ByVal a As AddRollBackData) As Boolean
        If a.IsHandled = True Then
            'Handled already

        ElseIf a.EventId > 11000 AndAlso a.EventId < 12000 Then

            a.IsHandled = True
            mData = a
            Return True

        End If
    End Function

    Private Function ExitOnNoDomain() As Boolean
        'check that domain was returned when info was read
        If mData.AddDomain Is Nothing Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))
            Return True
        End If
    End Function

End Class
End Namespace
