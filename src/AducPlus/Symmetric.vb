' Encrypts and decrypts ASCII strings with AES, producing and accepting Base64 text. The key and
' IV strings become bytes by ASCII encoding and are set on one AesManaged built on first use. They
' must therefore give valid AES lengths, 16, 24 or 32 bytes for the key and 16 for the IV, or the
' first Encrypt or Decrypt throws.
Namespace AducPlus
Public Class Symmetric
    'AES
    Private Key As String
    Private IV As String
    Private MyAlg As System.Security.Cryptography.AesManaged
    Private MyKeyByte As Byte()
    Private MyIVByte As Byte()

    Public Sub New(ByVal strKey As String, ByVal strIV As String)
        Key = strKey
        IV = strIV
    End Sub

    Public Function Encrypt(ByVal strInput As String) As String
        ' Each call makes a new encryptor from the same key and IV, so equal inputs give equal
        ' output. With the default PKCS7 padding, a 5-character input becomes 16 bytes, or 24
        ' Base64 characters.
        Return Convert.ToBase64String(Alg.CreateEncryptor.TransformFinalBlock(System.Text.Encoding.ASCII.GetBytes(strInput), 0, System.Text.Encoding.ASCII.GetBytes(strInput).Length))
    End Function

    Public Function Decrypt(ByVal strInput As String) As String
        ' The input must be Base64 of data made with the same key and IV; it is decoded twice,
        ' once for the bytes and once for their length.
        Return System.Text.Encoding.ASCII.GetString(Alg.CreateDecryptor.TransformFinalBlock(Convert.FromBase64String(strInput), 0, Convert.FromBase64String(strInput).Length))
    End Function

    Private ReadOnly Property Alg() As System.Security.Cryptography.AesManaged
        Get
            If MyAlg Is Nothing Then
                MyAlg = New System.Security.Cryptography.AesManaged
                MyAlg.Key = KeyByte
                MyAlg.IV = IVByte
            End If
            Return MyAlg
        End Get
    End Property

    Private ReadOnly Property KeyByte() As Byte()
        Get
            If MyKeyByte Is Nothing Then
                MyKeyByte = System.Text.Encoding.ASCII.GetBytes(Key)
            End If
            Return MyKeyByte
        End Get
    End Property

    Private ReadOnly Property IVByte() As Byte()
        Get
            If MyIVByte Is Nothing Then
                MyIVByte = System.Text.Encoding.ASCII.GetBytes(IV)
            End If
            Return MyIVByte
        End Get
    End Property
End Class
End Namespace
