' Holds a country's name, short name and numeric code, keeping the code as text and parsing it
' when read.
Imports Localization
Namespace AducPlus
Public Class AddCountry

    Private strCntNa As String
    Private strCntSn As String
    Private strCntNu As String

    Public Sub New(ByVal strCountryName As String, ByVal strCountryShortName As String, ByVal strCountryCode As String)
        strCntNa = strCountryName
        strCntSn = strCountryShortName
        strCntNu = strCountryCode
    End Sub
    Public Function RetArray()
        Return New AddCountry(CountryName, CountryShortName, CountryCode.ToString)
    End Function
    Public Property CountryName() As String
        Get
            Return strCntNa
        End Get
        Set(ByVal Value As String)
            strCntNa = Value
        End Set
    End Property
    Public Property CountryShortName() As String
        Get
            Return strCntSn
        End Get
        Set(ByVal Value As String)
            strCntSn = Value
        End Set
    End Property
    Public ReadOnly Property CountryCode() As Integer
        Get
            ' CInt parses the stored text on every call, so "42" gives 42, while text that is not
            ' a number throws at read time.
            Return CInt(strCntNu)
        End Get
    End Property
    Public Overrides Function ToString() As String

        ' Joins the three values with the comma separator. The code goes through CountryCode, so
        ' leading zeros are dropped; for example, "007" is written as 7.
        Return CountryName & Separators.strKoma & CountryShortName & Separators.strKoma & CStr(CountryCode)
    End Function
End Class
End Namespace
