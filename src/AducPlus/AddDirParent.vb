' Holds a directory's access-control data in one of two shapes: a single access rule with a local
' path, or a whole rule collection with the directory, its name and its local path. Each property
' reads and writes the public field beside it, so both routes share one value.
Imports System.IO
Imports System.Security.AccessControl

Namespace AducPlus
Public Class AddDirParent
	Public myRule As myFileSystemAccessRule
	Public myRuleCollection As AuthorizationRuleCollection
	Public myDirectoryInfo As DirectoryInfo
	Public myName As String
	Public myLocalPath As String
	''' <summary>
	''' Leaves RuleCollection, DirectoryInfo and Name as Nothing.
	''' </summary>
	Public Sub New(ByVal sRule As myFileSystemAccessRule, ByVal strLocalPath As String)
		myRule = sRule
		myLocalPath = strLocalPath
	End Sub
	''' <summary>
	''' sDirInfo must not be Nothing, since its Name is read and it is passed to
	''' DirInfo.GetLocalPath. Rule stays Nothing.
	''' </summary>
	Public Sub New(ByVal sRuleCollection As AuthorizationRuleCollection, ByVal sDirInfo As DirectoryInfo)
		myRuleCollection = sRuleCollection
		myDirectoryInfo = sDirInfo
		myName = sDirInfo.Name
		myLocalPath = DirInfo.GetLocalPath(sDirInfo)
	End Sub
	Public Property Rule() As myFileSystemAccessRule
		Get
			Return myRule
		End Get
		Set(ByVal value As myFileSystemAccessRule)
			myRule = value
		End Set
	End Property
	Public Property RuleCollection() As AuthorizationRuleCollection
		Get
			Return myRuleCollection
		End Get
		Set(ByVal value As AuthorizationRuleCollection)
			myRuleCollection = value
		End Set
	End Property
	Public Property Name() As String
		Get
			Return myName
		End Get
		Set(ByVal value As String)
			myName = value
		End Set
	End Property
	Public Property LocalPath() As String
		Get
			Return myLocalPath
		End Get
		Set(ByVal value As String)
			myLocalPath = value
		End Set
	End Property
	Public Property DirectoryInfo() As DirectoryInfo
		Get
			Return myDirectoryInfo
		End Get
		Set(ByVal value As DirectoryInfo)
			myDirectoryInfo = value
		End Set
	End Property
End Class
End Namespace
