' Checks address text against a configured pattern, and sends an HTML mail with one attachment
' through SMTP. SendMail builds its message and client lazily through private properties. The
' constructor sets the sender, and Send adds the recipient, subject, body and attachment, stores
' the host, then sends. Failures go to ErrControl, and Send then returns False.
Imports System.Net.Mail
Imports Localization

Namespace AducPlus
Public Class CheckMailAddress

    Public MailAddress As String
    Public Sub New(ByVal sMailAddress As String)
        Me.MailAddress = sMailAddress
    End Sub
    ''' <summary>
    ''' Returns False for Nothing and for a non-matching address, because the function then falls
    ''' through without an explicit Return.
    ''' </summary>
    Public Function IsOk() As Boolean
        If Not IsNothing(Me.MailAddress) Then
            If System.Text.RegularExpressions.Regex.IsMatch(Me.MailAddress, StringResources2.EmailPattern) Then
                Return True
            End If
        End If
    End Function

End Class

Public Class SendMail
    Private strMailSmtp As String

    Public Sub New(ByVal strFromAddress As String)
        Me.Message.From = New MailAddress(strFromAddress)
    End Sub

    Public Function Send(ByVal strSmtpHost As String, ByVal strToAddress As String, ByVal strSubject As String, ByVal strBody As String, ByVal strFilePath As String) As Boolean
        Try
            'add
            Me.strMailSmtp = strSmtpHost
            ' The message is cached per instance, so repeated Send calls add more recipients and
            ' attachments to those already present.
            Me.Message.To.Add(New MailAddress(strToAddress))
            Me.Message.Subject = strSubject
            Me.Message.Body = strBody
            Me.Message.Attachments.Add(New Attachment(strFilePath))

            'send
            Me.Smtp.Send(Me.Message)

            'ok
            Return True
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Function

    Private m_objMailMessage As MailMessage
    Private ReadOnly Property Message() As MailMessage
        Get
            If Me.m_objMailMessage Is Nothing Then
                Me.m_objMailMessage = New MailMessage
                Me.m_objMailMessage.IsBodyHtml = True
                Me.m_objMailMessage.Priority = MailPriority.Normal
            End If
            Return Me.m_objMailMessage
        End Get
    End Property
    Private m_objSmtpClient As SmtpClient
    Private ReadOnly Property Smtp() As SmtpClient
        Get
            If Me.m_objSmtpClient Is Nothing Then
                Me.m_objSmtpClient = New SmtpClient
            End If
            ' Host is refreshed on every read, so it uses the value Send stored just before
            ' sending.
            Me.m_objSmtpClient.Host = Me.strMailSmtp
            Return Me.m_objSmtpClient
        End Get
    End Property

End Class
End Namespace
