Namespace Localization
Partial Module AttributeNames
End Module

End Namespace
