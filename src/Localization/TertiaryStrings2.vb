Namespace Localization
''' <summary>
''' Type names. NTAccountTypeName names the account type a security identifier is translated to.
''' </summary>
Module TertiaryStrings2
    Friend Const NTAccountTypeName As String = "System.Security.Principal.NTAccount"
End Module

End Namespace
