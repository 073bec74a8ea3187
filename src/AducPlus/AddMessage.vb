' Bundles an event log message with its EventLogEntryType and event ID. The constructor adds
' LanguageString to the end of the message. LanguageString is built on first read from a space,
' Labels.m, the current application language and its four flags joined by Separators.iyv. Each
' message therefore carries the language settings that were in effect when it was created.
Imports Localization

Namespace AducPlus
 Public Class AddMessage
      Public Sub New(ByVal sMessage As String, ByVal sEventType As System.Diagnostics.EventLogEntryType, ByVal sEventID As Integer)
          ' LanguageString is read here during construction, so Helpers.AppHelper.Language must
          ' not be Nothing at that point or the getter throws.
          Message = sMessage & LanguageString
          EventType = sEventType
          EventID = sEventID
      End Sub


     Private m_Message As String
     Public Property Message() As String
         Get
             Return m_Message
         End Get
         Set(ByVal value As String)
             m_Message = value
         End Set
     End Property

     Private m_LanguageString As String
     Public Property LanguageString() As String
         Get
             ' Built once per instance; a value assigned through the setter before construction
             ' ends is not possible, so the first build always happens in the constructor.
             If m_LanguageString Is Nothing Then
                 m_LanguageString = StringResources2.SingleSpace & Labels.m & Helpers.AppHelper.Language.Language & Separators.iyv & Helpers.AppHelper.Language.IsInterface.ToString & Separators.iyv & _
                 Helpers.AppHelper.Language.IsMenus.ToString & Separators.iyv & Helpers.AppHelper.Language.IsWmi.ToString & Separators.iyv & Helpers.AppHelper.Language.IsAd.ToString
             End If
             Return m_LanguageString
         End Get
         Set(ByVal value As String)
             m_LanguageString = value
         End Set
     End Property

     Private m_EventType As System.Diagnostics.EventLogEntryType
     Public Property EventType() As System.Diagnostics.EventLogEntryType
         Get
             Return m_EventType
         End Get
         Set(ByVal value As System.Diagnostics.EventLogEntryType)
             m_EventType = value
         End Set
     End Property

     Private m_EventID As Integer
     Public Property EventID() As Integer
         Get
             Return m_EventID
         End Get
         Set(ByVal value As Integer)
             m_EventID = value
         End Set
     End Property

 End Class
End Namespace
