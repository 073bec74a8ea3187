Namespace Localization
    Module StringTableOne2
        ' Name of the font the lists, grids and print-outs are drawn with.
        Friend Value As String = "Microsoft Sans Serif"
    End Module

    ''' <summary>
    ''' Names the program hands to WMI, ADSI and the resources: WMI method, parameter and property
    ''' names, ADSI method and attribute names, ProgIds, a resource key, and the format of a ranged
    ''' attribute read ({0} attribute, {1} first and {2} last value index).
    ''' </summary>
    Module StringTableTwo2
        Friend Text01 As String = "GetSecurityDescriptor"
        Friend Text02 As String = "Descriptor"
        Friend Text03 As String = "DACL"
        Friend Text04 As String = "AccessMask"
        Friend Text05 As String = "AceFlags"
        Friend Text06 As String = "AceType"
        Friend Text07 As String = "Trustee"
        Friend Text08 As String = "ChangeStartMode"
        Friend Text09 As String = "Delete"
        Friend Text10 As String = "StartService"
        Friend TextA As String = "StopService"
        Friend TextB As String = "ResumeService"
        Friend TextC As String = "SetPriority"
        Friend TextD As String = "GetOwner"
        Friend TextE As String = "Create"
        Friend TextF As String = "Add"
        Friend TextG As String = "sIDHistory"
        Friend TextH As String = "WScript.Shell"
        Friend TextI As String = "$this.Icon"
        Friend TextCapA As String = "PauseService"
        Friend TextCapB As String = "Terminate"
        Friend TextCapC As String = "AttachDebugger"
        Friend TextCapD As String = "GetOwnerSid"
        Friend TextCapE As String = "Change"
        Friend TextCapF As String = "Remove"
        Friend TextCapG As String = "DSUtils.ClonePrincipal"
        Friend TextCapH As String = "Usar assistente avançado"
        Friend TextCapI As String = "{0};range={1}-{2}"
    End Module

    ''' <summary>
    ''' These fields are set when the module is first used, in the order they are written. A
    ''' DirectCast fails if a call returns something other than a String, and the whole module then
    ''' cannot be used.
    ''' </summary>
    Module StringTableThree
        Friend Text01 As String = DirectCast(StringTable.kcg(), String)
        Friend Text02 As String = DirectCast(StringTable.kch(), String)
        Friend Text03 As String = DirectCast(StringTable.kci(), String)
        Friend Text04 As String = DirectCast(StringTable.kcj(), String)
        Friend Text05 As String = DirectCast(StringTable.kck(), String)
        Friend Text06 As String = DirectCast(StringTable.kcl(), String)
        Friend Text07 As String = DirectCast(StringTable.kcm(), String)
        Friend Text08 As String = DirectCast(StringTable.kcn(), String)
        Friend Text09 As String = DirectCast(StringTable.kco(), String)
        Friend Text10 As String = DirectCast(StringTable.kcp(), String)
        Friend TextA As String = DirectCast(StringTable.kcq(), String)
        Friend TextCapA As String = DirectCast(StringTable.kcr(), String)
        Friend TextB As String = DirectCast(StringTable.kcs(), String)
        Friend TextCapB As String = DirectCast(StringTable.kct(), String)
        Friend TextC As String = DirectCast(StringTable.kcu(), String)
        Friend TextCapC As String = DirectCast(StringTable.kcv(), String)
        Friend TextD As String = DirectCast(StringTable.kcw(), String)
        Friend TextCapD As String = DirectCast(StringTable.kcx(), String)
        Friend TextE As String = DirectCast(StringTable.kcy(), String)
    End Module
End Namespace
