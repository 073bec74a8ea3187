' Describes one directory property (display name, identifier and TypeCode) together with the
' values entered for it, and turns those values into filter text. Constructors either take the
' fields directly, copy another instance, or look the entry up in the shared Arrs.ArrAllProps
' registry by identifier or by PropName. ArrNewValues feeds three computed properties,
' LdapCondition, ExchangeCondition and MetaDataCondition, each rebuilt on every read. In each of
' them a single value gives one term, several values are joined, and an empty list yields Nothing.
' ExchangeCondition and MetaDataCondition also read ExchangeQueryName and
' ExchangeQueryMetadataName, which the node-text constructor sets.
Imports Localization

Namespace AducPlus
Public Class AddProp

    Public WIN32Name As String = String.Empty
    Public WmiString As String = String.Empty
    Public NodeText As String = String.Empty
    Private _PropName As String
    Private _Identifier As String
    ''' <summary>
    ''' A _Type left at its default TypeCode.Empty is read back as TypeCode.String by the Type
    ''' getter.
    ''' </summary>
    Private _Type As TypeCode
    Public IsWIN32 As Boolean
    Public ExchangeQueryName As String
    Public ExchangeQueryMetadataName As String

#Region "Construtor"
    Public Sub New()
        Me._PropName = String.Empty
        Me._Identifier = String.Empty
        Me._Type = TypeCode.String
    End Sub
    ''' <summary>
    ''' Copies PropName and Type from the first registry entry whose identifier equals
    ''' strIdentifier. With no match, the identifier doubles as PropName and the type is String. Any
    ''' exception is shown through ErrControl, and the fields keep whatever had been assigned before
    ''' it.
    ''' </summary>
    Public Sub New(ByVal strIdentifier As String)
        Try
            Dim arr As AddProp
            For Each arr In Arrs.ArrAllProps
                If strIdentifier = arr._Identifier Then
                    Me._PropName = arr._PropName
                    Me._Identifier = arr._Identifier
                    Me._Type = arr._Type
                    Exit Sub
                End If
            Next
            Me._PropName = strIdentifier
            Me._Identifier = strIdentifier
            Me._Type = TypeCode.String
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' NewValue is stored first, then LoadFromPropName fills Identifier and Type from the registry.
    ''' When no entry has this PropName, Identifier reads as empty and Type as String.
    ''' </summary>
    Public Sub New(ByVal strPropName As String, ByVal strNewValue As String)
        Try
            Me.PropName = strPropName
            Me.NewValue = strNewValue
            LoadFromPropName()
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the source through its properties, so a Nothing identifier or name arrives as
    ''' String.Empty and an Empty type as String. NewValue and the value lists are not copied.
    ''' </summary>
    Public Sub New(ByVal arr As AddProp, ByVal strNodeText As String, ByVal sExchangeQueryName As String, ByVal sExchangeQueryMetadataName As String)
        Me._Identifier = arr.Identifier
        Me._PropName = arr.PropName
        Me._Type = arr.Type
        Me.ExchangeQueryName = sExchangeQueryName
        Me.ExchangeQueryMetadataName = sExchangeQueryMetadataName
        Me.NodeText = strNodeText
    End Sub
    Public Sub New(ByVal strIdentifier As String, ByVal boolIsRootNode As Boolean)
        Me._IsRootNode = boolIsRootNode
        Me._Identifier = strIdentifier
        Me._PropName = strIdentifier
        Me._Type = TypeCode.String
    End Sub
    ''' <summary>
    ''' Stores the three descriptive fields exactly as given; this is the overload RetArray uses.
    ''' </summary>
    Public Sub New(ByVal strPropName As String, ByVal strIdentifier As String, ByVal sType As TypeCode)
        Me._PropName = strPropName
        Me._Identifier = strIdentifier
        Me._Type = sType
    End Sub
    ''' <summary>
    ''' Unlike RetArray, this copy also carries NewValue; ArrNewValues, AddText and the Exchange
    ''' names start fresh.
    ''' </summary>
    Public Sub New(ByVal arr As AddProp)
        Me._PropName = arr._PropName
        Me._Identifier = arr._Identifier
        Me._Type = arr._Type
        Me._newValue = arr.NewValue
    End Sub
    ''' <summary>
    ''' Only the identifier and WIN32 fields are set, so PropName reads as empty and Type as String.
    ''' </summary>
    Public Sub New(ByVal strIdentifier As String, ByVal WIN32Name As String, ByVal IsWIN32 As Boolean)
        Identifier = strIdentifier
        Me.WIN32Name = WIN32Name
        Me.IsWIN32 = IsWIN32
    End Sub
    ''' <summary>
    ''' WIN32Name comes first here, unlike the (String, String, TypeCode) overload. No type is set,
    ''' so Type reads as String.
    ''' </summary>
    Public Sub New(ByVal WIN32Name As String, ByVal strIdentifier As String, ByVal strPropName As String)
        Me.WIN32Name = WIN32Name
        Identifier = strIdentifier
        PropName = strPropName
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns the registry instance itself rather than a copy, so changes to the result affect the
    ''' shared entry. Returns Nothing when no entry has the same PropName.
    ''' </summary>
    Public Function FromPropName() As AddProp
        For Each arr As AddProp In Arrs.ArrAllProps
            If PropName = arr.PropName Then
                Return arr
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a fresh instance from the three descriptive fields only; NewValue, the value lists
    ''' and the Exchange names are empty on the result.
    ''' </summary>
    Public Function RetArray() As AddProp
        Return New AddProp(PropName, Identifier, Type)
    End Function
    ''' <summary>
    ''' Stops at the first entry with the same PropName. With none, Identifier and Type keep
    ''' whatever they held.
    ''' </summary>
    Private Sub LoadFromPropName()
        For Each arr As AddProp In Arrs.ArrAllProps
            If PropName = arr.PropName Then
                Identifier = arr.Identifier
                Me.Type = arr.Type
                Exit Sub
            End If
        Next
    End Sub
