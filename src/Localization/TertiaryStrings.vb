' Holds two strings, set once from StringTable on first module access.
Namespace Localization
    Friend Module TertiaryStrings
        Friend Text001 As String = StringTable.mie()
        Friend Text002 As String = StringTable.mif()
    End Module
End Namespace
