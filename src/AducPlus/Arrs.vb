' Builds fixed lists of values and pairs numeric WMI return codes with localized message strings.
' Each shared function creates and fills a new ArrayList on every call. No state is shared and no
' call order is needed, and a caller can change a returned list without affecting later calls.
' Three functions cover service, process and share return codes, and the others list languages,
' property names, listbox classes, help items, boolean choices, properties to show and group
' types. Only ArrGroupTypes takes an argument, and it shortens its list according to the domain's
' type.
Namespace AducPlus

    Partial Public Class Arrs

#Region "Arr wmi services err codes"
        ''' <summary>
        ''' arr wmi service error codes
        ''' </summary>
        Public Shared Function ArrWmiServiceErrCodes() As ArrayList
            ' The entries go in ascending order from 0 to 24 with no gaps, so each entry's
            ' position in the list equals its code; for example, index 7 holds code 7.
            Dim arr As New ArrayList()


            ' Keep new codes in sequence at the end, because inserting one out of order or
            ' skipping a number breaks the match between position and code.
            arr.Add(New AddWmiErrCodes(0, Localization.WmiErrorStrings.strFrWmiSuccess))
            arr.Add(New AddWmiErrCodes(1, Localization.WmiErrorStrings.strFrWmiNotSupported))
            arr.Add(New AddWmiErrCodes(2, Localization.WmiErrorStrings.strFrWmiAccessDenied))
            arr.Add(New AddWmiErrCodes(3, Localization.WmiErrorStrings.strFrWmiDependentServicesRunning))
            arr.Add(New AddWmiErrCodes(4, Localization.WmiErrorStrings.strFrWmiInvalidServiceControl))
            arr.Add(New AddWmiErrCodes(5, Localization.WmiErrorStrings.strFrWmiServiceCannotAcceptControl))
            arr.Add(New AddWmiErrCodes(6, Localization.WmiErrorStrings.strFrWmiServiceNotActive))
            arr.Add(New AddWmiErrCodes(7, Localization.WmiErrorStrings.strFrWmiServiceRequestTimeout))
            arr.Add(New AddWmiErrCodes(8, Localization.WmiErrorStrings.strFrWmiUnknownFailure))
            arr.Add(New AddWmiErrCodes(9, Localization.WmiErrorStrings.strFrWmiPathNotFound))
            arr.Add(New AddWmiErrCodes(10, Localization.WmiErrorStrings.strFrWmiServiceAlreadyRunning))
            arr.Add(New AddWmiErrCodes(11, Localization.WmiErrorStrings.strFrWmiServiceDatabaseLocked))
            arr.Add(New AddWmiErrCodes(12, Localization.WmiErrorStrings.strFrWmiServiceDependencyDeleted))
            arr.Add(New AddWmiErrCodes(13, Localization.WmiErrorStrings.strFrWmiServiceDependencyFailure))
            arr.Add(New AddWmiErrCodes(14, Localization.WmiErrorStrings.strFrWmiServiceDisabled))
            arr.Add(New AddWmiErrCodes(15, Localization.WmiErrorStrings.strFrWmiServiceLogonFailure))
            arr.Add(New AddWmiErrCodes(16, Localization.WmiErrorStrings.strFrWmiServiceMarkedForDeletion))
            arr.Add(New AddWmiErrCodes(17, Localization.WmiErrorStrings.strFrWmiServiceNoThread))
            arr.Add(New AddWmiErrCodes(18, Localization.WmiErrorStrings.strFrWmiStatusCircularDependency))
            arr.Add(New AddWmiErrCodes(19, Localization.WmiErrorStrings.strFrWmiStatusDuplicateName))
            arr.Add(New AddWmiErrCodes(20, Localization.WmiErrorStrings.strFrWmiStatusInvalidName))
            arr.Add(New AddWmiErrCodes(21, Localization.WmiErrorStrings.strFrWmiStatusInvalidParameter))
            arr.Add(New AddWmiErrCodes(22, Localization.WmiErrorStrings.strFrWmiStatusInvalidServiceAccount))
            arr.Add(New AddWmiErrCodes(23, Localization.WmiErrorStrings.strFrWmiStatusServiceExists))
            arr.Add(New AddWmiErrCodes(24, Localization.WmiErrorStrings.strFrWmiServiceAlreadyPaused))

            Return arr
        End Function
#End Region

#Region "arr wmi proccess err codes"
        ''' <summary>
        ''' arr wmi proccess err codes
        ''' </summary>
        Public Shared Function ArrWmiProcessErrCodes() As ArrayList
            ' Unlike the service list, these codes are sparse (0, 2, 3, 8, 9, 21), so position
            ' does not equal code. For example, index 2 holds code 3, so a lookup has to match on
            ' the code value.
            Dim arr As New ArrayList()

            arr.Add(New AddWmiErrCodes(0, Localization.WmiErrorStrings.strFrWmiSuccess))
            arr.Add(New AddWmiErrCodes(2, Localization.WmiErrorStrings.strFrWmiAccessDenied))
            ' Code 3 means insufficient privilege here, while the same number means dependent
            ' services are running in the service list. The right list therefore depends on which
            ' kind of WMI operation returned the code.
            arr.Add(New AddWmiErrCodes(3, Localization.WmiErrorStrings.strFrWmiInsufficientPrivilege))
            arr.Add(New AddWmiErrCodes(8, Localization.WmiErrorStrings.strFrWmiUnknownFailure))
            arr.Add(New AddWmiErrCodes(9, Localization.WmiErrorStrings.strFrWmiPathNotFound))
            arr.Add(New AddWmiErrCodes(21, Localization.WmiErrorStrings.strFrWmiStatusInvalidParameter))

            Return arr
        End Function
