' Holds one error-code entry: the error string, its message, and whether a matched string is
' replaced in a destination and with what text. The constructor sets each value once, and each is
' exposed through a read-write property.
Namespace AducPlus
Public Class AddAdErrCodes
    '****************this class holds all strings of error codes used in addad essentials if it's going to replace filter or search string that will replace StringtoReplace
    Private strError As String
    Private strMessage As String
    Private IsDestReplace As Boolean
    Private strReplace As String
    ''' <summary>
    ''' The strGuid argument is stored as the message. sIsDestinationReplace and StringToReplace
    ''' fill the replacement pair, and none of the values is checked.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal strGuid As String, ByVal sIsDestinationReplace As Boolean, ByVal StringToReplace As String)
        Me.strError = strName
        Me.strMessage = strGuid
        Me.IsDestReplace = sIsDestinationReplace
        Me.strReplace = StringToReplace
    End Sub
    Public Property ErrorString() As String
        Get
            Return strError
        End Get
        Set(ByVal value As String)
            strError = value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return strMessage
        End Get
        Set(ByVal value As String)
            strMessage = value
        End Set
    End Property
    Public Property IsDestinationReplace() As Boolean
        Get
            Return IsDestReplace
        End Get
        Set(ByVal value As Boolean)
            IsDestReplace = value
        End Set
    End Property
    Public Property StringToReplace() As String
        Get
            Return strReplace
        End Get
        Set(ByVal value As String)
            strReplace = value
        End Set
    End Property
End Class
End Namespace
