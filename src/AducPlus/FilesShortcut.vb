Imports System.IO

Namespace AducPlus
Public Class FilesShortcut

    Dim strShortcutLocation As String
    Dim strTargetFilePath As String
    Dim strWorkingDirectory As String
    Dim strShortcutNameAndLinkExt As String
    Dim objWSShell As Object
    ''' <summary>
    ''' fills file's settings
    ''' </summary>
    ''' <param name="strLocation">folder where we want the file to be</param>
    ''' <param name="strTargetPath">the path to the applcation</param>
    ''' <param name="strWorkingDirectory">where did shortcut gets run</param>
    ''' <param name="strLinkName">name of shortcut file</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strLocation As String, ByVal strTargetPath As String, ByVal strWorkingDirectory As String, ByVal strLinkName As String)
        ' If the shell object cannot be created, the error comes from New, not from Create.
        objWSShell = CreateObject(Localization.WmiAdsiNames.WScriptShellProgId, "")
        strShortcutLocation = strLocation
        strTargetFilePath = strTargetPath
        Me.strWorkingDirectory = strWorkingDirectory
        strShortcutNameAndLinkExt = strLinkName
    End Sub
    ''' <summary>
    ''' create shortcut and puts settings to it
    ''' </summary>
    ''' <param name="strCommandline">parameters dialed in command line</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Create(ByVal strCommandline As String) As Boolean
        Try
            ' The shortcut path is location, separator, then the name including its extension;
            ' nothing is written until Save.
            Dim objNewShortcut As Object = objWSShell.CreateShortcut(strShortcutLocation & Localization.Separators.PathSeparator & strShortcutNameAndLinkExt)
            objNewShortcut.TargetPath = strTargetFilePath
            objNewShortcut.WindowStyle = 4
            objNewShortcut.Hotkey = Localization.SecondaryStrings2.ShortcutHotkey
            objNewShortcut.WorkingDirectory = strWorkingDirectory
            objNewShortcut.Arguments = strCommandline
            ' The target path is expanded so the icon points to a concrete file.
            objNewShortcut.IconLocation = objWSShell.ExpandEnvironmentStrings(strTargetFilePath)

            objNewShortcut.Save()
            objNewShortcut = Nothing
            ' True is returned only after Save succeeds; otherwise the default False is returned.
            Create = True
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try

    End Function

End Class
End Namespace
