Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' A local group of a remote computer in an account's token: the group's SID and the SIDs of its
''' members, read when the group is listed. Parent is the domain token entry whose SID made the
''' account a member.
''' </summary>
Public Class AddSamTokenSID
    Public SID As String = String.Empty
    Public Members As New ArrayList
    Public Parent As AddAdTokenSID
    Private myItem As myListViewItem

    Public Sub New(ByVal sComputerItem As myListViewItem, ByVal sGroupEntry As DirectoryEntry)
        myItem = New myListViewItem(sGroupEntry, sComputerItem)
        SID = myItem.SID
        Try
            ' The group object lists its members; each member's objectSid is kept as its
            ' S-1-5-... text, so it can be compared with the SIDs of the domain token.
            For Each oMember As Object In CType(sGroupEntry.Invoke("Members"), IEnumerable)
                Using eMember As New DirectoryEntry(oMember)
                    Dim bSid As Byte() = CType(eMember.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName), Byte())
                    Members.Add(New System.Security.Principal.SecurityIdentifier(bSid, 0).ToString)
                End Using
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' A new row for sListView on every call, with the SID and the token entry it came through.
    ''' </summary>
    Default Public ReadOnly Property lItemInListView(ByVal sListView As myListView) As myListViewItem
        Get
            Dim lItem As myListViewItem = myItem.CloneAndStrip
            lItem.AddEmpySubItems(sListView)
            lItem.SetValue(LocalizedStrings.strFrObjectSID, SID)
            If Parent IsNot Nothing Then lItem.SetValue(LocalizedStrings.strFrTokenParent, Parent.DomainSamAccountName)
            Return lItem
        End Get
    End Property
End Class
End Namespace
