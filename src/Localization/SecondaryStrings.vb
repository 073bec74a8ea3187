' Exposes thirty-four strings as module fields, each set from its own parameterless StringTable
' method. Module fields are shared, so all initializers run once, in declaration order, on the
' first access to any member. An exception from one StringTable call then surfaces as a type
' initialization error. The fields are not ReadOnly, so other code in the assembly can replace a
' value later.
Namespace Localization
    Friend Module SecondaryStrings
        ''' <summary>
        ''' Fields map in order to StringTable calls, Text001 to mig through Text034 to mjn, with no
        ''' gaps.
        ''' </summary>
        Friend Text001 As String = StringTable.mig()
        Friend Text002 As String = StringTable.mih()
        Friend Text003 As String = StringTable.mii()
        Friend Text004 As String = StringTable.mij()
        Friend Text005 As String = StringTable.mik()
        Friend Text006 As String = StringTable.mil()
        Friend Text007 As String = StringTable.mim()
        Friend Text008 As String = StringTable.min()
        Friend Text009 As String = StringTable.mio()
        Friend Text010 As String = StringTable.mip()
        Friend Text011 As String = StringTable.miq()
        Friend Text012 As String = StringTable.mir()
        Friend Text013 As String = StringTable.mis()
        Friend Text014 As String = StringTable.mit()
        Friend Text015 As String = StringTable.miu()
        Friend Text016 As String = StringTable.miv()
        Friend Text017 As String = StringTable.miw()
        Friend Text018 As String = StringTable.mix()
        Friend Text019 As String = StringTable.miy()
        Friend Text020 As String = StringTable.miz()
        Friend Text021 As String = StringTable.mja()
        Friend Text022 As String = StringTable.mjb()
        Friend Text023 As String = StringTable.mjc()
        Friend Text024 As String = StringTable.mjd()
        Friend Text025 As String = StringTable.mje()
        Friend Text026 As String = StringTable.mjf()
        Friend Text027 As String = StringTable.mjg()
        Friend Text028 As String = StringTable.mjh()
        Friend Text029 As String = StringTable.mji()
        Friend Text030 As String = StringTable.mjj()
        Friend Text031 As String = StringTable.mjk()
        Friend Text032 As String = StringTable.mjl()
        Friend Text033 As String = StringTable.mjm()
        ''' <summary>
        ''' Initialized last, so its StringTable call runs only after the thirty-three above have
        ''' returned.
        ''' </summary>
        Friend Text034 As String = StringTable.mjn()
    End Module
End Namespace
