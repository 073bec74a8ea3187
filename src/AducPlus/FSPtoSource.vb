Namespace AducPlus
''' <summary>
''' Create a user-readable name for AD objects. Find the name for SIDs that it is know do not exist in the source domain. Given the SID of a
''' previously known foreign principle in a trusted domain return an SID from the trusting domain.
''' (This often presents differently as "unknown SID", "unknown account", or an unrecognizable SID in program dialog boxes.)
''' retains AddDomain object of "trusting" object
''' </summary>
''' <remarks></remarks>
Public Class FSPtoSource
    ''' <summary>
    ''' Create a user-readable name for AD objects. Find the name for SIDs that it is know do not exist in the source domain. Given the SID of a
    ''' previously known foreign principle in a trusted domain return an SID from the trusting domain.
    ''' (This often presents differently as "unknown SID", "unknown account", or an unrecognizable SID in program dialog boxes.)
    ''' </summary>
    ''' <param name="sAdName">SID of listed object</param>
    ''' <param name="sFSPDomain">Domain that the FSP is trusting and should know the account</param>
    ''' <remarks></remarks>
    Public Sub New(sAdName As String, sFSPDomain As AddDomain)
        Me.adName = sAdName
        Me.fspDomain = sFSPDomain
    End Sub
    ''' <summary>
    ''' Find the name of the object.
    ''' </summary>
    ''' <returns>Returns the friendly name of the account.</returns>
    Public Function RetSourceAdName() As String
        ' Each call repeats the chain, but found names and domains are cached, so only lookups
        ' that failed before query again.
        GetSourceAd()
        
        Return sourceAdName
    End Function

    ''' <summary>
    ''' Returns the domain in which an FSP object was originally created and is now trusting.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RetDomain() As AddDomain
        GetSourceAd()
        Return Domain
    End Function
    Private adName As String
    Private fspDomain As AddDomain
    Private sourceAdName As String
    ''' <summary>
    ''' Checks run from cheapest to most costly and stop at the first that sets sourceAdName; a
    ''' False from each (Return Nothing) moves on. On an exception the error is shown and
    ''' sourceAdName keeps its earlier value, which is Nothing on the first call.
    ''' </summary>
    Private Sub GetSourceAd()
        Try
            If ReturnNameAsKnown() Then Return
            If ReturnNameAsListed() Then Return
            If ReturnNameDeleted() Then Return
            If ReturnNameAsFirstFSP() Then Return
            ReturnNameAsNothing()
        Catch ex As Exception
            Dim shterr As New ErrControl(ex)
            shterr.FormErCon()
        End Try
    End Sub
    Private Function ReturnNameAsKnown() As Boolean
        'return NAME for well known objects in every domain
        If NameAsKnown Is Nothing Then Return Nothing
        sourceAdName = NameAsKnown
        ' A well-known SID is matched whole rather than by domain SID, so the FSP's own domain is
        ' reported.
        Domain = fspDomain
        Return True
    End Function
    Private Function ReturnNameAsListed() As Boolean
        ' Nothing here also means no domain matched, since the lookup is skipped then.
        If Name Is Nothing Then Return Nothing
        sourceAdName = Domain.DomainName & Localization.Separators.iyw & Name
        Return True
    End Function
    Private Function ReturnNameDeleted() As Boolean
        'return appended name (OBJECT_ADSI) for deleted accounts
        Dim arrNameParts() As String
        'first add the pop name
        If NameDeleted Is Nothing Then Return Nothing
        ' Only the text before the first separator is kept as the name.
        arrNameParts = Split(NameDeleted, Localization.StringTable.vqt())
        Dim strName As String = arrNameParts(0)
        sourceAdName = Domain.DomainName & Localization.Separators.iyw & strName & Arrs.ArrFSPmessages()(1).ToString
        Return True
    End Function
    Private Function ReturnNameAsFirstFSP() As Boolean
        ' Reached only when a domain matched but neither the live nor the deleted search found the
        ' SID.
        If Domain Is Nothing Then Return Nothing
        'SID is not directly known. Tag as a foreign security principle. At this point, it should never be returned.
        sourceAdName = Domain.DomainName & Localization.Separators.iyw & adName & Arrs.ArrFSPmessages()(0).ToString
        Return True
    End Function
    Private Sub ReturnNameAsNothing()
        'SID is not found in the any domain. Change it into an Object. Deleted objects will not show type or groups.
        sourceAdName = adName & Arrs.ArrFSPmessages()(2).ToString
    End Sub
    Private domainCache As AddDomain
    Private Property Domain() As AddDomain
        'gets the domain core of adName
        Get
            ' Only a match is cached; when no domain matches, every access scans ArrDomains again.
            If domainCache Is Nothing Then
                For Each d As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                    ' The first domain whose SID appears anywhere in adName, ignoring case, wins.
                    If adName.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(d.SID.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then
                        domainCache = d
                        Exit For
                    End If
                Next
            End If
            Return domainCache
        End Get
        Set(ByVal value As AddDomain)
            domainCache = value
        End Set
    End Property
    Private knownName As String
    Private ReadOnly Property NameAsKnown() As String
        'gets the name of well known objects
        Get
            ' A miss is not cached, so each call without a match rescans the list.
            If knownName Is Nothing Then
                For Each d As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
                    If adName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = d.SID.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        knownName = d.PopName
                        Exit For
                    End If
                Next
            End If
            Return knownName
        End Get
    End Property
    Private listedName As String
    Private ReadOnly Property Name() As String
        'gets the AdName
        Get
            If listedName Is Nothing Then
                If Not Domain Is Nothing Then
                    listedName = New ADFind(Domain.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, adName).FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                End If
            End If
            Return listedName
        End Get
    End Property
    Private deletedName As String
    Private ReadOnly Property NameDeleted() As String
        'AD Deleted
        Get
            If deletedName Is Nothing Then
                If Not Domain Is Nothing Then
                    ' The extra arguments make this search look at deleted objects, which the
                    ' search above does not.
                    deletedName = New ADFind(Domain.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, adName, True, False).FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                End If
            End If
            Return deletedName
        End Get
    End Property
End Class
End Namespace
