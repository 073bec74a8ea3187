Namespace Localization
Partial Module ApplyToNames
    Friend Const AccessRightOne As String = "WriteProperty"
    Friend Const AccessRightTwo As String = "ExtendedRight"
    Friend Const ChildObjectsOnly As String = "Child objects only"
    Friend Const DescendantObjects As String = "All descendant objects"
    Friend Const ManagerRightOne As String = "WriteProperty"
    Friend Const ManagerRightTwo As String = "Self"
    Friend Const strAccess As String = "Access"
    Friend Const strAccessAlt As String = "Type"
    Friend Const strAppliesTo As String = "AppliesTo"
    Friend Const strAppliesTo1 As String = "Apply to"
    Friend Const strAppliesTo2 As String = "Applies to"
    Friend Const strAppliesTo3 As String = "InheritanceType"
    Friend Const strFrComboFolder As String = "This folder only"
    Friend Const strPrincipal As String = "Principal"
    Friend Const strRights As String = "Rights"
    Friend Const ThisObjectAndChildObjects As String = ThisObjectAndDescendants
    Friend Const ThisObjectAndDescendants As String = "This object and all descendant objects"
    Friend Const ThisObjectOnly As String = "This object only"
End Module

End Namespace
