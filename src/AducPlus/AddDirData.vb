' Carries the settings for creating or moving a home or profile directory: old and new paths, home
' drive, share, rights and copy options, and the domain to search. Values derived from the path
' are rebuilt from NewDirPath through a fresh AddHomePath on every read. UNCpath and the
' old-directory existence check are worked out once and then kept. The default property Empty
' copies the identity settings onto a different old path.
Imports Localization

Namespace AducPlus
Public Class AddDirData
	Private myArrPaths As ArrayList
	Private myGeneratedHomePath As AddHomePath
	Private myComputerItem As myListViewItem
	Private myComputer As String
	Private myOldDirPath As String
	Private myNewDirPath As String
	Private myHomeDrive As String
	Private myDirParentPath As String
	Private myShareName As String
	Private myIsHome As Boolean
	Private myIsProfile As Boolean
	Private myIsOldDirExists As Boolean
	Private mySpare As Boolean
	''' <summary>
	''' IsHome and IsProfile compare this with localized labels to tell which kind of directory this
	''' is.
	''' </summary>
	Public Identifier As String
	Public AddDomain As AddDomain
	Public AddHomePath As AddHomePath
	Public Propdata As AddProp
	Public AddRight As AddRight
	Public IsCreateDir As Boolean
	Public IsOwner As Boolean
	Public IsProhibit As Boolean
	Public IsShare As Boolean
	Public IsCopyData As Boolean
	Public IsShowUI As Boolean
	''' <summary>
	''' The first read of IsOldDirExists sets this. Setting it back to False makes the next read
	''' check the disk again.
	''' </summary>
	Public DirExistsHasBeenAsked As Boolean
	Private myUNCpath As GetUNCprops
	''' <summary>
	''' Values are assigned through the properties. The getters turn Nothing into an empty string
	''' only when read.
	''' </summary>
	Public Sub New(ByVal sIdentifier As String, ByVal sOldHomeProfPath As String, ByVal sHomeDrive As String, ByVal sAddDomain As AddDomain, ByVal sIsShowUI As Boolean)
		Identifier = sIdentifier
		OldDirPath = sOldHomeProfPath
		HomeDrive = sHomeDrive
		AddDomain = sAddDomain
		IsShowUI = sIsShowUI
	End Sub
	Public Sub New(ByVal sIdentifier As String, ByVal sOldHomeProfPath As String, ByVal sNewHomeProfPath As String, _
	ByVal sHomeDrive As String, ByVal sIsCreateDir As Boolean, ByVal sIsOwner As Boolean, ByVal sIsProhibit As Boolean, _
	ByVal sAddRight As AddRight, ByVal sIsCreateShare As Boolean, ByVal sShareName As String, ByVal sAddDomain As AddDomain, _
	 ByVal sIsCopyData As Boolean, ByVal sIsShowUI As Boolean)
		Identifier = sIdentifier
		OldDirPath = sOldHomeProfPath
		NewDirPath = sNewHomeProfPath
		HomeDrive = sHomeDrive
		IsCreateDir = sIsCreateDir
		IsOwner = sIsOwner
		IsProhibit = sIsProhibit
		AddRight = sAddRight
		IsShare = sIsCreateShare
		ShareName = sShareName
		AddDomain = sAddDomain
		IsCopyData = sIsCopyData
		IsShowUI = sIsShowUI
	End Sub
	''' <summary>
	''' Builds a new instance with the same Identifier, AddDomain and IsShowUI but a different old
	''' path and home drive. The ArrPaths list is shared by reference, not copied, and all option
	''' flags start False.
	''' </summary>
	Default Public ReadOnly Property Empty(ByVal strOldHomeProfPath As String, ByVal strHomeDrive As String) As AddDirData
		Get
			Dim sAddDirData As New AddDirData(Identifier, strOldHomeProfPath, strHomeDrive, AddDomain, IsShowUI)
			sAddDirData.ArrPaths = ArrPaths
			Return sAddDirData
		End Get
	End Property
	Public Property OldDirPath() As String
		Get
			If myOldDirPath Is Nothing Then
				myOldDirPath = String.Empty
			End If
			Return myOldDirPath
		End Get
		Set(ByVal value As String)
			myOldDirPath = value
		End Set
	End Property
	Public Property NewDirPath() As String
		Get
			If myNewDirPath Is Nothing Then
				myNewDirPath = String.Empty
			End If
			Return myNewDirPath
		End Get
		Set(ByVal value As String)
			myNewDirPath = value
		End Set
	End Property
	Public Property HomeDrive() As String
		Get
			If myHomeDrive Is Nothing Then
				myHomeDrive = String.Empty
			End If
			Return myHomeDrive
		End Get
		Set(ByVal value As String)
			myHomeDrive = value
		End Set
	End Property
	Public Property ShareName() As String
		Get
			If myShareName Is Nothing Then
				myShareName = String.Empty
			End If
			Return myShareName
		End Get
		Set(ByVal value As String)
			myShareName = value
		End Set
	End Property
	Public Property IsHome() As Boolean
		Get
			' This only ever switches the flag on. A non-matching Identifier returns whatever was
			' stored before, so a True set earlier stays True.
			If Identifier = LocalizedStrings.strFrHomeDirectory Then
				myIsHome = True
			End If
			Return myIsHome
		End Get
		Set(ByVal value As Boolean)
			myIsHome = value
		End Set
	End Property
	Public Property IsProfile() As Boolean
		Get
			If Identifier = LocalizedStrings.strFrProfilepath Then
				myIsProfile = True
			End If
			Return myIsProfile
		End Get
		Set(ByVal value As Boolean)
			myIsProfile = value
		End Set
	End Property
	Public Property Computer() As String
		Get
			' Recomputed from GeneratedHomePath on every read, so any value given to the setter is
			' overwritten.
			myComputer = GeneratedHomePath.Computer
			If myComputer Is Nothing Then
				myComputer = String.Empty
			End If
			Return myComputer
		End Get
		Set(ByVal value As String)
			myComputer = value
		End Set
	End Property
	Public Property DirParentPath() As String
		Get
			myDirParentPath = GeneratedHomePath.Path
			If myDirParentPath Is Nothing Then
				myDirParentPath = String.Empty
			End If
			Return myDirParentPath
		End Get
		Set(ByVal value As String)
			myDirParentPath = value
		End Set
	End Property
	Public Property ArrPaths() As ArrayList
		Get
			If myArrPaths Is Nothing Then
				myArrPaths = New ArrayList
			End If
			Return myArrPaths
		End Get
		Set(ByVal value As ArrayList)
			myArrPaths = value
		End Set
	End Property
	Public Property GeneratedHomePath() As AddHomePath
		Get
			' A new AddHomePath is built on each read from the current NewDirPath, IsHome and
			' IsProfile, which discards anything assigned through the setter.
			myGeneratedHomePath = New AddHomePath(NewDirPath, IsHome, IsProfile)
			Return myGeneratedHomePath
		End Get
		Set(ByVal value As AddHomePath)
			myGeneratedHomePath = value
		End Set
	End Property
	Public ReadOnly Property UNCpath() As GetUNCprops
		Get
			' Cached on first read, so later changes to NewDirPath do not update it.
			If myUNCpath Is Nothing Then
				myUNCpath = GeneratedHomePath.UNCpath
			End If
			Return myUNCpath
		End Get
	End Property
	Public Property ComputerItem() As myListViewItem
		Get
			' Runs a directory search on every read while Computer is non-empty. When Computer is
			' empty, it returns the last stored item, which may be Nothing.
			If Computer <> String.Empty Then
				myComputerItem = New ADFind(AddDomain.LdapDom, StringTableTwo.Message04, LocalizedStrings.strFrAdName, Computer).FindOneRetItem()
			End If
			Return myComputerItem
		End Get
		Set(ByVal value As myListViewItem)
			myComputerItem = value
		End Set
	End Property
	Public Property IsOldDirExists() As Boolean
		Get
			If Not DirExistsHasBeenAsked Then
				DirExistsHasBeenAsked = True
				' An empty OldDirPath skips the disk check and leaves the stored value, which is
				' False unless it was set.
				If OldDirPath <> String.Empty Then
					myIsOldDirExists = Helpers.FilesHelper.DirExists(OldDirPath)
				End If
			End If
			Return myIsOldDirExists
		End Get
		Set(ByVal value As Boolean)
			myIsOldDirExists = value
		End Set
	End Property
End Class
End Namespace
