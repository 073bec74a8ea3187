Imports Localization

Namespace AducPlus
''' <summary>
''' класс  выводит сообщение в MessageBOX или в OutputBox, в зависимости от его настройки
''' </summary>
Public Class Message

    Private m_FormSecond As FormSecond
    Private m_IsMessagebox As Boolean

    Public Sub New(sForm As FormSecond, sIsMessagebox As Boolean)
        m_FormSecond = sForm
        m_IsMessagebox = sIsMessagebox
    End Sub

    ''' <summary>
    ''' Only one of the two calls acts, chosen by m_IsMessagebox, which is fixed in the constructor.
    ''' </summary>
    Public Sub Show(strMessage As String)
        ShowMessageboxx(strMessage)
        ShowOutputBox(strMessage)
    End Sub

    Private Sub ShowMessageboxx(sMessage As String)
        If Not m_IsMessagebox Then Exit Sub
        Dim AskClass = New MessageAsker(m_FormSecond)
        AskClass.AskMessageBox(sMessage, StringResources.LocalizedText01)
    End Sub

    ' выводит строку в OutputBox
    Private Sub ShowOutputBox(sMessage As String)
        If m_IsMessagebox Then Exit Sub
        Dim WriteOutput_ = New WriteOutput()
        WriteOutput_.WriteToOutputBox(sMessage)
    End Sub

End Class
End Namespace
