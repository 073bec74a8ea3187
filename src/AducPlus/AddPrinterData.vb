' Wraps one printer path and derives the print server, printer name and a display text from it by
' replacing Separators.iyw with Separators.iyv and splitting on the latter. Exists searches the
' server's domain for an object whose name is that text. Remark gives a message for one image key.
' IsDomainPrinter asks whether the server belongs to any known domain. The derived strings and
' arrays are cached on first read, and the three Is flags are plain fields.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AddPrinterData
    Public Sub New(ByVal strPrinterPath As String)
        PrinterPath = strPrinterPath
    End Sub

    Public IsChanged As Boolean
    Public IsAdded As Boolean
    Public IsRemoved As Boolean

    Private m_ToAddString As String
    Public Property ToAddString() As String
        Get
            ' Reads PrinterPath, which never returns Nothing, so the split below always gets a
            ' string.
            If m_ToAddString Is Nothing Then m_ToAddString = PrinterPath.Replace(Separators.iyw, Separators.iyv)
            Return m_ToAddString
        End Get
        Set(ByVal value As String)
            m_ToAddString = value
        End Set
    End Property

    Private m_PrintServer As String
    Public Property PrintServer() As String
        Get
            If m_PrintServer Is Nothing Then
                m_PrintServer = String.Empty
                ' Needs more than three parts. For a path of two leading separators, then server,
                ' then printer, the split gives empty, empty, server, printer: four parts, with
                ' index 2 as the server. With three or fewer parts, the result stays empty.
                If ArrSplitAddString.Length > 3 Then m_PrintServer = ArrSplitAddString(2)
            End If
            Return m_PrintServer
        End Get
        Set(ByVal value As String)
            m_PrintServer = value
        End Set
    End Property

    Private m_PrinterName As String
    Public Property PrinterName() As String
        Get
            If m_PrinterName Is Nothing Then
                m_PrinterName = String.Empty
                If ArrSplitAddString.Length > 3 Then m_PrinterName = ArrSplitAddString(3)
            End If
            Return m_PrinterName
        End Get
        Set(ByVal value As String)
            m_PrinterName = value
        End Set
    End Property

    Private m_PrinterPath As String
    Public Property PrinterPath() As String
        Get
            If m_PrinterPath Is Nothing Then m_PrinterPath = String.Empty
            Return m_PrinterPath
        End Get
        Set(ByVal value As String)
            m_PrinterPath = value
        End Set
    End Property

    Private m_Text As String
    Public Property Text() As String
        Get
            If m_Text Is Nothing Then
                m_Text = String.Empty
                ' Takes the part of the server before its first Separators.iyu and joins it to the
                ' printer name with Separators.a. For example, server parts s1 and s2 with printer
                ' p give s1, then the separator, then p.
                If ArrSplitAddString.Length > 3 Then m_Text = ArrSplitServer(0) & Separators.a & ArrSplitAddString(3)
            End If
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property

    Private m_Remark As String
    Default Public Property [Remark](ByVal strImageKey As String) As String
        Get
            ' The key is lower-cased with the current culture before comparison. For the matching
            ' key, the remark names the domain when the server's domain is found, and otherwise
            ' reports that it could not be contacted. The remark is recomputed on every read.
            If strImageKey.ToLower(CultureInfo.CurrentCulture) = SecondaryStrings.Text031 Then
                Dim sAddDomain As AddDomain = New ADDomain().GetDomainFromDnsName(PrintServer)
                If sAddDomain Is Nothing Then
                    m_Remark = InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(PrintServer)
                Else
                    m_Remark = InterfaceStrings.strFrInterfaceObjectdoesnotexistindomain(sAddDomain.DnsDomain)
                End If
            Else
                m_Remark = String.Empty
            End If
            Return m_Remark
        End Get
        Set(ByVal value As String)
            ' Nothing and the empty string both become the empty string; strImageKey plays no part
            ' when setting.
            If value = Nothing Then value = String.Empty
            m_Remark = value
        End Set
    End Property

    Private m_ArrSplitAddString() As String
    Public Property ArrSplitAddString() As String()
        Get
            If m_ArrSplitAddString Is Nothing Then
                ' Computed once from ToAddString. PrintServer, PrinterName and Text each use
                ' whichever array is present when they are first read.
                m_ArrSplitAddString = Split(ToAddString, Separators.iyv)
            End If
            Return m_ArrSplitAddString
        End Get
        Set(ByVal value As String())
            m_ArrSplitAddString = value
        End Set
    End Property

    Private m_ArrSplitServer() As String  'wordt enkel in Text-prop gebruikt
    Public Property ArrSplitServer() As String()
        Get
            If m_ArrSplitServer Is Nothing Then
                ' Needs at least three parts in ArrSplitAddString; Text reads it only after
                ' checking for more than three.
                m_ArrSplitServer = Split(ArrSplitAddString(2), Separators.iyu)
            End If
            Return m_ArrSplitServer
        End Get
        Set(ByVal value As String())
            m_ArrSplitServer = value
        End Set
    End Property

    Private m_Exists As Boolean
    Public Property Exists() As Boolean
        Get
            ' Only True is cached. False, or an unreachable domain, is tried again on each read,
            ' which repeats the directory search or writes the message to the output box again.
            If Not m_Exists Then
                Dim sAddDomain As AddDomain = New ADDomain().GetDomainFromDnsName(PrintServer)
                If sAddDomain Is Nothing Then
                    Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(PrintServer))
                Else
                    m_Exists = New ADFind(sAddDomain.LdapDom, StringTableTwo.Message11, LocalizedStrings.strFrAdName, Text, False, False).FindOneCheckExists
                End If
            End If
            Return m_Exists
        End Get
        Set(ByVal value As Boolean)
            m_Exists = value
        End Set
    End Property

    Private m_IsDomainPrinter As Boolean
    Public Property IsDomainPrinter() As Boolean
        Get
            ' Same pattern: only True sticks, so a False result means another lookup on every
            ' read.
            If Not m_IsDomainPrinter Then m_IsDomainPrinter = New ADDomain().GetFromAnyDomain(PrintServer)
            Return m_IsDomainPrinter
        End Get
        Set(ByVal value As Boolean)
            m_IsDomainPrinter = value
        End Set
    End Property
End Class
End Namespace
