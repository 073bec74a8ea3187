' Derives a grouped string from a number, a tool name and a domain name through several cached
' steps. Original joins the three values. WorkingText starts as Original, and AddOneItem.DoAll
' replaces it with its Base64 RC2 result, which it also stores in EncryptedText. SubString keeps
' the first 16 characters of that result, and StringToCheck swaps the case of two of them and
' splits the text into four-character blocks. EncryptedText must be set before SubString or
' StringToCheck is first read; until then both return Nothing and cache nothing.
Imports System.Text
Imports Localization

Namespace AducPlus
 Public Class AddInputData
     Private Sub GetOneStringChar(ByVal intNumber As Integer)
         ' Swaps the case of the character at intNumber: one that equals its upper-case form is
         ' lowered, any other is raised, and non-letters stay the same. For example, 'aBcD' at
         ' index 1 becomes 'abcD'. The index must be below the length, or Substring throws.
         If ItIsSmallCase(m_StringToCheck.Substring(intNumber, 1)) Then
             m_StringToCheck = m_StringToCheck.Substring(0, intNumber) & m_StringToCheck.Substring(intNumber, 1).ToLower & m_StringToCheck.Substring(intNumber + 1, m_StringToCheck.Length - 1 - intNumber)
         Else
             m_StringToCheck = m_StringToCheck.Substring(0, intNumber) & m_StringToCheck.Substring(intNumber, 1).ToUpper & m_StringToCheck.Substring(intNumber + 1, m_StringToCheck.Length - 1 - intNumber)
         End If
     End Sub

     Private Function ItIsSmallCase(ByVal strInput As String) As Boolean
         ' True for upper-case letters and for non-letters, which equal their upper-case form
         ' under binary comparison; otherwise the function falls through to False.
         If StrComp(strInput, UCase(strInput), Microsoft.VisualBasic.CompareMethod.Binary) = 0 Then Return True
     End Function

     Private m_Original As String
     Public Property Original() As String
         Get
             ' For example, Number '12', tool name 'Tool' and domain 'corp' give '12toolcorp';
             ' AddLData has already lower-cased the number and the domain.
             If m_Original Is Nothing Then m_Original = m_LData.Number & Helpers.MustHaveHelper.InputToolName.ToLower & m_LData.DomainName
             Return m_Original
         End Get
         Set(ByVal value As String)
             m_Original = value
         End Set
     End Property

     Private m_Number As Integer
     Public Property Number() As Integer
         Get
             ' Recomputed on every read from the first two characters of Original, overriding any
             ' value that was set. If they equal StringResources2.Value110 the result is 10000;
             ' otherwise CInt parses them and throws if they are not numeric. An Original shorter
             ' than two characters makes Substring throw.
             If Original.Substring(0, 2) = StringResources2.Value110 Then
                 m_Number = 10000
             Else
                 m_Number = CInt(Original.Substring(0, 2))
             End If
             Return m_Number
         End Get
         Set(ByVal value As Integer)
             m_Number = value
         End Set
     End Property

     Private m_WorkingText As String
     Public Property WorkingText() As String
         Get
             If m_WorkingText Is Nothing Then m_WorkingText = Original
             Return m_WorkingText
         End Get
         Set(ByVal value As String)
             m_WorkingText = value
         End Set
     End Property

     Private m_SubString As String
     Public Property SubString() As String
         Get
             ' EncryptedText needs at least 16 characters. '12toolcorp' is 10 ASCII bytes and
             ' encrypts to 16 bytes, which is 24 Base64 characters. An Original under 8 bytes
             ' gives a single 8-byte block, which is only 12 characters, and Substring throws. The
             ' value is cached once, so later DoAll calls do not change it.
             If m_SubString Is Nothing AndAlso EncryptedText IsNot Nothing Then m_SubString = EncryptedText.Substring(0, 16)
             Return m_SubString
         End Get
         Set(ByVal value As String)
             m_SubString = value
         End Set
     End Property

     Private m_StringToCheck As String
     Public Property StringToCheck() As String
         Get
             If m_StringToCheck Is Nothing AndAlso SubString IsNot Nothing Then
                 m_StringToCheck = SubString
                 ' Both positions come from NumericLimits and must lie within the 16 characters.
                 GetOneStringChar(NumericLimits.RetryCount)
                 GetOneStringChar(NumericLimits.MaxRetries)
                 ' Worked example: 'ABCDEFGHIJKLMNOP' becomes ABCD, EFGH, IJKL and MNOP joined by
                 ' Separators.a.
                 DelFourBlank()
             End If
             Return m_StringToCheck
         End Get
         Set(ByVal value As String)
             m_StringToCheck = value
         End Set
     End Property

     Private m_OneStringByte As Byte()
     Public Property OneStringByte() As Byte()
         Get
             ' Built once from the label's ASCII bytes; while the label is Nothing it stays
             ' Nothing and is retried on each read.
             If m_OneStringByte Is Nothing AndAlso Labels.OneString IsNot Nothing Then m_OneStringByte = Encoding.ASCII.GetBytes(Labels.OneString)
             Return m_OneStringByte
         End Get
         Set(ByVal value As Byte())
             m_OneStringByte = value
         End Set
     End Property

     Private m_OneFourByte As Byte()
     Public DecryptedText As String
     Public Property OneFourByte() As Byte()
         Get
             ' Unlike the other byte properties, this one takes its source from the constructor's
             ' strOneFour argument, not from Labels.
             If m_OneFourByte Is Nothing AndAlso m_OneFour IsNot Nothing Then m_OneFourByte = Encoding.ASCII.GetBytes(m_OneFour)
             Return m_OneFourByte
         End Get
         Set(ByVal value As Byte())
             m_OneFourByte = value
         End Set
     End Property

     Private m_TwoStringByte As Byte()
     Public Property TwoStringByte() As Byte()
         Get
             If m_TwoStringByte Is Nothing AndAlso Labels.TwoString IsNot Nothing Then m_TwoStringByte = Encoding.ASCII.GetBytes(Labels.TwoString)
             Return m_TwoStringByte
         End Get
         Set(ByVal value As Byte())
             m_TwoStringByte = value
         End Set
     End Property

     Private m_TwoFourByte As Byte()
     Public Property TwoFourByte() As Byte()
         Get
             If m_TwoFourByte Is Nothing AndAlso Labels.TwoFour IsNot Nothing Then m_TwoFourByte = Encoding.ASCII.GetBytes(Labels.TwoFour)
             Return m_TwoFourByte
         End Get
         Set(ByVal value As Byte())
             m_TwoFourByte = value
         End Set
     End Property


     Public EncryptedText As String
     Private m_OneFour As String
     Private m_LData As AddLData
     Public Sub New(ByVal sLData As AddLData, ByVal strOneFour As String)
         m_LData = sLData
         m_OneFour = strOneFour
     End Sub

     Private Sub DelFourBlank()
         Dim strTemp As String = String.Empty
         ' Steps by 4 and takes four characters each time, so the length must be a multiple of
         ' four or the last Substring throws; each block gets the separator in front of it.
         For intCount As Integer = 0 To m_StringToCheck.Length - 1 Step 4
             strTemp = strTemp & Separators.a & m_StringToCheck.Substring(intCount, 4)
         Next

         ' Only the first occurrence, the leading separator, is removed, so separators remain only
         ' between blocks.
         m_StringToCheck = Replace(strTemp, Separators.a, String.Empty, 1, 1, CompareMethod.Binary)
     End Sub
 End Class
End Namespace
