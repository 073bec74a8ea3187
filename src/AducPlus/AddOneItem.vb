' Encrypts an AddInputData's working text with RC2, using that object's byte properties as key and
' IV, and writes the Base64 result to both its EncryptedText and its WorkingText.
Imports System.Text
Imports System.Security.Cryptography

Namespace AducPlus
Public Class AddOneItem
    Private m_Provider As RC2CryptoServiceProvider = New RC2CryptoServiceProvider()
    Private m_Bytes As Byte()
    Private m_InputData As AddInputData
    Public Sub New(ByVal sAppInput As AddInputData)
        m_InputData = sAppInput
        ' RC2 accepts keys of 5 to 16 bytes and an 8-byte IV; other lengths make these setters
        ' throw.
        m_Provider.Key = sAppInput.OneStringByte
        m_Provider.IV = sAppInput.OneFourByte
    End Sub

    Public Sub DoAll()
         m_Bytes = Encoding.ASCII.GetBytes(m_InputData.WorkingText)
         ' Uses the provider's default CBC mode with PKCS7 padding, so the output is the input
         ' length rounded up to the next multiple of 8 bytes. Calling DoAll again encrypts the
         ' previous Base64 text.
         m_InputData.EncryptedText = Convert.ToBase64String(m_Provider.CreateEncryptor().TransformFinalBlock(m_Bytes, 0, m_Bytes.Length))
         m_InputData.WorkingText = m_InputData.EncryptedText
    End Sub
End Class
End Namespace
