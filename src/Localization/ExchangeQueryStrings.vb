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
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeRecipientisinaStateorProvince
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
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute1equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute1equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute2equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute2equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute2equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute3equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute3equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute3equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute4equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute4equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute4equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute5equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute5equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute5equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute6equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute6equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute6equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute7equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute7equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute7equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute8equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute8equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute8equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute9equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute9equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute9equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute10equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute10equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute10equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute11equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute11equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute11equalsValueE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute12equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute12equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute12equalsValueE2K10E2K7
            End Select
        End Get
    End Property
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
    Public ReadOnly Property strFrExchangeQueryNodeCustomAttribute15equalsValue() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frExchangeQueryNodeCustomAttribute15equalsValue
                Case Else : Return frExchangeQueryNodeCustomAttribute15equalsValueE2K10E2K7
            End Select
        End Get
    End Property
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
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeSecurityGroupDomainLocal
                Case Else : Return frGroupTypeSecurityGroupDomainLocalE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrGroupTypeSecurityGroupGlobal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeSecurityGroupGlobal
                Case Else : Return frGroupTypeSecurityGroupGlobalE2K10E2K7
            End Select
        End Get
    End Property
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
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupDomainLocal
                Case Else : Return frGroupTypeDistributionGroupDomainLocalE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrGroupTypeDistributionGroupGlobal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupGlobal
                Case Else : Return frGroupTypeDistributionGroupGlobalE2K10E2K7
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrGroupTypeDistributionGroupUniversal() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchAD : Return frGroupTypeDistributionGroupUniversal
                Case Else : Return frGroupTypeDistributionGroupUniversalE2K10E2K7
            End Select
        End Get
    End Property
End Module
End Namespace
