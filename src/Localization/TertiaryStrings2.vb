Namespace Localization
''' <summary>
''' Numbered type names. TertiarySlot01 is the account type a security identifier is translated to.
''' </summary>
Module TertiaryStrings2
    Friend Const TertiarySlot01 As String = "System.Security.Principal.NTAccount"
End Module

End Namespace
