' Examines a copied profile folder and picks the account that should own it, using the access
' entries FsSec reports for the folder. AssignProfile walks those entries, filters them through a
' chain of checks, and records the chosen entry and its text in RightsOwnerItem and
' ProfileDirUser. The constructor must set Dirinfo and ProfileDirName before calling
' AssignProfile, because the scan reads both.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AddDirInfo
	Private myProfileDirName As String
	Private myCopiedDirLoc As String
	Private myProfileDirUser As String
	Private myNTuserLoc As String
	Private myRightsOwnerItem As myListViewItem
	Private myDirinfo As IO.DirectoryInfo
	''' <summary>
	''' sDirinfo must not be Nothing, since its Name and FullName are read directly.
	''' </summary>
	Public Sub New(ByVal sDirinfo As IO.DirectoryInfo)
		Dirinfo = sDirinfo
		ProfileDirName = sDirinfo.Name
		CopiedDirLoc = sDirinfo.FullName
		AssignProfile()
	End Sub
#Region "Assign rights and owner"
	Private Sub AssignProfile()
		Dim sFsSec As New FsSec(Nothing, Dirinfo)
		' A user entry named like the folder is taken as owner and ends the search. Otherwise a
		' later match replaces an earlier one, so the owner is the last entry that matches.
		For Each sLvi As myListViewItem In sFsSec.arrProfileItems
			If IsUserLvi(sLvi) Then
				Exit For
			End If
			CheckProfileItem(sLvi)
		Next
	End Sub
	''' <summary>
	''' Each check returns True to reject the entry. In order they test for: wrong category, a
	''' failing domain check, a foreign security principal, and a reserved account name. An entry
	''' that passes all of them replaces the current owner candidate.
	''' </summary>
	Private Sub CheckProfileItem(ByVal sLvi As myListViewItem)
		If IsUserLvi(sLvi) Then
			Return
		End If
		If IsComputerLvi(sLvi) Then
			Return
		End If
		If IsNewGDomain(sLvi) Then
			Return
		End If
		If IoForeignSecPrinc(sLvi) Then
			Return
		End If
		If IsUserReserved(sLvi) Then
			Return
		End If
		RightsOwnerItem = sLvi
		ProfileDirUser = sLvi.Text
	End Sub
	''' <summary>
	''' Both names are lowered in the current culture, so a folder name in any casing matches. A
	''' match also stores the entry as owner, which is why AssignProfile can simply leave its loop
	''' on True.
	''' </summary>
	Private Function IsUserLvi(ByVal sLvi As myListViewItem) As Boolean
		If sLvi.Text.ToLower(CultureInfo.CurrentCulture) = ProfileDirName.ToLower(CultureInfo.CurrentCulture) _
			AndAlso sLvi.ObjCategory = StringTableTwo.Message02 _
			AndAlso New ADDomain().GetDomainFromDomain(sLvi.AddDomain) _
			AndAlso Not sLvi.IsForeignSecurityPrincipal Then
			RightsOwnerItem = sLvi
			ProfileDirUser = sLvi.Text
			Return True
		End If
	End Function
	Private Function IsComputerLvi(ByVal sLvi As myListViewItem) As Boolean
		' Rejects any entry whose category is neither StringTableTwo.Message02 nor
		' StringTableTwo.Message58. Without a Return True, the function yields False.
		If sLvi.ObjCategory <> StringTableTwo.Message02 _
		AndAlso sLvi.ObjCategory <> StringTableTwo.Message58 Then
			Return True
		End If
	End Function
	Private Function IsNewGDomain(ByVal sLvi As myListViewItem) As Boolean
		If Not New ADDomain().GetDomainFromDomain(sLvi.AddDomain) Then
			Return True
		End If
	End Function
	Private Function IoForeignSecPrinc(ByVal sLvi As myListViewItem) As Boolean
		If sLvi.IsForeignSecurityPrincipal Then
			Return True
		End If
	End Function
	Private Function IsUserReserved(ByVal sLvi As myListViewItem) As Boolean
		' Matches the administrator, guest and ConfigTextEleven names without regard to case in
		' the current culture.
		If sLvi.Text.ToLower(CultureInfo.CurrentCulture) = StringResources2.AdministratorAccount.ToLower(CultureInfo.CurrentCulture) _
			OrElse sLvi.Text.ToLower(CultureInfo.CurrentCulture) = StringResources2.GuestAccount.ToLower(CultureInfo.CurrentCulture) _
			OrElse sLvi.Text.ToLower(CultureInfo.CurrentCulture) = ConfigTexts.ConfigTextEleven.ToLower(CultureInfo.CurrentCulture) Then
			Return True
		End If
	End Function
#End Region ' Assign rights and owner()
	Public Property Dirinfo() As IO.DirectoryInfo
		Get
			Return myDirinfo
		End Get
		Set(ByVal value As IO.DirectoryInfo)
			myDirinfo = value
		End Set
	End Property
	Public Property ProfileDirName() As String
		Get
			If myProfileDirName Is Nothing Then
				myProfileDirName = String.Empty
			End If
			Return myProfileDirName
		End Get
		Set(ByVal value As String)
			myProfileDirName = value
		End Set
	End Property
	Public Property CopiedDirLoc() As String
		Get
			If myCopiedDirLoc Is Nothing Then
				myCopiedDirLoc = String.Empty
			End If
			Return myCopiedDirLoc
		End Get
		Set(ByVal value As String)
			myCopiedDirLoc = value
		End Set
	End Property
	Public Property NTuserLoc() As String
		Get
			If myNTuserLoc Is Nothing Then
				myNTuserLoc = String.Empty
			End If
			Return myNTuserLoc
		End Get
		Set(ByVal value As String)
			myNTuserLoc = value
		End Set
	End Property
	Public Property ProfileDirUser() As String
		Get
			If myProfileDirUser Is Nothing Then
				myProfileDirUser = String.Empty
			End If
			Return myProfileDirUser
		End Get
		Set(ByVal value As String)
			myProfileDirUser = value
		End Set
	End Property
	Public Property RightsOwnerItem() As myListViewItem
		Get
			Return myRightsOwnerItem
		End Get
		Set(ByVal value As myListViewItem)
			myRightsOwnerItem = value
		End Set
	End Property
End Class
End Namespace
