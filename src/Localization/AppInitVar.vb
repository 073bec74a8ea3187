Namespace Localization
Partial Module AppInitVar
    Friend Const locvarAllowDrag As Boolean = True
    Friend Const locvarAllowDragTutorial As Boolean = True
End Module

End Namespace
