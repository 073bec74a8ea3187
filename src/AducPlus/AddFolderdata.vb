' Pairs a folder path with an image key and can produce a new copy of itself or a one-line text
' form.
Imports Localization

Namespace AducPlus
Public Class AddFolderdata
    Public Sub New(ByVal strFolderPath As String, ByVal strImageKey As String)
        FolderPath = strFolderPath
        ImageKey = strImageKey
    End Sub

    Private mFolderPath As String = String.Empty
    Public Property FolderPath As String
        Get
            Return mFolderPath
        End Get
        Set(value As String)
            mFolderPath = value
        End Set
    End Property

    Private mImageKey As String = String.Empty
    Public Property ImageKey As String
        Get
            Return mImageKey
        End Get
        Set(value As String)
            mImageKey = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows any inherited RetArray and returns a new instance holding the same two strings,
    ''' typed as Object.
    ''' </summary>
    Public Shadows Function RetArray() As Object
        Return New AddFolderdata(FolderPath, ImageKey)
    End Function

    Public Overrides Function ToString() As String
        ' Example: path P and key K give P, FieldSeparator, K.
        Return FolderPath & Separators.FieldSeparator & ImageKey
    End Function

End Class
End Namespace
