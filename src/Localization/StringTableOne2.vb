Namespace Localization
    Module FontNames
        ' Name of the font the lists, grids and print-outs are drawn with.
        Friend ListFont As String = "Microsoft Sans Serif"
    End Module

    ''' <summary>
    ''' Names the program hands to WMI, ADSI and the resources: WMI method, parameter and property
    ''' names, ADSI method and attribute names, ProgIds, a resource key, and the format of a ranged
    ''' attribute read ({0} attribute, {1} first and {2} last value index).
    ''' </summary>
    Module WmiAdsiNames
        Friend GetSecurityDescriptorMethod As String = "GetSecurityDescriptor"
        Friend DescriptorParameter As String = "Descriptor"
        Friend DaclProperty As String = "DACL"
        Friend AccessMaskProperty As String = "AccessMask"
        Friend AceFlagsProperty As String = "AceFlags"
        Friend AceTypeProperty As String = "AceType"
        Friend TrusteeProperty As String = "Trustee"
        Friend ChangeStartModeMethod As String = "ChangeStartMode"
        Friend DeleteMethod As String = "Delete"
        Friend StartServiceMethod As String = "StartService"
        Friend StopServiceMethod As String = "StopService"
        Friend ResumeServiceMethod As String = "ResumeService"
        Friend SetPriorityMethod As String = "SetPriority"
        Friend GetOwnerMethod As String = "GetOwner"
        Friend CreateMethod As String = "Create"
        Friend AddMethod As String = "Add"
        Friend SidHistoryAttribute As String = "sIDHistory"
        Friend WScriptShellProgId As String = "WScript.Shell"
        Friend IconResourceKey As String = "$this.Icon"
        Friend PauseServiceMethod As String = "PauseService"
        Friend TerminateMethod As String = "Terminate"
        Friend AttachDebuggerMethod As String = "AttachDebugger"
        Friend GetOwnerSidMethod As String = "GetOwnerSid"
        Friend ChangeMethod As String = "Change"
        Friend RemoveMethod As String = "Remove"
        Friend ClonePrincipalProgId As String = "DSUtils.ClonePrincipal"
        Friend TextCapH As String = "Usar assistente avançado"
        Friend RangedAttributeFormat As String = "{0};range={1}-{2}"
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
