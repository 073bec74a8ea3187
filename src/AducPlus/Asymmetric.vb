' Wraps one RSA key pair for OAEP encryption of bytes and ASCII strings. Every operation goes
' through the lazily built RSA property, so the provider and its key exist only after first use.
' The modulus-taking constructor imports a public key into that provider at once, while the
' parameterless one leaves a fresh 2048-bit key to be generated. PublicKey and PublicKeyString
' hand out the modulus, which another instance can pass to that constructor.
Imports System.Security.Cryptography

Namespace AducPlus
Public Class Asymmetric
    'Asym
    Private MyParameters As RSAParameters
    Private MyRSA As RSACryptoServiceProvider
    Private MyPublicKey As String
    Private MyPKStuff As Byte()

    Public Sub New()
        MyParameters = New RSAParameters
        MyParameters.Exponent = New Byte() {1, 0, 1}
    End Sub

    Public Sub New(ByVal sPublicKey As Byte())
        MyParameters = New RSAParameters
        MyParameters.Exponent = New Byte() {1, 0, 1}
        MyParameters.Modulus = sPublicKey
        ' An instance built this way holds only a public key, so Encrypt works but Decrypt needs
        ' the instance that owns the private key.
        RSA.ImportParameters(MyParameters)
    End Sub

    Public Sub Clear()
        RSA.Clear()
    End Sub

    Public Function Encrypt(ByVal iByte As Byte()) As Byte()
        ' True selects OAEP padding; with a 2048-bit key the input may be at most 256 - 42 = 214
        ' bytes.
        Return RSA.Encrypt(iByte, True)
    End Function

    Public Function Encrypt(ByVal strInput As String) As Byte()
        ' ASCII encoding turns non-ASCII characters into '?', so they do not survive a round trip.
        Return RSA.Encrypt(System.Text.Encoding.ASCII.GetBytes(strInput), True)
    End Function

    Public Function Decrypt(ByVal iByte As Byte()) As Byte()
        Return RSA.Decrypt(iByte, True)
    End Function

    Public Function DecryptToString(ByVal iByte As Byte()) As String
        Return System.Text.Encoding.ASCII.GetString(RSA.Decrypt(iByte, True))
    End Function

    Public ReadOnly Property RSA() As RSACryptoServiceProvider
        Get
            If MyRSA Is Nothing Then
                ' UseMachineKeyStore is shared, so setting it affects every
                ' RSACryptoServiceProvider created afterwards in the process.
                RSACryptoServiceProvider.UseMachineKeyStore = True
                MyRSA = New RSACryptoServiceProvider(2048)
            End If
            Return MyRSA
        End Get
    End Property

    Public ReadOnly Property Parameters() As RSAParameters
        Get
            ' False exports only the public part, so Modulus and Exponent are filled and the
            ' private fields are not.
            Return RSA.ExportParameters(False)
        End Get
    End Property

    Public ReadOnly Property PublicKeyString() As String
        Get
            If MyPublicKey Is Nothing Then
                MyPublicKey = Convert.ToBase64String(Parameters.Modulus)
            End If
            Return MyPublicKey
        End Get
    End Property

    Public ReadOnly Property PublicKey() As Byte()
        Get
            If MyPKStuff Is Nothing Then
                MyPKStuff = Parameters.Modulus
            End If
            Return MyPKStuff
        End Get
    End Property
End Class
End Namespace
