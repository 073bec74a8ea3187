' Checks whether a given LDAP path exists in the directory and reports the result through
' IsConnected.
Namespace AducPlus
Public Class MustHaveTestLdap

    Private myLdapDom As String
    Private myIsConnected As Boolean


    Public ReadOnly Property IsConnected As Boolean
        Get
            ' Retests on every read. The flag can only change to True, so a failed or throwing
            ' check keeps the previous value.
            TestConnect()
            Return myIsConnected
        End Get
    End Property

    Private Sub TestConnect()
        Try
            If System.DirectoryServices.DirectoryEntry.Exists(myLdapDom) Then
                myIsConnected = True
            End If
        Catch myEx As Exception
            'do nothing
        End Try
    End Sub

    Public Sub New(ByVal strLdapDom As String)
        MyBase.New()
        Me.myLdapDom = strLdapDom
    End Sub
End Class
End Namespace
