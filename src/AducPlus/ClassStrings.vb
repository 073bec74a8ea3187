Namespace AducPlus.AppStrings
Partial Module ClassStrings
    Friend ReadOnly Property ListboxClass1 As String = Localization.ApplyToNames.ThisObjectOnly
    Friend ReadOnly Property ListboxClass2 As String = Localization.ApplyToNames.ThisObjectAndDescendants
    Friend ReadOnly Property ListboxClass3 As String = Localization.ApplyToNames.ChildObjectsOnly
End Module

End Namespace
