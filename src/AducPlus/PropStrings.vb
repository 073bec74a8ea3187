Namespace AducPlus.AppStrings
Partial Module PropStrings
    Friend ReadOnly Property HelpItem1 As String = Localization.StringTableTwo.Message71
    Friend ReadOnly Property HelpItem2 As String = Localization.StringTableTwo.Message72
    Friend ReadOnly Property ShowProp1 As String = Localization.StringTableTwo.Message02
    Friend ReadOnly Property ShowProp10 As String = Localization.StringTableTwo.Message07
    Friend ReadOnly Property ShowProp11 As String = Localization.StringTableTwo.Message40
    Friend ReadOnly Property ShowProp12 As String = Localization.StringTableTwo.Message22
    Friend ReadOnly Property ShowProp13 As String = Localization.StringTableTwo.Message63
    Friend ReadOnly Property ShowProp2 As String = Localization.StringTableTwo.Message04
    Friend ReadOnly Property ShowProp3 As String = Localization.StringTableTwo.Message03
    Friend ReadOnly Property ShowProp4 As String = Localization.StringTableTwo.Message05
    Friend ReadOnly Property ShowProp5 As String = Localization.StringTableTwo.Message06
    Friend ReadOnly Property ShowProp6 As String = Localization.StringTableTwo.Message10
    Friend ReadOnly Property ShowProp7 As String = Localization.StringTableTwo.Message09
    Friend ReadOnly Property ShowProp8 As String = Localization.StringTableTwo.Message11
    Friend ReadOnly Property ShowProp9 As String = Localization.StringTableTwo.Message08
End Module

End Namespace
