Namespace Localization
Partial Module AppInitVar
    Friend Const locvarAllowDrag As String = "locvarAllowDrag"
    Friend Const locvarAllowDragTutorial As String = "locvarAllowDragTutorial"
End Module

End Namespace
