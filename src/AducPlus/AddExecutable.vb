Imports Localization

Namespace AducPlus
Public Class AddExecutable
    ''' <summary>
    ''' The path is stored as given. Exists checks it; Load does not.
    ''' </summary>
    Public Sub New(ByVal sFilePath As String)
        strFilePath = sFilePath
    End Sub

    Private strFilePath As String
    ''' <summary>
    ''' Starts the application with the given command-line.
    ''' </summary>
    ''' <param name="strCommandLine">Commandline arguments.</param>
    Public Sub Load(ByVal strCommandLine As String)
        ' In theory, Process.Start("filename") should work - we don't need the .exe
        ' extension, but for some reason it only works on certain machines and Windows
        ' versions. So here we use the long-winded but always-successful approach and 
        ' give the exe file in the ProcessStartInfo.FileName attribute, and the args in the
        ' ProcessStartInfo.Arguments attribute.
        Try
            Dim startInfo As New System.Diagnostics.ProcessStartInfo
            startInfo.FileName = strFilePath
            startInfo.Arguments = strCommandLine
            System.Diagnostics.Process.Start(startInfo)
        Catch ex As Exception
            ' Start failures are reported here and not rethrown, so callers cannot tell whether
            ' the program started.
            Dim iErr As New ErrControl(ex)
            iErr.FormErCon()
        End Try
    End Sub

    Private mExists As Boolean
    Private Sub CheckExists()
        ' mExists only ever turns True, so once the file was found, Exists keeps returning True.
        If Not Helpers.FilesHelper.FileExists(strFilePath) Then Exit Sub
        mExists = True
    End Sub

    Public ReadOnly Property Exists As Boolean
        Get
            CheckExists()
            Return mExists
        End Get
    End Property
End Class
End Namespace
