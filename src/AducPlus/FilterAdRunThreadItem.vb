' Writes one chosen logon value of a FilterAdData into its list item, selected by an identifier
' string. Each of the three writers acts only when Identifier equals its own string. It sets the
' column named by the identifier to the value and the strFrLoggedonlasttoServer column to the
' server that supplied it.
Namespace AducPlus
Public Class FilterAdRunThreadItem
    Private Thread As FilterAdData
    Private Identifier As String
    Public Sub New(ByVal sThreadData As FilterAdData)
        Thread = sThreadData
    End Sub
    Public Sub RunThreadItem(ByVal strIdentifier As String)
        Try
            Identifier = strIdentifier
            GetThreadItem()
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
    Private Sub GetThreadItem()
        WriteLastLogon()
        WriteLastLogonTimeStamp()
        WriteBothLogons()
    End Sub
    Private Sub WriteLastLogon()
        If Identifier <> Localization.LocalizedStrings.strFrLastLogon Then Exit Sub
        Thread.lItem.SetValue(Identifier, Thread.TrueLastLogon)
        Thread.lItem.SetValue(Localization.LocalizedStrings.strFrLoggedonlasttoServer, Thread.LastLogonServer)
    End Sub
    Private Sub WriteLastLogonTimeStamp()
        If Identifier <> Localization.LocalizedStrings.strFrLastLogonTimeStamp Then Exit Sub
        Thread.lItem.SetValue(Identifier, Thread.TrueLastLogonTimeStamp)
        Thread.lItem.SetValue(Localization.LocalizedStrings.strFrLoggedonlasttoServer, Thread.LastLogonTimeStampServer)
    End Sub
    Private Sub WriteBothLogons()
        If Identifier <> Localization.LocalizedStrings.strFrBothLogons Then Exit Sub
        Thread.lItem.SetValue(Identifier, Thread.TrueLastLogonBoth)
        Thread.lItem.SetValue(Localization.LocalizedStrings.strFrLoggedonlasttoServer, Thread.LastLogonBothServer)
    End Sub
End Class
End Namespace