#End Region

#Region "arr wmi share err codes"
        ''' <summary>
        ''' arr wmi share err codes
        ''' </summary>
        Public Shared Function ArrWmiShareErrCodes() As ArrayList
            ' Like the process list, these codes are sparse, and positions do not match codes.
            Dim arr As New ArrayList()

            arr.Add(New AddWmiErrCodes(0, Localization.WmiErrorStrings.strFrWmiSuccess))
            arr.Add(New AddWmiErrCodes(2, Localization.WmiErrorStrings.strFrWmiAccessDenied))
            arr.Add(New AddWmiErrCodes(3, Localization.WmiErrorStrings.strFrWmiInsufficientPrivilege))
            arr.Add(New AddWmiErrCodes(8, Localization.WmiErrorStrings.strFrWmiUnknownFailure))
            ' Codes 9 and 10 mean different things here than in the service list (invalid name and
            ' invalid level, not path not found and service already running). The same number can
            ' therefore carry a different meaning in each list.
            arr.Add(New AddWmiErrCodes(9, Localization.WmiErrorStrings.strFrWmiInvalidName))
            arr.Add(New AddWmiErrCodes(10, Localization.WmiErrorStrings.strFrWmiInvalidLevel))
            arr.Add(New AddWmiErrCodes(21, Localization.WmiErrorStrings.strFrWmiStatusInvalidParameter))
            ' Codes 22 to 24 also differ from the service list, which uses those numbers for
            ' invalid service account, service exists and already paused.
            arr.Add(New AddWmiErrCodes(22, Localization.WmiErrorStrings.strFrWmiDuplicateShare))
            arr.Add(New AddWmiErrCodes(23, Localization.WmiErrorStrings.strFrWmiRedirectedPath))
            arr.Add(New AddWmiErrCodes(24, Localization.WmiErrorStrings.strFrWmiUnknownDeviceOrDirectory))

            Return arr
        End Function
#End Region

#Region " Arr Languages "

        ''' <summary>
        ''' set arr languages
        ''' </summary>
        Public Shared Function ArrLanguages() As ArrayList
            ' The list has two entries, wrapped as AddLanguage objects in the order given.
            Dim arr As New ArrayList()
            arr.Add(New AddLanguage(AppStrings.LanguageStrings.FirstLanguage))
            arr.Add(New AddLanguage(AppStrings.LanguageStrings.SecondLanguage))

            Return arr
        End Function
#End Region

#Region "Arr Domain Properties"
        ''' <summary>
        ''' arr domain 
        ''' </summary>
        Public Shared Function ArrDomainProps() As ArrayList
            ' This uses the same five strings in the same order as ArrAdMemberShip. Here, though,
            ' each element is the PropName value of a temporary AddProp, not the AddProp itself.
            Dim arr As New ArrayList()
            ' Only PropName is kept, and the AddProp object is dropped after it is read, so code
            ' reading this list must not cast its elements to AddProp.
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAdMembers).PropName)
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAdMemberOf).PropName)
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom).PropName)
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept).PropName)
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrSendonbehalf).PropName)
            Return arr
        End Function
#End Region

#Region "Arr Ad MemberShip"
        ''' <summary>
        ''' arr ad membership 
        ''' </summary>
        Public Shared Function ArrAdMemberShip() As ArrayList
            ' The elements are the AddProp objects themselves, not their PropName values as in
            ' ArrDomainProps, so code reading the two lists must cast their elements differently.
            Dim arr As New ArrayList()
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAdMembers))
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(Localization.LocalizedStrings.strFrSendonbehalf))
            Return arr
        End Function
