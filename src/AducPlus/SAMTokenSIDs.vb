' Finds, for one computer, which of its remote SAM groups each domain token's SID is a member of,
' and passes those groups on to the caller and the UI. DoArray first loads the computer's groups
' into a shared array, then builds one instance per domain item and runs its scan. Each match is
' recorded on the instance, added to the caller's local list and sent to the UI through
' AllThreads.
Imports System.DirectoryServices.Protocols
Namespace AducPlus

Public Class SAMTokenSIDs
    ''' <summary>
    ''' Shared by all instances, so it holds the groups of the computer given to the latest DoArray
    ''' call, and TokenSids reads whatever was loaded last.
    ''' </summary>
    Private Shared SARemoteGroupArray As ArrayList
    Private myToken As AddAdTokenSID
    Public Sub New(ByVal sToken As AddAdTokenSID)
        myToken = sToken
    End Sub
    ''' <summary>
    ''' Per ogni computer cerca la funzione tokensid della sid, se la trova vi inserisce i suoi gruppi Sam remoti che rappresentano il token effettivo del token
    ''' in questo caso l'utente
    ''' </summary>
    ''' <param name="sComputerItem">il computer che ha il sid</param>
    ''' <param name="sArrDomainItems">gli oggetti di dominio</param>
    ''' <param name="sArrLocalItems">gli oggetti locali</param>
    Public Shared Sub DoArray(ByVal sForm As FormSecond, ByVal sFSAllThreads As AllThreads, ByVal sComputerItem As myListViewItem, ByVal sArrDomainItems As ArrayList, ByVal sArrLocalItems As ArrayList)
        ' Must run first, because SAMTokenSIDsD reads the shared array that this call fills.
        SARemoteGroupArrayD(sComputerItem)
        SAMTokenSIDsD(sForm, sFSAllThreads, sArrDomainItems, sArrLocalItems)
    End Sub
    Private Shared Sub SARemoteGroupArrayD(ByVal sComputerItem As myListViewItem)
        Dim mySAMremote As New SAMremote(sComputerItem)
        SARemoteGroupArray = mySAMremote.GetGroupArray
    End Sub
    Private Shared Sub SAMTokenSIDsD(ByVal sForm As FormSecond, ByVal sFSAllThreads As AllThreads, ByVal sArrDomainItems As ArrayList, ByVal sArrLocalItems As ArrayList)
        For Each myToken As AddAdTokenSID In sArrDomainItems
            ' A new instance per token keeps each token's collected groups apart.
            Dim mySAMTokenSIDs As New SAMTokenSIDs(myToken)
            mySAMTokenSIDs.EffectiveTokenSIDsAsItemsDelegated(sForm, sFSAllThreads, sArrLocalItems)
        Next
    End Sub
    Private Sub TokenSids(ByVal sToken As AddAdTokenSID)
        For Each myRemoteGroup As AddSamTokenSID In SARemoteGroupArray
            For Each myRemoteGroupMember As String In myRemoteGroup.Members
                ' Lower-casing both sides in the current culture makes the SID match ignore case.
                If sToken.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = myRemoteGroupMember.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    TokenSids(myRemoteGroup)
                    ' Leaves only the member loop, so a group is taken once and the scan goes on
                    ' to the next group.
                    Exit For
                End If
            Next
        Next
    End Sub
    Private Sub TokenSids(ByVal sRemoteGroup As AddSamTokenSID)
        If EsisteGruppoTokenSID(sRemoteGroup) = True Then Exit Sub
        ' Ties the group to the token that reached it before it is stored and shown.
        sRemoteGroup.Parent = myToken
        myArrTokenSIDs.Add(sRemoteGroup)
        EffectiveTokenSIDsAsItemDelegated(sRemoteGroup)
    End Sub
    Private myArrTokenSIDs As New ArrayList
    Public ReadOnly Property EffectiveTokenSIDsAsSIDsString As String
        Get
            Dim myString As String = String.Empty
            For Each myTokenSids As AddSamTokenSID In myArrTokenSIDs
                ' Each SID is prefixed with the delimiter, so SIDs A and B build
                ' delimiter+A+delimiter+B.
                myString &= [of].qh.hhh.SettingInstringDelimiter & myTokenSids.SID
            Next
            ' Start 1 and count 1 remove only the leading delimiter, giving A+delimiter+B; with no
            ' groups the result stays empty.
            myString = Replace(myString, [of].qh.hhh.SettingInstringDelimiter, String.Empty, 1, 1)
            Return myString
        End Get
    End Property
    Public ReadOnly Property EffectiveTokenSIDsAsSIDsNumber As Integer
        Get
            Return myArrTokenSIDs.Count
        End Get
    End Property
    Private Function EsisteGruppoTokenSID(ByVal sRemoteGroup As AddSamTokenSID) As Boolean
        For Each myTokenSids As AddSamTokenSID In myArrTokenSIDs
            If myTokenSids.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = myToken.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    Private myFThread As Boolean
    Private myAdGroups As ArrayList
    Private myAllThreads As AllThreads
    Private myForm As FormSecond
    Public Sub EffectiveTokenSIDsAsItemsDelegated(ByVal sForm As FormSecond, ByVal sFSAllThreads As AllThreads, ByVal sArrLocalItems As ArrayList)
        ' Turns on the delegated step so matched groups also reach the local list and the UI.
        myFThread = True
        myForm = sForm
        myAllThreads = sFSAllThreads
        myAdGroups = sArrLocalItems
        ' Starts the scan from this instance's own token.
        TokenSids(myToken)
    End Sub
    Private Sub EffectiveTokenSIDsAsItemDelegated(ByVal sRemoteGroup As AddSamTokenSID)
        ' Without the flag set by EffectiveTokenSIDsAsItemsDelegated, groups are only recorded on
        ' the instance.
        If myFThread = False Then Return
        myAdGroups.Add(sRemoteGroup)
        ' Hands the value of sRemoteGroup's default member, taken for the form's first list view,
        ' to AllThreads for display.
        myAllThreads.NotifyUIListviewItem(sRemoteGroup(myForm.myListView1))
    End Sub
End Class
End Namespace
