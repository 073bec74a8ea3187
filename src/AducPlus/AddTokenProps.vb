' Holds two small name/value records and a class that answers yes/no questions about which kinds
' of group membership apply to a user or computer, and whether each kind is transitive.
' AddTokenProps works these out from the mixed-mode flags and DNS names of the two AddDomain
' fields plus an optional list item. Results are recomputed on every property read, so changing a
' public field changes later answers. Half of the properties return fixed values.
Imports System.ComponentModel
Imports System.DirectoryServices

Namespace AducPlus
Public Class AddShareRight
    Public RightName As String
    Public DisplayName As String
    Public Rights As WindowsApi.SHARE_PERMISSIONS

    Public Sub New(ByVal strRightName As String, ByVal strDisplayName As String, ByVal sRights As WindowsApi.SHARE_PERMISSIONS)
        RightName = strRightName
        DisplayName = strDisplayName
        Rights = sRights
    End Sub
End Class

Public Class AddTData
    Public Name As String
    Public Value As String

    Public Sub New(ByVal strName As String, ByVal strValue As String)
        Name = strName
        Value = strValue
    End Sub
End Class

Public Class AddTokenProps
	''' <summary>
	''' Both domain fields must be set before reading the computed properties, since those read them
	''' without a Nothing check; only ComputerItem may be Nothing.
	''' </summary>
	Public UserOrComputerDomain As AddDomain
    Public LogonDomain As AddDomain
    Public ComputerItem As myListViewItem

    Public Sub New(ByVal sUserOrComputerDomain As AddDomain, ByVal sLogonDomain As AddDomain, ByVal sComputerItem As myListViewItem)
        UserOrComputerDomain = sUserOrComputerDomain
        LogonDomain = sLogonDomain
        ComputerItem = sComputerItem
	End Sub

	Public ReadOnly Property [IsSidHistory]() As Boolean
		Get
			' Returns False only when both domains are mixed; if just one is mixed, the result is
			' True.
			If UserOrComputerDomain.IsMixedDomain AndAlso LogonDomain.IsMixedDomain Then
				Return False
			End If

			Return True
		End Get
	End Property

	Public ReadOnly Property [IsBuiltin]() As Boolean
		Get
			Return True
		End Get
	End Property

	Public ReadOnly Property [IsDomainLocal]() As Boolean
		Get
            'Here we need to test to see if the user or computer is from the domain that we are checking
            'If it is then is must be in the members of a domain local group
            If LogonDomain.IsMixedDomain AndAlso ComputerItem IsNot Nothing AndAlso ComputerItem(UserOrComputerDomain) Then
                ' Because of AndAlso, ComputerItem is indexed only when the logon domain is mixed
                ' and the item is not Nothing.
                Return True
            End If

            ' A logon domain that is not mixed counts only when its DNS name equals that of the
            ' user or computer's domain.
            If LogonDomain.IsMixedDomain = False Then
                If Me.UserOrComputerDomain.DnsDomain = LogonDomain.DnsDomain Then
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

	Public ReadOnly Property [IsGlobal]() As Boolean
		Get
            Return True
		End Get
	End Property

	Public ReadOnly Property [IsUniversal]() As Boolean
		Get
			If UserOrComputerDomain.IsMixedDomain Then Return False
			Return True
		End Get
	End Property

    Public ReadOnly Property [IsSidHistoryIsTransitive]() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property [IsBuiltinIsTransitive]() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property [IsDomainLocalIsTransitive]() As Boolean
        Get
            ' Same rule as the second check in IsDomainLocal, without the list-item path, so a
            ' mixed logon domain always gives False here.
            If LogonDomain.IsMixedDomain = False Then
                If Me.UserOrComputerDomain.DnsDomain = LogonDomain.DnsDomain Then
                    Return True
                End If
            End If

            Return False
        End Get
    End Property

    Public ReadOnly Property [IsGlobalIsTransitive]() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property [IsUniversalIsTransitive]() As Boolean
        Get
            ' Depends only on the user or computer's own domain, just as IsUniversal does.
            If UserOrComputerDomain.IsMixedDomain Then Return False
            Return True
        End Get
    End Property

End Class
End Namespace