#End Region

#Region "Arr Listbox Classes"
        ''' <summary>
        ''' arr listbox classes
        ''' </summary>
        Public Shared Function ArrListboxClasses() As ArrayList
            Dim arr As New ArrayList()

            ' The first three arguments are the same empty values in all three entries, so the
            ' entries differ only by the class string in the last argument.
            arr.Add(New AddRight(String.Empty, Guid.Empty, String.Empty, AppStrings.ClassStrings.ListboxClass1))
            arr.Add(New AddRight(String.Empty, Guid.Empty, String.Empty, AppStrings.ClassStrings.ListboxClass2))
            arr.Add(New AddRight(String.Empty, Guid.Empty, String.Empty, AppStrings.ClassStrings.ListboxClass3))

            Return arr
        End Function
#End Region

#Region "Arr Help"
        ''' <summary>
        ''' arr help
        ''' </summary>
        Public Shared Function ArrHelp() As ArrayList
            Dim arr As New ArrayList()

            ' Each help entry pairs a property string with two link strings. The first entry
            ' passes the same link for both, and the second passes two different ones.
            arr.Add(New AddHelp(AppStrings.PropStrings.HelpItem1, AppStrings.LinkStrings.Link1, AppStrings.LinkStrings.Link1))
            arr.Add(New AddHelp(AppStrings.PropStrings.HelpItem2, AppStrings.LinkStrings.Link2, AppStrings.LinkStrings.Link3))
            Return arr
        End Function

#End Region

#Region "Arr Boolean"


        ''' <summary>
        ''' arr boolean
        ''' </summary>
        Public Shared Function ArrBoolean() As ArrayList
            ' The list has two AddProp entries built from the constant boolean strings, in the
            ' order given.
            Dim arr As New ArrayList()

            arr.Add(New AddProp(AppStrings.ConstStrings.BooleanValue1))
            arr.Add(New AddProp(AppStrings.ConstStrings.BooleanValue2))
            Return arr
        End Function
#End Region

#Region "Arr Show Props"
        ''' <summary>
        ''' arr show props
        ''' </summary>
        Public Shared Function ArrShowProps() As ArrayList
            ' The thirteen entries are stored as plain strings, not wrapped in objects, and they
            ' stay in order from ShowProp1 to ShowProp13.
            Dim arr As New ArrayList()

            arr.Add(AppStrings.PropStrings.ShowProp1)
            arr.Add(AppStrings.PropStrings.ShowProp2)
            arr.Add(AppStrings.PropStrings.ShowProp3)
            arr.Add(AppStrings.PropStrings.ShowProp4)
            arr.Add(AppStrings.PropStrings.ShowProp5)
            arr.Add(AppStrings.PropStrings.ShowProp6)
            arr.Add(AppStrings.PropStrings.ShowProp7)
            arr.Add(AppStrings.PropStrings.ShowProp8)
            arr.Add(AppStrings.PropStrings.ShowProp9)
            arr.Add(AppStrings.PropStrings.ShowProp10)
            arr.Add(AppStrings.PropStrings.ShowProp11)
            arr.Add(AppStrings.PropStrings.ShowProp12)
            arr.Add(AppStrings.PropStrings.ShowProp13)
            Return arr
        End Function
#End Region

#Region "Arr Group Types"
        ''' <summary>
        ''' arr group types
        ''' </summary>
        Public Shared Function ArrGroupTypes(sAddDomain As AddDomain) As ArrayList
            ' If sAddDomain is Nothing, reading DomainType below throws a NullReferenceException,
            ' because nothing checks for it first.
            Dim arr As New ArrayList()

            ' The comparison uses the VB = operator on strings, so whether it ignores case follows
            ' the project's Option Compare setting. When it matches, the list holds only the
            ' global security group type.
            If sAddDomain.DomainType = AppStrings.ConstStrings.RestrictedDomainType Then
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal)
            Else
                ' For any other domain type there are six entries, one for each of the security
                ' and distribution kinds crossed with domain local, global and universal scope.
                ' Security types come first.
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal)
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal)
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal)
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal)
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal)
                arr.Add(Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal)
            End If

            ' The result has one entry for the restricted type and six otherwise.
            Return arr
        End Function
#End Region


    End Class

End Namespace
