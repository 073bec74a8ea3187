Namespace Localization
''' <summary>
''' Window kinds that code names by purpose rather than by key. Each returns the current value of
''' the PrimaryStrings key that opens that kind of window, so BuildType matches it like any other key.
''' </summary>
Friend Module FormTypes
    ''' <summary>The properties window of a profile group (ProfileAndProps).</summary>
    Friend ReadOnly Property Profile As String
        Get
            Return PrimaryStrings.Text036
        End Get
    End Property
    ''' <summary>The members of a group, opened to add users to a profile (MembershipADAndMember).</summary>
    Friend ReadOnly Property AddUsers As String
        Get
            Return PrimaryStrings.Text226
        End Get
    End Property
End Module
End Namespace
