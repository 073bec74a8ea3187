' Builds, on demand, the list of domains offered to the user. It walks MustHaveHelper.ArrDomains,
' drops family domains, and keeps only the current root when a domain or LDAP-path restriction is
' on. The list is rebuilt on every read until the domain threads report they are finished. After
' that, the cached list is returned. Each step catches its own errors and shows them in a form, so
' a failure can leave the list partly filled.
Namespace AducPlus

#Region "Class: Domains available to user"

''' <summary>Singleton Class that maintains domains available to user</summary>
Public Class AppTrustedDomains

#Region "Variables"

    Private myArrDropDomains As ArrayList

#End Region

#Region "Properties"
    ''' <summary>Returns ArrayList</summary>
    Public ReadOnly Property ArrDropDomains As ArrayList
        Get
            AssureIsSet()
            Return myArrDropDomains
        End Get
    End Property
#End Region

#Region "Methods"

    ''' <summary>Assures myArrDropDomains is set</summary>
    Private Sub AssureIsSet()
        Try
            ' While domain threads are still running, each read builds a new list, so domains
            ' found later are picked up.
            If Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = True AndAlso
               myArrDropDomains IsNot Nothing Then Exit Sub

            myArrDropDomains = New ArrayList
            AssureFilled()
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>Fills myArrDropDomains</summary>
    Private Sub AssureFilled()
        Try
            For Each myAddDomain As AddDomain In Localization.Helpers.MustHaveHelper.ArrDomains
                AssureTrusted(myAddDomain)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>Adds a domain to myArrDropDomains when it passes the restrictions</summary>
    Private Sub AssureTrusted(myAddDomain As AddDomain)
        Try
            ' With either restriction on, the comparison is by object reference: only the exact
            ' CurrentRoot instance passes.
            If Localization.Helpers.AppHelper.SettingRestrictToDomain = True Or
               Localization.Helpers.AppHelper.SettingRestrictToLdapPath = True Then
                If Not myAddDomain Is Localization.Helpers.AppHelper.CurrentRoot Then Exit Sub
            End If

            ' Family domains are never added, whatever the restriction settings.
            If myAddDomain.IsFamily = True Then Exit Sub

            myArrDropDomains.Add(myAddDomain)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

#End Region

End Class

#End Region

End Namespace
