Namespace Localization
Partial Module ApplyToNames
    Friend Const AccessRightOne As String = "AccessRightOne"
    Friend Const AccessRightTwo As String = "AccessRightTwo"
    Friend Const ChildObjectsOnly As String = "ChildObjectsOnly"
    Friend Const DescendantObjects As String = "DescendantObjects"
    Friend Const ManagerRightOne As String = "ManagerRightOne"
    Friend Const ManagerRightTwo As String = "ManagerRightTwo"
    Friend Const strAccess As String = "strAccess"
    Friend Const strAccessAlt As String = "strAccessAlt"
    Friend Const strAppliesTo As String = "strAppliesTo"
    Friend Const strAppliesTo1 As String = "strAppliesTo1"
    Friend Const strAppliesTo2 As String = "strAppliesTo2"
    Friend Const strAppliesTo3 As String = "strAppliesTo3"
    Friend Const strFrComboFolder As String = "strFrComboFolder"
    Friend Const strPrincipal As String = "strPrincipal"
    Friend Const strRights As String = "strRights"
    Friend Const ThisObjectAndChildObjects As String = "ThisObjectAndChildObjects"
    Friend Const ThisObjectAndDescendants As String = "ThisObjectAndDescendants"
    Friend Const ThisObjectOnly As String = "ThisObjectOnly"
End Module

End Namespace
