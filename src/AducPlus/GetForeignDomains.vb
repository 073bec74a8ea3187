' Collects the known domains whose forest differs from a given domain's forest and returns them
' through the class's default property.
Namespace AducPlus
Public Class GetForeignDomains

    Dim arrForeign As ArrayList
    Dim thisDomain As AddDomain
    Default Public ReadOnly Property ArrDomains(ByVal sDomain As AddDomain) As ArrayList
        Get
            'Fills arrForeign with the domains outside the forest of sDomain
            'Returns arrForeign

            thisDomain = sDomain

            FillDomains()

            Return arrForeign

        End Get
    End Property

    Private Sub FillDomains()
        ' The list is built only once per instance, so later reads return it unchanged even when
        ' called with a different sDomain.
        If Not arrForeign Is Nothing Then
            Exit Sub
        End If

        arrForeign = New ArrayList

        DoDomains()
    End Sub

    Private Sub DoDomains()
        Try
            For Each domn As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                DoDomain(domn)
            Next

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
            Exit Sub
        End Try
    End Sub
    Private Sub DoDomain(ByVal sArrDom As AddDomain)
        Try
            ' With either restriction setting on, every domain is skipped and the list stays
            ' empty.
            If Localization.Helpers.AppHelper.SettingRestrictToDomain Or Localization.Helpers.AppHelper.SettingRestrictToLdapPath Then
                Exit Sub
            End If

            ' Forests are compared by exact ForestAdsPath string, so sDomain itself and any domain
            ' sharing its forest path are left out.
            If sArrDom.ForestAdsPath = thisDomain.ForestAdsPath Then
                Exit Sub
            End If

            arrForeign.Add(sArrDom)
        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
            Exit Sub
        End Try
    End Sub

End Class
End Namespace
