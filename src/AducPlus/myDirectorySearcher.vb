' Extends DirectorySearcher with extra search settings kept beside the standard ones: object
' class, object category, the search text and a cached copy of it, an AddProp, and three flags.
' The constructor makes the given entry the search root.
Imports System.DirectoryServices

Namespace AducPlus
Public Class myDirectorySearcher
Inherits DirectorySearcher

 Public myObjClass As String
 Public Property ObjClass() As String
  Set(ByVal value As String)
   myObjClass = value
  End Set
  Get
   ' Each string getter turns Nothing into an empty string and stores it, so readers of these
   ' properties never get Nothing back.
   If myObjClass Is Nothing Then myObjClass = String.Empty
   Return myObjClass
  End Get
 End Property
 
 Public myObjCategory As String
 Public Property ObjCategory() As String
  Set(ByVal value As String)
   myObjCategory = value
  End Set
  Get
   If myObjCategory Is Nothing Then myObjCategory = String.Empty
   Return myObjCategory
  End Get
 End Property
 Public mySearchEntry As String
 Public Property SearchEntry() As String
  Set(ByVal value As String)
   mySearchEntry = value
  End Set
  Get
   If mySearchEntry Is Nothing Then mySearchEntry = String.Empty
   Return mySearchEntry
  End Get
 End Property
 Public Sub New(ByVal conn As DirectoryEntry)
  MyBase.SearchRoot = conn
 End Sub
 Public myPropData As AddProp
 Public Property PropData() As AddProp
  Set(ByVal value As AddProp)
   myPropData = Value
  End Set
  Get
   ' Unlike the string properties, this one has no default and can return Nothing.
   Return myPropData
  End Get
 End Property
 Public myCachedSearchEntry As String
 Public Property CachedSearchEntry() As String
  Set(ByVal value As String)
   myCachedSearchEntry = Value
  End Set
  Get
   If myCachedSearchEntry Is Nothing Then myCachedSearchEntry = String.Empty
   Return myCachedSearchEntry
  End Get
 End Property
 ''' <summary>
 ''' These flags start as False and change only when callers set them.
 ''' </summary>
 Public IsGeneric As Boolean
 Public IsTombStone As Boolean
 Public IsInstring As Boolean
End Class
End Namespace
