Namespace AducPlus.AppStrings
Partial Module LanguageStrings
    Friend ReadOnly Property FirstLanguage As String = Localization.TertiaryStrings.Text001
    Friend ReadOnly Property SecondLanguage As String = Localization.TertiaryStrings.Text002
End Module

End Namespace
