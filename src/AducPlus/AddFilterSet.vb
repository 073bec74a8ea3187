' Holds one identifier and value pair. Both are set by the constructor and can be replaced
' afterwards through plain properties that do no checks.
Namespace AducPlus
Public Class AddFilterSet
    Public Sub New(ByVal strIdentifier As String, ByVal strValue As String)
        Identifier = strIdentifier
        Value = strValue
    End Sub

    Private strIdentifier1 As String
    Public Property Identifier As String
        Get
            Return strIdentifier1
        End Get
        Set(value As String)
            strIdentifier1 = value
        End Set
    End Property

    Private strValue1 As String
    Public Property Value As String
        Get
            Return strValue1
        End Get
        Set(value As String)
            strValue1 = value
        End Set
    End Property
End Class
End Namespace
