Imports AducPlus
Imports Localization

Namespace AducPlus
''' <summary>
''' Opens a saved XML permission report, either in the current ACL form or in a new form.
''' </summary>
Public Class OpenXMLtoTreeview

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Open XML To Treeview"
    ''' <summary>
    ''' Both loaders run after one dialog. Each checks the form type and returns early when it does
    ''' not match.
    ''' </summary>
    Public Sub OpenFile()

        If Not Me._getOpenAndSaveType() Then
            Exit Sub
        End If

        Me._openAcls()
        Me._openAdAcls()
    End Sub

    Public Sub LoadAdFile()
        If Not Me._getOpenAndSaveType() Then
            Exit Sub
        End If

        'Call the Active Directory XML open with the XML file opened by the user:
        Me._openXmlFileInAdStructure()
    End Sub

    Public Sub LoadFsFile()
        If Not Me._getOpenAndSaveType() Then
            Exit Sub
        End If

        'Call the FileSystem XML open with the XML file opened by the user:
        Me._openXmlFileInFsStructure()
    End Sub

    Private Sub _openXmlFileInFsStructure()

        'Call the FileSystem XML sender with the XML file open by the user:
        Me._secondForm.FileName = Me._sharedFile.XmlOpenDialog.FileName
        ' The chosen path is set on this form's FileName before the new form is created from this
        ' form.
        Dim xmlOTTV As New FormSecond(Me._secondForm)
        xmlOTTV.BuildForm(PrimaryStrings.Text247)
    End Sub

    'Open XML into the Treeview opened by frmGetAdAcls:
    Private Sub _openXmlFileInAdStructure()

        'Call the Active Directory XML sender with the XML file open by the user:
        Me._secondForm.FileName = Me._sharedFile.XmlOpenDialog.FileName
        Dim xmlOTTV As New FormSecond(Me._secondForm)
        xmlOTTV.BuildForm(PrimaryStrings.Text248)
    End Sub

    Private Sub _openAcls()

        If Not Me._secondForm.FormType.IsGetFsAcls Then Exit Sub

        'Open .xml file with the form GetFileSystemAccessControlLists:
        Me._secondForm.FormGetFileSystemAcls.LoadFromXml(Me._sharedFile.XmlOpenDialog.FileName)
    End Sub

    Private Sub _openAdAcls()

        If Not Me._secondForm.FormType.IsGetAdAcls Then Exit Sub

        'Open .xml file with the form Get Active Directory ACLs:
        Me._secondForm.FormGetActiveDirectoryAcls.LoadFromXml(Me._sharedFile.XmlOpenDialog.FileName)
    End Sub

    ''' <summary>
    ''' True only when the user pressed OK and a file name is set.
    ''' </summary>
    Private Function _getOpenAndSaveType() As Boolean

        If Me._sharedFile.XmlOpenDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            ' In a Boolean function Nothing converts to False, so a cancelled dialog stops the
            ' caller the same way an empty name does.
            Return Nothing
        End If

        If Me._sharedFile.XmlOpenDialog.FileName Is String.Empty Then
            Return False
        End If

        Return True
    End Function
#End Region
End Class
End Namespace
