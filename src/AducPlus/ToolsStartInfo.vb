Namespace AducPlus
''' <summary>
''' The edition this build starts as. This build is the full tool (edition 1) with every tool's
''' part in it.
''' </summary>
Module ToolsStartInfo
    Public ReadOnly IsTool1 As Boolean = True
    Public ReadOnly IsTool2 As Boolean
    Public ReadOnly IsTool3 As Boolean
    Public ReadOnly IsTool4 As Boolean
    Public ReadOnly IsTool5 As Boolean
    Public ReadOnly IsTool6 As Boolean
    Public ReadOnly IsTool7 As Boolean
    Public ReadOnly IsAllTools As Boolean = True
    Public ReadOnly Property ToolsVersion As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property
    Public ReadOnly Property Tool2Version As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property
    Public ReadOnly Property ToolsReleaseDate As String
        Get
            Return IO.File.GetLastWriteTime(Reflection.Assembly.GetExecutingAssembly.Location).ToShortDateString
        End Get
    End Property
End Module
End Namespace
