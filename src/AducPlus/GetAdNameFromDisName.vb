Imports Localization

Namespace AducPlus
Public Class GetAdNameFromDisName
    'Generic Class to get the adname and adspath
    ' from any kind of objects like users, groups, ous, computers, forpr, ...

    '| Constructor |
    Sub New(ByVal sDisName As String)
        _DisName = sDisName
    End Sub
    ' PROPERTIES


    '| Adspath |
    ReadOnly Property AdsPath As String
        Get
            ' The first non-Nothing result is cached. A Nothing result is looked up again on the
            ' next read.
            If _AdsPath Is Nothing Then
                _AdsPath = New ADDomain().GetAdsPathFromDistName(_DisName)
            End If
            Return _AdsPath
        End Get
    End Property


    '| AdName |
    ReadOnly Property AdName() As String
        Get
            If _AdName Is Nothing Then
                _AdName = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrAdName)
            End If
            Return _AdName
        End Get
    End Property

    '| GetString |

    ReadOnly Property GetString As String
        Get
            ' SetGetString always leaves _GetString non-Nothing through its Finally block, so the
            ' lookup runs at most once, even after a failure.
            If _GetString Is Nothing Then
                SetGetString()
            End If
            Return _GetString
        End Get
    End Property



    ' Methodes
    Private Sub SetGetString()
        Try

            ' First Control if input value(disName) is empty
            If Not IsDesnameCorrect() Then Exit Sub
            ' Second Control if AdsPath can be found
            If IsAdspathNotFound() Then Exit Sub
            ' Third Control if adname(samAccountName) can be found
            If IsAdnameNotFound() Then Exit Sub
            ' Fourth return Adname
            SetReturnActionAdname()
            Exit Sub

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        Finally
            ' This runs after every early exit and after an exception, so a failed lookup yields
            ' String.Empty rather than Nothing.
            SetFinalyAction()
        End Try
    End Sub


    Private Sub SetReturnActionAdname()
        _GetString = AdName
    End Sub

    Private Sub SetFinalyAction()
        If _GetString IsNot Nothing Then Exit Sub
        _GetString = String.Empty
    End Sub

    Private Function IsDesnameCorrect() As Boolean
        ' Exit Function returns False, so a Nothing or empty distinguished name stops the lookup.
        If _DisName Is Nothing Then Exit Function
        If _DisName = String.Empty Then Exit Function
        Return True
    End Function


    Private Function IsAdspathNotFound() As Boolean
        ' Returns False when a path was found, so the lookup goes on to the name.
        If AdsPath <> String.Empty Then Exit Function
        Return True

    End Function
    Private Function IsAdnameNotFound() As Boolean
        If AdName <> String.Empty Then Exit Function
        Return True
    End Function
    Private _AdName As String
    Private _AdsPath As String
    Private _GetString As String
    Private ReadOnly _DisName As String
End Class
End Namespace
