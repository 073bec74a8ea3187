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
    ''' These fields are set when the module is first used, in the order they are written.
    ''' </summary>
    Module StringTableThree
        Friend Text01 As String = StringTable.kcg()
        Friend Text02 As String = StringTable.kch()
        Friend Text03 As String = StringTable.kci()
        Friend Text04 As String = StringTable.kcj()
        Friend Text05 As String = StringTable.kck()
        Friend Text06 As String = StringTable.kcl()
        Friend Text07 As String = StringTable.kcm()
        Friend Text08 As String = StringTable.kcn()
        Friend Text09 As String = StringTable.kco()
        Friend Text10 As String = StringTable.kcp()
        Friend TextA As String = StringTable.kcq()
        Friend TextCapA As String = StringTable.kcr()
        Friend TextB As String = StringTable.kcs()
        Friend TextCapB As String = StringTable.kct()
        Friend TextC As String = StringTable.kcu()
        Friend TextCapC As String = StringTable.kcv()
        Friend TextD As String = StringTable.kcw()
        Friend TextCapD As String = StringTable.kcx()
        Friend TextE As String = StringTable.kcy()
    End Module
End Namespace
