Namespace Localization
''' <summary>
''' Captions the second form's controls use by their bare names. Each text is the caption its name
''' spells out (DP: followed by a colon).
''' </summary>
Partial Module InterfaceStrings2
    Public Const strFrInterfacestoponfirstfound As String = "Stop on first found"
    Public Const strFrInterfaceresendonrerun As String = "Resend on rerun"
    Public Const strFrInterfaceListcomputersandtheircurrentlyloggedonusers As String = "List computers and their currently logged on users"
    Public Const strFrInterfaceFilteronpropertycontaining As String = "Filter on property containing"
    Public Const strFrInterfaceEnterUserName As String = "Enter user name"
    Public Const strFrInterfaceEnterProperties As String = "Enter properties"
    Public Const strFrInterfaceEnterObjectDP As String = "Enter object:"
End Module

End Namespace
