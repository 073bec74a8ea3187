Namespace Localization
''' <summary>
''' Titles of the share forms and the message shown when a share was not created.
''' </summary>
Module ShareFormTexts
    Friend Function FormNewShareOn(ByVal strFolder As String) As String
        If Helpers.AppHelper.IsDutchInterface Then Return "Nieuwe share op " & strFolder
        Return "New share on " & strFolder
    End Function
    Friend Function FormNewShareOnSubs(ByVal strFolder As String) As String
        If Helpers.AppHelper.IsDutchInterface Then Return "Nieuwe shares op de submappen van " & strFolder
        Return "New shares on the subfolders of " & strFolder
    End Function
    Friend Function FormChangeShareOn(ByVal strShare As String) As String
        If Helpers.AppHelper.IsDutchInterface Then Return "Share wijzigen: " & strShare
        Return "Change share: " & strShare
    End Function
    Friend Function FormDeleteShareOnSubs(ByVal strFolder As String) As String
        If Helpers.AppHelper.IsDutchInterface Then Return "Shares verwijderen op de submappen van " & strFolder
        Return "Delete shares on the subfolders of " & strFolder
    End Function
    ''' <summary>
    ''' The account of a share permission was not found, so the share was not created.
    ''' </summary>
    Friend Function FormMessageNoShareCreated(ByVal strAdName As String, ByVal strDnsDomain As String, ByVal strShare As String,
                                              ByVal strFolder As String, ByVal strLocalPath As String, ByVal strComputer As String) As String
        If Helpers.AppHelper.IsDutchInterface Then
            Return strAdName & " is niet gevonden in domein " & strDnsDomain & ". De share " & strShare & " op computer " & strComputer &
                   " voor map " & strFolder & " (" & strLocalPath & ") is niet aangemaakt."
        End If
        Return strAdName & " was not found in domain " & strDnsDomain & ". The share " & strShare & " on computer " & strComputer &
               " for folder " & strFolder & " (" & strLocalPath & ") has not been created."
    End Function
End Module

End Namespace
