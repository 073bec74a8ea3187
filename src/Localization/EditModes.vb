Namespace Localization
Partial Module EditModes
    Friend Const HelpEditing As Boolean = False
    Friend Const TutorialEditing As Boolean = False
End Module

End Namespace
