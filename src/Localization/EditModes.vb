Namespace Localization
Partial Module EditModes
    Friend Const HelpEditing As String = "HelpEditing"
    Friend Const TutorialEditing As String = "TutorialEditing"
End Module

End Namespace
