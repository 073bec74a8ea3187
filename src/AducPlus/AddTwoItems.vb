Imports System.Text
Imports System.Security.Cryptography

Namespace AducPlus
Public Class AddTwoItems
    Private m_Provider As RC2CryptoServiceProvider = New RC2CryptoServiceProvider()
    Private m_Bytes As Byte()
    Private m_InputData As AddInputData
    Public Sub New(ByVal sAppInput As AddInputData)
        m_InputData = sAppInput
        m_Provider.Key = sAppInput.TwoStringByte
        m_Provider.IV = sAppInput.TwoFourByte
    End Sub

    Public Sub DoAll()
         m_Bytes = Encoding.ASCII.GetBytes(m_InputData.WorkingText)
         m_InputData.WorkingText = Convert.ToBase64String(m_Provider.CreateEncryptor().TransformFinalBlock(m_Bytes, 0, m_Bytes.Length))
    End Sub
End Class
End Namespace