#End Region

#Region "Properties"
    Private _IsRootNode As Boolean
    Public Property IsRootNode() As Boolean
        Get
            Return _IsRootNode
        End Get
        Set(ByVal Value As Boolean)
            _IsRootNode = Value
        End Set
    End Property
    Private _Control As Object
    Public Property Control() As Object
        Get
            Return _Control
        End Get
        Set(ByVal Value As Object)
            _Control = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing is replaced by String.Empty and stored, so callers never receive Nothing from this
    ''' getter.
    ''' </summary>
    Public Property Identifier() As String
        Get
            If _Identifier Is Nothing Then
                _Identifier = String.Empty
            End If
            Return _Identifier
        End Get
        Set(ByVal Value As String)
            _Identifier = Value
        End Set
    End Property
    Public Property PropName() As String
        Get
            If _PropName Is Nothing Then
                _PropName = String.Empty
            End If
            Return _PropName
        End Get
        Set(ByVal Value As String)
            _PropName = Value
        End Set
    End Property
    Public Property Type() As TypeCode
        Get
            ' TypeCode.Empty is the field's default value, so an instance never given a type
            ' reports String.
            If _Type = TypeCode.Empty Then
                _Type = TypeCode.String
            End If
            Return _Type
        End Get
        Set(ByVal Value As TypeCode)
            _Type = Value
        End Set
    End Property
    Private _OldValue As String
    Public Property OldValue() As String
        Get
            If _OldValue Is Nothing Then
                _OldValue = String.Empty
            End If
            Return _OldValue
        End Get
        Set(ByVal Value As String)
            _OldValue = Value
        End Set
    End Property
    Private _InputValue As String
    Public Property InputValue() As String
        Get
            If _InputValue Is Nothing Then
                _InputValue = String.Empty
            End If
            Return _InputValue
        End Get
        Set(ByVal Value As String)
            _InputValue = Value
        End Set
    End Property
    Private _newValue As String
    Public Property NewValue() As String
        Get
            If _newValue Is Nothing Then
                _newValue = String.Empty
            End If
            Return _newValue
        End Get
        Set(ByVal Value As String)
            _newValue = Value
        End Set
    End Property
    Private _strTemp As String
    ''' <summary>
    ''' Each read appends strAddNewValue to AddText through its setter before formatting, so reading
    ''' Text twice accumulates both arguments. The setter only stores _strTemp, which the next read
    ''' overwrites.
    ''' </summary>
    Default Public Property Text(ByVal strAddNewValue As String) As String
        Get
            AddText = strAddNewValue
            _strTemp = InterfaceStrings2.strFrInterfaceHaveInTheir(AddText, Identifier)
            Return _strTemp
        End Get
        Set(ByVal Value As String)
            _strTemp = Value
        End Set
    End Property
    Private _AddText As String
    Public Property AddText() As String
        Get
            If _AddText Is Nothing Then
                _AddText = String.Empty
            End If
            Return _AddText
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then
                Value = String.Empty
            End If
            ' An empty argument restarts the text from NewValue wrapped in Separators.B. Any other
            ' argument is appended to the current text after LdapFilterBuilder.iyp. Example with
            ' NewValue x: setting "" gives B,x,B concatenated, and then setting y gives
            ' B,x,B,iyp,B,y,B.
            If Value = String.Empty Then
                Value = Separators.B & NewValue & Separators.B
            Else
                Value = AddText & LdapFilterBuilder.iyp & Separators.B & Value & Separators.B
            End If
            _AddText = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for ExchangeCondition; the getter clears and rebuilds it on every read.
    ''' </summary>
    Private _ExchangeCondition As String
    Public Property ArrCachedValues() As ArrayList
        Get
            If _ArrCachedValues Is Nothing Then
                _ArrCachedValues = New ArrayList
            End If
            Return _ArrCachedValues
        End Get
        Set(ByVal value As ArrayList)
            _ArrCachedValues = value
        End Set
    End Property
    Public Property ArrNewValues() As ArrayList
        Get
            If _ArrNewValues Is Nothing Then
                _ArrNewValues = New ArrayList
            End If
            Return _ArrNewValues
        End Get
        Set(ByVal value As ArrayList)
            _ArrNewValues = value
        End Set
    End Property
    Private _ArrCachedValues As ArrayList
    Private _ArrCachedValuesToString As String
    Private _ArrNewValues As ArrayList
    Private _ArrNewValuesToString As String
    Public Property ArrCachedValuesToString() As String
        Get
            ' Prefixes every value with LdapFilterBuilder.iyo, then removes the first occurrence,
            ' which is the leading one, leaving the values joined by iyo: values a and b give
            ' a,iyo,b. An empty list gives String.Empty. Each element must be a String, or the
            ' loop throws.
            _ArrCachedValuesToString = String.Empty
            If Me.ArrCachedValues.Count > 0 Then
                For Each str As String In Me.ArrCachedValues
                    _ArrCachedValuesToString &= LdapFilterBuilder.iyo & str
                Next
                _ArrCachedValuesToString = Replace(_ArrCachedValuesToString, LdapFilterBuilder.iyo, String.Empty, 1, 1)
            End If
            Return _ArrCachedValuesToString
        End Get
        Set(ByVal value As String)
            _ArrCachedValuesToString = value
        End Set
    End Property
    Public Property ArrNewValuesToString() As String
        Get
            ' Same joining as ArrCachedValuesToString, applied to ArrNewValues and rebuilt on
            ' every read.
            _ArrNewValuesToString = String.Empty
            If Me.ArrNewValues.Count > 0 Then
                For Each str As String In Me.ArrNewValues
                    _ArrNewValuesToString &= LdapFilterBuilder.iyo & str
                Next
                _ArrNewValuesToString = Replace(_ArrNewValuesToString, LdapFilterBuilder.iyo, String.Empty, 1, 1)
            End If
            Return _ArrNewValuesToString
        End Get
        Set(ByVal value As String)
            _ArrNewValuesToString = value
        End Set
    End Property
    ''' <summary>
    ''' Separators.B inside each value is replaced by StringResources2.EscapedQuote before the equality
    ''' filter on ExchangeQueryName is built.
    ''' </summary>
    Private Sub CheckExchangeCondSolve1()
        ' Only a list of exactly one value is handled here. Longer lists go to
        ' CheckExchangeCondSolve2, so the two methods never both write the field.
        If Me.ArrNewValues.Count <> 1 Then
            Exit Sub
        Else
            For Each str As String In Me.ArrNewValues
                _ExchangeCondition = LdapFilterBuilder.strFrFiltereq(ExchangeQueryName, str.Replace(Separators.B, StringResources2.EscapedQuote))
            Next
        End If
    End Sub
    Private Sub CheckExchangeCondSolve2()
        If Me.ArrNewValues.Count <= 1 Then
            Exit Sub
        Else
            For Each str As String In Me.ArrNewValues
                ' Each equality term is prefixed with LdapFilterBuilder.iyl, and &= on the Nothing
                ' left by the getter starts from an empty string.
                _ExchangeCondition &= LdapFilterBuilder.iyl & LdapFilterBuilder.strFrFiltereq(ExchangeQueryName, str.Replace(Separators.B, StringResources2.EscapedQuote))
            Next
            ' Stripping the first iyl leaves the terms joined by iyl, and the result is passed to
            ' strFrFilterDoubleHooked. Values a and b give
            ' strFrFilterDoubleHooked(eq(a),iyl,eq(b)).
            _ExchangeCondition = LdapFilterBuilder.strFrFilterDoubleHooked(Replace(_ExchangeCondition, LdapFilterBuilder.iyl, String.Empty, 1, 1))
        End If
    End Sub
    Public Property ExchangeCondition() As String
        Get
            ' Reset first because CheckExchangeCondSolve2 appends to the field; without the reset
            ' each read would extend the previous result. A value assigned through the setter is
            ' lost on the next read, and an empty ArrNewValues returns Nothing.
            _ExchangeCondition = Nothing
            CheckExchangeCondSolve1()
            CheckExchangeCondSolve2()
            Return _ExchangeCondition
        End Get
        Set(ByVal Value As String)
            _ExchangeCondition = Value
        End Set
    End Property
    Private _LdapCondition As String
    Private Sub CheckLDAPCondSolve1()
        If Me.ArrNewValues.Count <> 1 Then
            Exit Sub
        Else
            For Each str As String In Me.ArrNewValues
                ' A single value yields one strFrFilterPropname term for PropName, with no
                ' wrapping.
                _LdapCondition = LdapFilterBuilder.strFrFilterPropname(PropName, str)
            Next
        End If
    End Sub
    Private Sub CheckLDAPCondSolve2()
        If Me.ArrNewValues.Count <= 1 Then
            Exit Sub
        Else
            ' Several values are placed between LdapFilterBuilder.iym and iyn with nothing between
            ' the terms. Values a and b give iym,term(a),term(b),iyn.
            _LdapCondition = LdapFilterBuilder.iym
            For Each str As String In Me.ArrNewValues
                _LdapCondition &= LdapFilterBuilder.strFrFilterPropname(PropName, str)
            Next
            _LdapCondition &= LdapFilterBuilder.iyn
        End If
    End Sub
    Public Property LdapCondition() As String
        Get
            ' Cleared before rebuilding, so a set value does not survive a read and an empty list
            ' returns Nothing.
            _LdapCondition = Nothing
            CheckLDAPCondSolve1()
            CheckLDAPCondSolve2()
            Return _LdapCondition
        End Get
        Set(ByVal Value As String)
            _LdapCondition = Value
        End Set
    End Property
    Private _MetaDataCondition As String
    Private Sub CheckMetaDataCondSolve1()
        If Me.ArrNewValues.Count <> 1 Then
            Exit Sub
        Else
            For Each str As String In Me.ArrNewValues
                ' A term is Labels.idp, ExchangeQueryMetadataName, Separators.iyx and the value,
                ' concatenated.
                _MetaDataCondition = Labels.idp & ExchangeQueryMetadataName & Separators.iyx & str
            Next
        End If
    End Sub
    Private Sub CheckMetaDataCondSolve2()
        If Me.ArrNewValues.Count <= 1 Then
            Exit Sub
        Else
            For Each str As String In Me.ArrNewValues
                _MetaDataCondition &= Separators.iza & Labels.idp & ExchangeQueryMetadataName & Separators.iyx & str
            Next
            ' Removing the first iza leaves the terms joined by iza, with no outer wrapping.
            ' Values a and b give term(a),iza,term(b).
            _MetaDataCondition = Replace(_MetaDataCondition, Separators.iza, String.Empty, 1, 1)
        End If
    End Sub
    Public Property MetaDataCondition() As String
        Get
            ' Cleared first because CheckMetaDataCondSolve2 appends to the field.
            _MetaDataCondition = Nothing
            CheckMetaDataCondSolve1()
            CheckMetaDataCondSolve2()
            Return _MetaDataCondition
        End Get
        Set(ByVal Value As String)
            _MetaDataCondition = Value
        End Set
    End Property
#End Region
End Class
End Namespace
