' Builds a random string of the requested length from digits and letters, adding special
' characters when asked.
Imports Localization
Namespace AducPlus
Public Class RKey
    '=========================================================================
    Public Shared Function Generate(ByVal sPasswordLength As Integer, _
                                    ByVal sBoolSpecial As Boolean) As String
        '================================================================
        Dim a As String
        Dim i As Integer
        a = String.Empty
        Try
            Dim s As String = String.Empty
            s = s & Labels.Digits
            s = s & Labels.LowerLetters
            s = s & Labels.UpperLetters
            If sBoolSpecial = True Then
                s = s & Labels.SpecialChars
            End If
            Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                ' An upper bound of 3 gives four bytes, read as one UInt32 per character.
                Dim buffer(3) As Byte
                For i = 0 To sPasswordLength - 1
                    rng.GetBytes(buffer)
                    ' Mod maps the value onto the alphabet, and +1 suits Mid's 1-based index: with
                    ' 40 characters, a value of 85 gives 85 Mod 40 = 5, which selects character 6.
                    ' A length of zero or less returns an empty string.
                    a = a + Mid(s, CInt(BitConverter.ToUInt32(buffer, 0) Mod CUInt(Math.Max(Len(s), 1))) + 1, 1)
                Next i
            End Using
        Catch ex As Exception

            Dim erc As New ErrControl(ex)
            erc.FormErCon()

        End Try
        Return a
        '================================================================
    End Function
    '=========================================================================
End Class
End Namespace
