' Builds the app-wide AddLanguage object on the first read of Language and caches it in
' myLanguage, taking all five language settings from AppHelper. If construction throws, the error
' is shown in a form and Language returns Nothing.
Namespace AducPlus

#Region "Class: used by classes/functions that reference the language classes *and* the app-wide defined language"
''' <summary>Singleton Class that maintains Language Class</summary>
Public Class AppLanguage

#Region "Variables"

    Public myLanguage As AddLanguage

#End Region

#Region "Properties"
    ''' <summary>Property to Language</summary>
    ReadOnly Property Language As AddLanguage
        Get
            AssureIsSet()
            Return myLanguage
        End Get
    End Property

#End Region

#Region "Methods"
    ''' <summary> Assures myLanguage object exists</summary>
    Private Sub AssureIsSet()
        Try
            ' Settings are read only once, so later setting changes do not reach an object that
            ' already exists.
            If myLanguage IsNot Nothing Then Exit Sub
            myLanguage = New AddLanguage(Localization.Helpers.AppHelper.SettingLanguage,
                                         Localization.Helpers.AppHelper.SettingLanguageInterface,
                                         Localization.Helpers.AppHelper.SettingLanguageMenus,
                                         Localization.Helpers.AppHelper.SettingLanguageWmi,
                                         Localization.Helpers.AppHelper.SettingLanguageAd)
        Catch ex As Exception
            ' myLanguage stays Nothing after a failure, so the next read of Language tries to
            ' build it again.
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub
#End Region

End Class
#End Region

End Namespace
