Namespace AducPlus
''' <summary>
''' One schema attribute or class as the schema lists show it. An attribute carries the three
''' flags; a class carries the class it derives from.
''' </summary>
Public Class AddSchema
    Public Name As String
    Public Guid As String
    Public Description As String
    Public IsSingleValued As Boolean
    Public IsOnTombstonedObject As Boolean
    Public IsInGlobalCatalog As Boolean
    Public SubclassOf As String = String.Empty

    Public Sub New(ByVal strName As String, ByVal strGuid As String, ByVal bolIsSingleValued As Boolean, ByVal bolIsOnTombstonedObject As Boolean, ByVal bolIsInGlobalCatalog As Boolean, ByVal strDescription As String)
        Name = strName
        Guid = strGuid
        IsSingleValued = bolIsSingleValued
        IsOnTombstonedObject = bolIsOnTombstonedObject
        IsInGlobalCatalog = bolIsInGlobalCatalog
        Description = strDescription
    End Sub

    Public Sub New(ByVal strName As String, ByVal strGuid As String, ByVal strSubclassOf As String, ByVal strDescription As String)
        Name = strName
        Guid = strGuid
        SubclassOf = strSubclassOf
        Description = strDescription
    End Sub
End Class
End Namespace
