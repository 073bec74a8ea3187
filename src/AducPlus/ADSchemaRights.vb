' Collects the schema objects under a directory container into two AddRight lists sorted by
' display name: one of class rights and one of property rights. On the first read of either
' RetSchema or RetProperty, each child entry is wrapped in ADSchemaRight. Its RetRight builds the
' AddRight from the child's name and schema GUID bytes, then looks up a display name in
' Arrs.ArrADDisplayName. Conn and each child are disposed after that one pass, and both properties
' afterwards return the same cached lists.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class ADSchemaRights
    Public AdsPath As String
    Public Conn As DirectoryEntry

    Private arrSchema As New ArrayList
    Private arrProperty As New ArrayList

    Private bolHasRun As Boolean
    Public Sub New(ByVal strAdsPath As String)
        AdsPath = strAdsPath
        Conn = GetBinded(strAdsPath)
    End Sub
    Public ReadOnly Property RetSchema() As ArrayList
        Get
            ReturnSchemaAndSort()
            Return arrSchema
        End Get
    End Property
    Public ReadOnly Property RetProperty() As ArrayList
        Get
            ReturnSchemaAndSort()
            Return arrProperty
        End Get
    End Property

    ''' <summary>
    ''' The flag is set before the work runs, so a failure during enumeration is not retried and the
    ''' lists keep whatever was added before it.
    ''' </summary>
    Private Sub ReturnSchemaAndSort()
        If bolHasRun Then Return
        bolHasRun = True
        ReturnSchema()
        SortSchema()
    End Sub
    Private Sub SortSchema()
        Try
            arrSchema.Sort(New AddRightDisplayNameComparer(SortOrder.Ascending))
            arrProperty.Sort(New AddRightDisplayNameComparer(SortOrder.Ascending))
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
    End Sub

    Private Sub ReturnSchema()
        Try
            For Each Child As DirectoryEntry In Conn.Children
                RetSchemaRight(Child)
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConn(Conn)
        End Try
    End Sub
    Private Sub RetSchemaRight(ByVal Child As DirectoryEntry)
        Try
            AddToArrays(New ADSchemaRight(Child).RetRight)
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConn(Child)
        End Try
    End Sub
    ''' <summary>
    ''' A right flagged both as class and as property lands in both lists. Nothing, which is
    ''' returned for children that are neither, is skipped.
    ''' </summary>
    Private Sub AddToArrays(ByVal Right As AddRight)
        If Right Is Nothing Then Exit Sub
        AddToArraySchema(Right)
        RetSchemaRight(Right)
    End Sub
    Private Sub AddToArraySchema(ByVal Right As AddRight)
        If Not (Right.IsClassRight) Then Exit Sub
        arrSchema.Add(Right)
    End Sub
    ''' <summary>
    ''' Overload of the DirectoryEntry version, chosen by the AddRight argument type. It adds
    ''' property rights to arrProperty.
    ''' </summary>
    Private Sub RetSchemaRight(ByVal Right As AddRight)
        If Not (Right.IsPropertyRight) Then Exit Sub
        arrProperty.Add(Right)
    End Sub

    Private Function GetBinded(ByVal strAdsPath As String) As DirectoryEntry
        Dim x As DirectoryEntry = Nothing
        Try
            x = New DirectoryEntry(strAdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
        Return x
    End Function

    Private Sub CloseConn(ByVal Conn As DirectoryEntry)
        If Conn IsNot Nothing Then Conn.Close()
        If Conn IsNot Nothing Then Conn.Dispose()
    End Sub

End Class

''' <summary>
''' Turns one schema child entry into an AddRight. It decides between class and property by
''' comparing the lowercased schema class name with StringTableTwo.Message55 and
''' StringTableTwo.Message29.
''' </summary>
Public Class ADSchemaRight
    Public Child As DirectoryEntry

    Private AddRight As AddRight

    Private strName As String
    Private strSchemaClassName As String


    Public Sub New(ByVal sChild As DirectoryEntry)
        Child = sChild
    End Sub
    Public ReadOnly Property RetRight() As AddRight
        Get
            ' If the child is neither class nor property, AddRight stays Nothing and every later
            ' read runs GetInfo again.
            If AddRight Is Nothing Then GetInfo()
            Return AddRight
        End Get
    End Property
#Region "OverLoads"
    Private Sub GetInfo()
        Try
            If Not (IsClass) AndAlso Not (IsProperty) Then Exit Sub

            ' Order matters: GetDispName creates AddRight, which GetName then reads and updates.
            GetDispName()
            GetName()
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try

    End Sub

    Private Sub GetDispName()
        AddRight = New AddRight(Name, CType(Child.Properties(New AddProp(LocalizedStrings.strFrSchemaGUID).PropName).Value, Byte()), IsClass, IsProperty)
    End Sub

    Private Sub GetName()
        Dim DispName As AddDisplayName
        For Each DispName In Arrs.ArrADDisplayName()
            ' Case-insensitive match on the right name. The first match sets DisplayName and
            ' stops; with no match, the display name is left as the AddRight constructor set it.
            If AddRight.RightName.ToLower(Globalization.CultureInfo.CurrentCulture) = DispName.Name.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                AddRight.DisplayName = DispName.DisplayName
                Exit Sub
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Cached after the first read. Every occurrence of either prefix form is removed from the
    ''' child's relative name.
    ''' </summary>
    Private ReadOnly Property Name() As String
        Get
            If strName Is Nothing Then
                strName = Child.Name
                strName = strName.Replace(StringResources2.CnPrefix, String.Empty)
                strName = strName.Replace(StringResources2.CnPrefixLower, String.Empty)
            End If
            Return strName
        End Get
    End Property
    Private ReadOnly Property SchemaClassName() As String
        Get
            If strSchemaClassName Is Nothing Then strSchemaClassName = Child.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture)
            Return strSchemaClassName
        End Get
    End Property

    Private ReadOnly Property IsClass() As Boolean
        Get
            Return SchemaClassName = StringTableTwo.Message55
        End Get
    End Property

    Private ReadOnly Property IsProperty() As Boolean
        Get
            Return SchemaClassName = StringTableTwo.Message29
        End Get
    End Property

End Class
End Namespace
