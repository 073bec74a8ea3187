' Decides whether one directory object may be added as a member of a group, given the list-view
' items for the target group and the candidate. The constructor stores both items, and
' StayInOnGroupType runs a fixed chain of rule checks against them that compare object kinds,
' group scopes and domain or forest DNS names. The first check that refuses shows an information
' box through ShowInformationMessage and ends the chain, so each call shows at most one message.
' True comes back only when every check lets the pair through.
Imports System
Imports System.DirectoryServices
Namespace AducPlus
Public Class CheckOnGroupType
    ''' <summary>
    ''' Target group of the add; set once in the constructor and read by every check.
    ''' </summary>
    Dim GroupItem As myListViewItem
    ''' <summary>
    ''' Candidate member; set once in the constructor and read by every check.
    ''' </summary>
    Dim AddedItem As myListViewItem
    Public Sub New(ByVal sGroupItem As myListViewItem, ByVal sAddedItem As myListViewItem)
        Me.GroupItem = sGroupItem
        Me.AddedItem = sAddedItem
    End Sub
    ''' <summary>
    ''' Returns True when the add may go ahead. The order of the checks decides which single message
    ''' the user sees when several rules are broken: a user added to itself, for example, is stopped
    ''' by the non-group check if the target is not a group, and never reaches the later domain or
    ''' scope checks.
    ''' </summary>
    Public Function StayInOnGroupType() As Boolean
        If CheckNotOnAGroupDoCancelAdding() Then Return False
        If CheckOnItselfDoCancelAdding() Then Return False
        If CheckOnAddedObjectTypeDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainLocalGroupDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainUniversalGroupDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainGlobalGroupDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainTheRightGroupTypeDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainOrForestDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainLocalGroupForeignSecPrincipalDoCancelAdding() Then Return False
        If CheckOnDifferentDnsDomainOrForestLocalGroupDoCancelAdding() Then Return False
        If CheckOnGlobalGroupForeignSecPrincipalDoCancelAdding() Then Return False
        If CheckOnUniversalGroupForeignSecPrincipalDoCancelAdding() Then Return False
        If CheckOnDomainLocalGroupForeignSecPrincipalDoCancelAdding() Then Return False
        If CheckOnKnownForeignSecPrincipalDoCancelAdding() Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Each check returns True to cancel. When its condition is not met it runs off the end and
    ''' returns the Boolean default False, which means the check passed.
    ''' </summary>
    Private Function CheckNotOnAGroupDoCancelAdding() As Boolean
        If GroupItem.IsGroup = False Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertobecauseisnotagroup(AddedItem.Text, GroupItem.Text, GroupItem.Text))
            Return True
        End If
    End Function
    Private Function CheckOnItselfDoCancelAdding() As Boolean
        ' Sameness is judged only by equal AdsPath strings.
        If GroupItem.AdsPath = AddedItem.AdsPath Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAnobjectcannotbeaddedasamembertoitself(AddedItem.Text, GroupItem.Text))
            Return True
        End If
    End Function
    Private Function CheckOnAddedObjectTypeDoCancelAdding() As Boolean
        ' Uses non-short-circuit And, so every kind flag is read. Anything that is not a group,
        ' user, contact, computer, foreign security principal or dynamic distribution list is
        ' refused.
        If AddedItem.IsGroup = False And AddedItem.IsUser = False And AddedItem.IsContact = False And _
            AddedItem.IsComputer = False And AddedItem.IsForeignSecurityPrincipal = False And _
            AddedItem.IsDynamicDistributionList = False Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecouldnotbeaddedasamembertobecauseisnotoftherightObjectType(AddedItem.Text, GroupItem.Text, AddedItem.Text))
            Return True
        End If
    End Function
    Private Function CheckOnDifferentDnsDomainLocalGroupDoCancelAdding() As Boolean
        ' The empty Then branch means this rule applies only when both items report the same
        ' DnsDomain. Differing domains skip to the end and pass.
        If AddedItem.AddDomain.DnsDomain <> GroupItem.AddDomain.DnsDomain Then
        ElseIf AddedItem.IsGroup = True Then
            If GroupItem.IsGroup = True AndAlso AddedItem.IsDomainLocal = True AndAlso GroupItem.IsGlobal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup(AddedItem.Text, GroupItem.Text))
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Unlike the neighbouring checks, this one reads no domain, so a domain local group is refused
    ''' by any universal group target.
    ''' </summary>
    Private Function CheckOnDifferentDnsDomainUniversalGroupDoCancelAdding() As Boolean
        If AddedItem.IsGroup = True Then
            If GroupItem.IsGroup = True AndAlso AddedItem.IsDomainLocal = True AndAlso GroupItem.IsUniversal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup(AddedItem.Text, GroupItem.Text))
                Return True
            End If
        End If
    End Function
    Private Function CheckOnDifferentDnsDomainGlobalGroupDoCancelAdding() As Boolean
        ' Same-domain-only rule, like the domain local check above, here for a universal group
        ' going into a global group.
        If AddedItem.AddDomain.DnsDomain <> GroupItem.AddDomain.DnsDomain Then
        ElseIf AddedItem.IsGroup = True Then
            If GroupItem.IsGroup = True AndAlso AddedItem.IsUniversal = True AndAlso GroupItem.IsGlobal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup(AddedItem.Text, GroupItem.Text))
                Return True
            End If
        End If
    End Function
    Private Function CheckOnDifferentDnsDomainTheRightGroupTypeDoCancelAdding() As Boolean
        ' Applies only when the DnsDomains differ. Any object from another domain, of any kind, is
        ' then refused by a global target.
        If AddedItem.AddDomain.DnsDomain = GroupItem.AddDomain.DnsDomain Then
        ElseIf GroupItem.IsGlobal = True Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup(AddedItem.Text, GroupItem.Text))
            Return True
        End If
    End Function
    Private Function CheckOnDifferentDnsDomainOrForestDoCancelAdding() As Boolean
        ' Cross-domain only. A global group going into a universal target is refused.
        If AddedItem.AddDomain.DnsDomain = GroupItem.AddDomain.DnsDomain Then
        ElseIf AddedItem.IsGlobal = True Then
            If GroupItem.IsUniversal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup(AddedItem.Text, GroupItem.Text))
                Return True
            End If
        End If
    End Function
    '-Local domain groups cannot be added to local groups of another domain.
    Private Function CheckOnDifferentDnsDomainLocalGroupForeignSecPrincipalDoCancelAdding() As Boolean
        ' Cross-domain only, and both items must report domain local scope for the add to be
        ' refused.
        If AddedItem.AddDomain.DnsDomain = GroupItem.AddDomain.DnsDomain Then
        ElseIf AddedItem.IsDomainLocal = True Then
            If GroupItem.IsDomainLocal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup(AddedItem.Text, GroupItem.Text))
                Return True
            End If
        End If
    End Function
    '-Objects from another forest cannot be added to universal groups.
    Private Function CheckOnDifferentDnsDomainOrForestLocalGroupDoCancelAdding() As Boolean
        ' Two empty branches. The add is refused only when both the domain and the forest DNS
        ' names differ and the target is universal. A different domain in the same forest passes
        ' here.
        If AddedItem.AddDomain.DnsDomain = GroupItem.AddDomain.DnsDomain Then
        ElseIf AddedItem.AddDomain.ForestDnsDomain = GroupItem.AddDomain.ForestDnsDomain Then
        ElseIf GroupItem.IsUniversal Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup(AddedItem.Text, GroupItem.Text))
            Return True
        End If
    End Function
    Private Function CheckOnGlobalGroupForeignSecPrincipalDoCancelAdding() As Boolean
        ' Applies to a foreign security principal of any domain. GroupType is passed so the
        ' message can name the target's type.
        If AddedItem.IsForeignSecurityPrincipal = False Then
        ElseIf GroupItem.IsGlobal = True Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecouldnotbeaddedasamembertoAForeignSecurityPrincipalcannotbeaddedtoa(AddedItem.Text, GroupItem.Text, GroupItem.GroupType))
            Return True
        End If
    End Function
    Private Function CheckOnUniversalGroupForeignSecPrincipalDoCancelAdding() As Boolean
        ' Same pattern as the global check, for a universal target.
        If AddedItem.IsForeignSecurityPrincipal = False Then
        ElseIf GroupItem.IsUniversal = True Then
            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecouldnotbeaddedasamembertoAForeignSecurityPrincipalcannotbeaddedtoa(AddedItem.Text, GroupItem.Text, GroupItem.GroupType))
            Return True
        End If
    End Function
    Private Function CheckOnDomainLocalGroupForeignSecPrincipalDoCancelAdding() As Boolean
        ' Refuses a foreign security principal that also reports domain local scope when the
        ' target is domain local.
        If AddedItem.IsForeignSecurityPrincipal = False Then
        ElseIf AddedItem.IsDomainLocal = True Then
            If GroupItem.IsDomainLocal = True Then
                ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecouldnotbeaddedasamembertoAForeignLocalGroupcannotbeaddedtoa(AddedItem.Text, GroupItem.Text, GroupItem.GroupType))
                Return True
            End If
        End If
    End Function
    Private Function CheckOnKnownForeignSecPrincipalDoCancelAdding() As Boolean
        If AddedItem.IsForeignSecurityPrincipal = True Then
            If AddedItem.IsForeignSecurityPrincipal = True Then
                If GroupItem.IsDomainLocal = True Then
                    ' Each known principal name is matched against the added item's display text.
                    ' Both are lowercased with the current thread culture, so the match ignores
                    ' case: text that differs from a PopName only in letter case still cancels.
                    ' The first match cancels and returns, and an empty list lets the add through.
                    For Each NewPops As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
                        If NewPops.PopName.ToLower(System.Threading.Thread.CurrentThread.CurrentCulture) = _
                        AddedItem.Text.ToLower(System.Threading.Thread.CurrentThread.CurrentCulture) Then
                            ShowInformationMessage(Localization.InterfaceStrings.strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain(AddedItem.Text, GroupItem.Text))
                            Return True
                        End If
                    Next
                End If
            End If
        End If
    End Function
    Private Sub ShowInformationMessage(ByVal sMessage As String)
        ' A new MessageAsker is built for each message. The title comes from InterfaceStrings2,
        ' while the body is always the text passed in.
        Dim msstrFrInterfaceInfo As New MessageAsker(Nothing)
        msstrFrInterfaceInfo.AskMessageBox(sMessage, Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub
End Class
End Namespace
