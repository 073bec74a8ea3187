' Holds one named profile property as a name paired with its current value and a pending
' replacement value. The constructor fills the name and value, and NewValue stays empty until a
' caller assigns it.
Namespace AducPlus
Public Class AddProfileProp
    Public Sub New(ByVal strPropName As String, ByVal strValue As String)
        ' Both backing strings start as String.Empty, so NewValue reads as empty rather than
        ' Nothing before it is set; Value is then overwritten with the argument.
        _Value = String.Empty
        _NewValue = String.Empty
        PropName = strPropName
        Value = strValue
    End Sub
    Private _PropName As String

    Public Property PropName() As String
        Get
            Return _PropName
        End Get
        Set(ByVal Value As String)
            _PropName = Value
        End Set
    End Property
    Private _Value As String

    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            _Value = Value
        End Set
    End Property
    Private _NewValue As String

    Public Property NewValue() As String
        Get
            Return _NewValue
        End Get
        Set(ByVal Value As String)
            _NewValue = Value
        End Set
    End Property
End Class
End Namespace
