' Pairs an object type's property name with its display name, and can look up the display name in
' a shared list of known types.
Imports Localization
Namespace AducPlus
Public Class AddAdTypes
    Private strPN As String
    Private strPP As String
    ''' <summary>
    ''' Matches the property name against Arrs.ArrObjectTypes without regard to case, using the
    ''' current culture, and takes the first match's PopName. With no match, PopName stays Nothing.
    ''' Any exception, including one from a Nothing argument, goes to ErrControl instead of
    ''' propagating.
    ''' </summary>
    Public Sub New(ByVal strPropName As String)
        Try
            strPN = strPropName
            For Each MTY As AddAdTypes In Arrs.ArrObjectTypes
                If strPropName.ToLower(Globalization.CultureInfo.CurrentCulture) = MTY.PropName.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    strPP = MTY.PopName
                    Exit For
                End If
            Next
        Catch myEx As Exception
            Dim MyEr As New ErrControl(myEx)
            MyEr.FormErCon()
        End Try
    End Sub
    Public Sub New(ByVal strPropName As String, ByVal strPopName As String)
        strPN = strPropName
        strPP = strPopName
    End Sub
    Public Property PropName() As String
        Get
            Return strPN
        End Get
        Set(ByVal value As String)
            strPN = value
        End Set
    End Property
    Public Property PopName() As String
        Get
            Return strPP
        End Get
        Set(ByVal value As String)
            strPP = value
        End Set
    End Property
    ''' <summary>
    ''' Returns a new instance that holds the same two names.
    ''' </summary>
    Public Function RetArray()
        Return New AddAdTypes(PropName, PopName)
    End Function
    Public Overrides Function ToString() As String
        Return PropName + Separators.strKoma + PopName
    End Function
End Class
End Namespace
