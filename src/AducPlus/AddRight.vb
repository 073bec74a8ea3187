Imports System.DirectoryServices
Imports System.Security.AccessControl

Namespace AducPlus
''' <summary>
''' One right as the security windows show it: its name (a HomeRightsSets key or the directory
''' name of a schema class, attribute or extended right), its display name, the object-type GUID
''' and the rights mask it stands for. Exactly one of the Is*Right flags tells which grid it
''' belongs to; the apply-to entries of the combo box set none of them.
''' </summary>
Public Class AddRight
    Public RightName As String = String.Empty
    Public DisplayName As String = String.Empty
    Public Description As String = String.Empty
    Public Guid As Guid = Guid.Empty
    Public GuidString As String = Guid.Empty.ToString
    Public ActiveDirectoryRights As ActiveDirectoryRights
    Public FileSystemRights As FileSystemRights
    Public IsGenericRight As Boolean
    Public IsClassRight As Boolean
    Public IsExtendedRight As Boolean
    Public IsPropertyRight As Boolean
    Private mStringApplyTo As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A right named in a text cell (bulk home and profile folders): the home-folder right whose
    ''' display name or key matches the text, ignoring case. Text matching none keeps only the
    ''' name and grants nothing.
    ''' </summary>
    Public Sub New(ByVal strName As String)
        RightName = strName
        DisplayName = strName
        For Each r As AddRight In Arrs.ArrHomeRights()
            If String.Compare(r.DisplayName, strName, True, Globalization.CultureInfo.CurrentCulture) = 0 OrElse
               String.Compare(r.RightName, strName, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
                RightName = r.RightName
                DisplayName = r.DisplayName
                Description = r.Description
                FileSystemRights = r.FileSystemRights
                IsGenericRight = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' An extended right read from the extended-rights container: its name, its rightsGuid text
    ''' and its display name.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal strGuid As String, ByVal strDisplayName As String)
        RightName = strName
        DisplayName = strDisplayName
        GuidString = strGuid
        Guid = New Guid(strGuid)
        IsExtendedRight = True
    End Sub

    ''' <summary>
    ''' A schema class (class right) or attribute (property right) with its schemaIDGUID. The
    ''' display name starts as the directory name; ADSchemaRight replaces it when a friendlier one
    ''' is known.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal bytGuid As Byte(), ByVal bolIsClass As Boolean, ByVal bolIsProperty As Boolean)
        RightName = strName
        DisplayName = strName
        If bytGuid IsNot Nothing Then Guid = New Guid(bytGuid)
        GuidString = Guid.ToString
        IsClassRight = bolIsClass
        IsPropertyRight = bolIsProperty
    End Sub

    ''' <summary>
    ''' An apply-to entry of the combo box: its text, and the inherited object type it stands for.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal sGuid As Guid, ByVal strDisplayName As String, ByVal strApplyTo As String)
        RightName = strName
        Guid = sGuid
        GuidString = sGuid.ToString
        DisplayName = strDisplayName
        mStringApplyTo = strApplyTo
    End Sub

    ''' <summary>
    ''' A generic file-system right (folders, home folders); the description is optional.
    ''' </summary>
    Public Sub New(ByVal strRightName As String, ByVal strDisplayName As String, ByVal sRights As FileSystemRights, Optional ByVal strDescription As String = "")
        RightName = strRightName
        DisplayName = strDisplayName
        FileSystemRights = sRights
        Description = strDescription
        IsGenericRight = True
    End Sub

    ''' <summary>
    ''' A generic directory right (grid 1 of the AD security window).
    ''' </summary>
    Public Sub New(ByVal strRightName As String, ByVal strDisplayName As String, ByVal sRights As ActiveDirectoryRights, ByVal strDescription As String)
        RightName = strRightName
        DisplayName = strDisplayName
        ActiveDirectoryRights = sRights
        Description = strDescription
        IsGenericRight = True
    End Sub

    ''' <summary>
    ''' The text of the apply-to choice. A class right applies to the objects of its class, so
    ''' without a text of its own it shows its display name.
    ''' </summary>
    Public Property StringApplyTo() As String
        Get
            If mStringApplyTo Is Nothing Then Return DisplayName
            Return mStringApplyTo
        End Get
        Set(ByVal value As String)
            mStringApplyTo = value
        End Set
    End Property

    Public Function Clone() As AddRight
        Return CType(Me.MemberwiseClone, AddRight)
    End Function

    ''' <summary>
    ''' Lists and combo boxes show the apply-to text (the display name for rights).
    ''' </summary>
    Public Overrides Function ToString() As String
        Return StringApplyTo
    End Function
End Class
End Namespace
