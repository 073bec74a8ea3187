' Supplies the text labels for Exchange query conditions and Active Directory group types in two
' languages, choosing one each time a label is read, based on Helpers.AppHelper.IsDutchAD. Two
' modules, ExchangeQueryStrings and GroupTypeStrings, pair each Public read-only property with two
' Friend constants: a Dutch text with no suffix and an English text ending in E2K10E2K7. Callers
' read the properties, and the constants are reached through them. The only state here is those
' constants, so a result depends only on the flag's value at the moment of the read.
Namespace Localization
''' <summary>
''' Every property in this module returns one of two strings, chosen by Helpers.AppHelper.IsDutchAD
''' at the moment the property is read. Nothing is cached here, so if that flag changes, the next
''' read reflects it. Because this is a Module, its members are shared and can be called without the
''' module name.
''' </summary>
Module ExchangeQueryStrings
    ''' <summary>
    ''' This property covers the region condition. The same two-branch shape repeats for department,
    ''' company and each custom attribute below.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeRecipientisinaStateorProvince() As String
        Get
            ' Select Case True runs the first Case whose expression equals True. When IsDutchAD is
            ' True, the member without the suffix is returned. Case Else returns the E2K10E2K7
            ' member for every other value. Any condition added later must go above Case Else, or
            ' it will never be reached.
            Select Case True
                ' With IsDutchAD True, this getter returns "Ontvanger bevindt zich in een staat of
                ' provincie". With it False, it returns "Recipient is in a State or Province".
                ' Both come from the Friend constants at the end of the module.
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeRecipientisinaStateorProvince
                ' Case Else, not a Case False, catches every result that is not True, so the
                ' English label is the default whenever the flag is not True.
                Case Else : Return frExchangeQueryNodeRecipientisinaStateorProvinceE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This property covers the department condition. It follows the same IsDutchAD test as the
    ''' region property.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeRecipientisinaDepartment() As String
        Get
            ' Each read tests the flag again, so two reads of this property taken before and after
            ' a change to IsDutchAD return different languages. A caller comparing labels should
            ' read once and keep the result.
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeRecipientisinaDepartment
                Case Else : Return frExchangeQueryNodeRecipientisinaDepartmentE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This property covers the company condition. It follows the same IsDutchAD test as the region
    ''' property.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeRecipientisinaCompany() As String
        Get
            ' The result is always one of two non-empty literals, so this getter, like every
            ' property in both modules, never yields Nothing or an empty string.
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeRecipientisinaCompany
                Case Else : Return frExchangeQueryNodeRecipientisinaCompanyE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Custom attributes 1 to 15 each have their own property. A new attribute needs both a plain
    ''' backing member and an E2K10E2K7 one, because a missing name stops the module from compiling.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute1equalsValue() As String
        Get
            ' With IsDutchAD False, this returns "Custom Attribute 1 equals Value". Attribute 2
            ' returns the same text with 2 in place of 1.
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute1equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute1equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Apart from the digit in its name and in its two constant names, this property matches
    ''' attribute 1. Copying one to add another attribute means renaming both constants, or the new
    ''' property returns the old attribute's labels.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute2equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute2equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute2equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchAD True, this returns "Aangepast kenmerk 3 is gelijk aan waarde".
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute3equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute3equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute3equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property name, its two constants and both label texts all carry the same number, here 4.
    ''' Keeping them matched is the only link between an attribute number and its label.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute4equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute4equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute4equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' There is one fixed property for each attribute from 1 to 15 and no lookup by number, so a
    ''' number outside that range has no label in this module.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute5equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute5equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute5equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The choice is made inside the getter, not when the module loads, so a change to IsDutchAD
    ''' after start-up still takes effect on the next read of attribute 6.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute6equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute6equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute6equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Select Case True compares IsDutchAD with True once per read. Nothing is remembered between
    ''' reads of attribute 7.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute7equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute7equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute7equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The labels are compile-time constants, so changing the wording for attribute 8 needs a
    ''' rebuild. Nothing here reads a label from a resource or a setting at run time.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute8equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute8equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute8equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' For attribute 9, flag False gives "Custom Attribute 9 equals Value" and flag True gives
    ''' "Aangepast kenmerk 9 is gelijk aan waarde".
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute9equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute9equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute9equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' From attribute 10 on, the labels have two digits. A substring search for "Custom Attribute
    ''' 1" matches the labels of attributes 10 to 15 as well as attribute 1, while comparing the
    ''' whole string does not.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute10equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute10equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute10equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property is ReadOnly with no setter, so callers cannot replace the label for attribute
    ''' 11. Only the flag or the constants change what is returned.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute11equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute11equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute11equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A label read while IsDutchAD was True, such as "Aangepast kenmerk 12 is gelijk aan waarde",
    ''' never equals the one read while it was False. A stored label therefore matches a fresh read
    ''' only under the same flag value.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute12equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute12equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute12equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Friend constants behind this property are visible to the rest of the assembly, so code
    ''' there can skip the flag by naming frExchangeQueryNodeCustomAttribute13equalsValue directly.
    ''' Code outside the assembly reaches them only through this property.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute13equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute13equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute13equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute14equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute14equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute14equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Attribute 15 is the last one. A 16th would need a new property and both constants, laid out
    ''' like the pairs at the end of the module.
    ''' </summary>
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute15equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute15equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute15equalsValueE2K10E2K7
            End Select
        End Get
    End Property

    ' Condition names of the Exchange query builder, as the directory language names them
    ' (plain) and as Exchange 2007 and 2010 name them (E2K10E2K7).
    Friend Const frExchangeQueryNodeRecipientisinaStateorProvince As String = "Ontvanger bevindt zich in een staat of provincie"
    ''' <summary>
    ''' The plain and suffixed constants sit in adjacent pairs whose names differ only by the
    ''' suffix. Swapping the two names in a getter would show Dutch text when the flag is False.
    ''' </summary>
    Friend Const frExchangeQueryNodeRecipientisinaStateorProvinceE2K10E2K7 As String = "Recipient is in a State or Province"
    Friend Const frExchangeQueryNodeRecipientisinaDepartment As String = "Ontvanger bevindt zich in een afdeling"
    Friend Const frExchangeQueryNodeRecipientisinaDepartmentE2K10E2K7 As String = "Recipient is in a Department"
    Friend Const frExchangeQueryNodeRecipientisinaCompany As String = "Ontvanger bevindt zich in een bedrijf"
    Friend Const frExchangeQueryNodeRecipientisinaCompanyE2K10E2K7 As String = "Recipient is in a Company"
    Friend Const frExchangeQueryNodeCustomAttribute1equalsValue As String = "Aangepast kenmerk 1 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute1equalsValueE2K10E2K7 As String = "Custom Attribute 1 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute2equalsValue As String = "Aangepast kenmerk 2 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute2equalsValueE2K10E2K7 As String = "Custom Attribute 2 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute3equalsValue As String = "Aangepast kenmerk 3 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute3equalsValueE2K10E2K7 As String = "Custom Attribute 3 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute4equalsValue As String = "Aangepast kenmerk 4 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute4equalsValueE2K10E2K7 As String = "Custom Attribute 4 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute5equalsValue As String = "Aangepast kenmerk 5 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute5equalsValueE2K10E2K7 As String = "Custom Attribute 5 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute6equalsValue As String = "Aangepast kenmerk 6 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute6equalsValueE2K10E2K7 As String = "Custom Attribute 6 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute7equalsValue As String = "Aangepast kenmerk 7 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute7equalsValueE2K10E2K7 As String = "Custom Attribute 7 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute8equalsValue As String = "Aangepast kenmerk 8 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute8equalsValueE2K10E2K7 As String = "Custom Attribute 8 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute9equalsValue As String = "Aangepast kenmerk 9 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute9equalsValueE2K10E2K7 As String = "Custom Attribute 9 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute10equalsValue As String = "Aangepast kenmerk 10 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute10equalsValueE2K10E2K7 As String = "Custom Attribute 10 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute11equalsValue As String = "Aangepast kenmerk 11 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute11equalsValueE2K10E2K7 As String = "Custom Attribute 11 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute12equalsValue As String = "Aangepast kenmerk 12 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute12equalsValueE2K10E2K7 As String = "Custom Attribute 12 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute13equalsValue As String = "Aangepast kenmerk 13 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute13equalsValueE2K10E2K7 As String = "Custom Attribute 13 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute14equalsValue As String = "Aangepast kenmerk 14 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute14equalsValueE2K10E2K7 As String = "Custom Attribute 14 equals Value"
    Friend Const frExchangeQueryNodeCustomAttribute15equalsValue As String = "Aangepast kenmerk 15 is gelijk aan waarde"
    Friend Const frExchangeQueryNodeCustomAttribute15equalsValueE2K10E2K7 As String = "Custom Attribute 15 equals Value"
End Module
''' <summary>
''' This module uses the same selection rule as ExchangeQueryStrings. It covers the three group
''' scopes, first for security groups and then for distribution groups.
''' </summary>
Module GroupTypeStrings
    ''' <summary>
    ''' These are the security group scopes: domain local, global and universal.
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeSecurityGroupDomainLocal() As String
        Get
            ' This uses the same selection as the query strings: with IsDutchAD True it returns
            ' "Beveiligingsgroep - Lokaal domein", otherwise "Security Group - Domain Local".
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeSecurityGroupDomainLocal
                Case Else : Return frGroupTypeSecurityGroupDomainLocalE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In both languages, each group label is a kind, then space, hyphen, space, then a scope.
    ''' Splitting "Security Group - Global" on " - " gives "Security Group" and "Global".
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeSecurityGroupGlobal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeSecurityGroupGlobal
                Case Else : Return frGroupTypeSecurityGroupGlobalE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The scope word differs by language ("Universeel" against "Universal"), so matching on the
    ''' scope part works only against labels read under the same flag value.
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeSecurityGroupUniversal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeSecurityGroupUniversal
                Case Else : Return frGroupTypeSecurityGroupUniversalE2K10E2K7
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The distribution group scopes repeat the three security scopes in the same order. Each scope
    ''' still has its own pair of backing members.
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeDistributionGroupDomainLocal() As String
        Get
            ' Only the kind part separates this from the security domain local label. Dutch uses
            ' "Distributiegroep" in place of "Beveiligingsgroep", and English uses "Distribution
            ' Group" in place of "Security Group".
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupDomainLocal
                Case Else : Return frGroupTypeDistributionGroupDomainLocalE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The scope part "Globaal" or "Global" is the same as in the security global label, so the
    ''' scope text alone cannot tell a distribution group from a security group.
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeDistributionGroupGlobal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupGlobal
                Case Else : Return frGroupTypeDistributionGroupGlobalE2K10E2K7
            End Select
        End Get
    End Property
    ''' <summary>
    ''' With IsDutchAD True, this gives "Distributiegroep - Universeel". With it False, it gives
    ''' "Distribution Group - Universal".
    ''' </summary>
    Public ReadOnly Property strFrGroupTypeDistributionGroupUniversal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupUniversal
                Case Else : Return frGroupTypeDistributionGroupUniversalE2K10E2K7
            End Select
        End Get
    End Property

    ' Group type names, as the directory language names them (plain) and in English (E2K10E2K7).
    Friend Const frGroupTypeSecurityGroupDomainLocal As String = "Beveiligingsgroep - Lokaal domein"
    ''' <summary>
    ''' The English group labels also carry the E2K10E2K7 suffix, so both modules follow one naming
    ''' rule: the suffix marks English and no suffix marks Dutch.
    ''' </summary>
    Friend Const frGroupTypeSecurityGroupDomainLocalE2K10E2K7 As String = "Security Group - Domain Local"
    Friend Const frGroupTypeSecurityGroupGlobal As String = "Beveiligingsgroep - Globaal"
    Friend Const frGroupTypeSecurityGroupGlobalE2K10E2K7 As String = "Security Group - Global"
    Friend Const frGroupTypeSecurityGroupUniversal As String = "Beveiligingsgroep - Universeel"
    Friend Const frGroupTypeSecurityGroupUniversalE2K10E2K7 As String = "Security Group - Universal"
    ''' <summary>
    ''' The distribution constants follow the security ones in the same scope order as their
    ''' properties above.
    ''' </summary>
    Friend Const frGroupTypeDistributionGroupDomainLocal As String = "Distributiegroep - Lokaal domein"
    Friend Const frGroupTypeDistributionGroupDomainLocalE2K10E2K7 As String = "Distribution Group - Domain Local"
    Friend Const frGroupTypeDistributionGroupGlobal As String = "Distributiegroep - Globaal"
    Friend Const frGroupTypeDistributionGroupGlobalE2K10E2K7 As String = "Distribution Group - Global"
    Friend Const frGroupTypeDistributionGroupUniversal As String = "Distributiegroep - Universeel"
    Friend Const frGroupTypeDistributionGroupUniversalE2K10E2K7 As String = "Distribution Group - Universal"
End Module
End Namespace
