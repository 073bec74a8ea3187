' Builds a random string of letters and digits from a cryptographic random source. For each
' position, Generate draws a category from 0 to 10, redrawing until it differs from the previous
' draw. It then appends a lowercase letter, an uppercase letter or a digit for that category. All
' helpers take their values from NextSecureDouble, which uses one shared generator under a lock.
Namespace AducPlus
Public Class RandomKey

    Private Shared ReadOnly Rng As Security.Cryptography.RandomNumberGenerator = Security.Cryptography.RandomNumberGenerator.Create()

    Public Shared Function Generate(sIntLength As Integer) As String
        Dim VarLastResult As Double
        Dim VarResult As Double
        Dim sbuilder As New Text.StringBuilder
        Try
            ' A length of zero or less skips the loop and returns an empty string.
            For intI As Integer = 0 To sIntLength - 1
                ' Both values start at 0, so the first position is also drawn at least once; each
                ' draw sleeps 41 ms, so a length of 8 takes at least 328 ms.
                Do While VarResult = VarLastResult
                    VarResult = RandomNumber()
                    System.Threading.Thread.Sleep(41)
                Loop
                ' 0, 4, 5 and 9 give lowercase, 2 and 7 give uppercase, 1 and 6 give digits 1 to
                ' 4, 3 and 8 give digits 5 to 8, and 10 gives digits 1 to 8; two different draws
                ' can still give the same kind of character.
                If VarResult = 0 Then
                    sbuilder.Append(RandomLetter.ToLower(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 1 Then
                    sbuilder.Append(RandomNumber(1, 5))
                ElseIf VarResult = 2 Then
                    sbuilder.Append(RandomLetter.ToUpper(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 3 Then
                    sbuilder.Append(RandomNumber(5, 9))
                ElseIf VarResult = 4 Then
                    sbuilder.Append(RandomLetter.ToLower(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 5 Then
                    sbuilder.Append(RandomLetter.ToLower(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 6 Then
                    sbuilder.Append(RandomNumber(1, 5))
                ElseIf VarResult = 7 Then
                    sbuilder.Append(RandomLetter.ToUpper(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 8 Then
                    sbuilder.Append(RandomNumber(5, 9))
                ElseIf VarResult = 9 Then
                    sbuilder.Append(RandomLetter.ToLower(Globalization.CultureInfo.CurrentCulture))
                ElseIf VarResult = 10 Then
                    sbuilder.Append(RandomNumber(1, 9))
                End If
                VarLastResult = VarResult
            Next
        Catch ex As Exception
            ' Any exception goes to ErrControl, and the characters built so far are still
            ' returned.
            Dim err As New ErrControl(ex)
            err.FormErCon()
        End Try
        Generate = sbuilder.ToString
    End Function

    Private Shared Function NextSecureDouble() As Double
        Dim bytes(7) As Byte
        SyncLock Rng
            Rng.GetBytes(bytes)
        End SyncLock
        ' Shifting right by 11 keeps the top 53 bits, and dividing by 2^53 gives a value in [0,
        ' 1).
        NextSecureDouble = (BitConverter.ToUInt64(bytes, 0) >> 11) / 9007199254740992.0
    End Function

    Private Shared Function RandomNumber() As Double
        ' Rounding makes 0 and 10 half as likely as 1 to 9; for example, 0.95 becomes 9.5 and
        ' rounds away from zero to 10.
        RandomNumber = Math.Round(NextSecureDouble() * 10, MidpointRounding.AwayFromZero)
    End Function
    Private Shared Function RandomNumber([iF] As Integer, iT As Integer) As Integer
        ' The upper bound is exclusive: with 0.99, RandomNumber(1, 5) gives 1 + Floor(3.96) = 4.
        RandomNumber = [iF] + CInt(Math.Floor(NextSecureDouble() * (iT - [iF])))
    End Function

    Private Shared Function RandomLetter() As String
        ' Codes 65 to 90 are uppercase A to Z.
        RandomLetter = Convert.ToChar(Convert.ToInt32(Math.Floor(26 * NextSecureDouble() + 65)))
    End Function

End Class
End Namespace
