' Represents one file-system permission entry for display and editing. Its identity, rights, flags
' and inherited state are kept in private copies that hide the base AccessRule values. User-facing
' text (rights name, apply-to scope, inheritance source, propagation state) is recomputed from
' those copies on every read. The identity's name, path and domain are fetched once from a
' list-view item keyed by the SID. The inheritance source is found by matching against a list of
' parent rules, and most members report errors to ErrControl and return a default.
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Localization

Namespace AducPlus
Public Class myFileSystemAccessRule
    Inherits AccessRule

#Region "Fields"

    ''' <summary>
    ''' Backing fields for the computed text properties. Each getter overwrites its field, so a
    ''' value assigned through a setter lasts only until the next read.
    ''' </summary>
    Private mstrRightsDisplayName As String = String.Empty
    Private mstrRightsType As String = String.Empty
    Private mstrInheritedFrom As String = String.Empty
    Private mstrApplyTo As String = String.Empty
    ''' <summary>
    ''' An empty string in mstrName or mstrADSPath, and Nothing in mAddDomain, mark that the
    ''' list-view lookup has not run yet.
    ''' </summary>
    Private mstrName As String = String.Empty
    Private mstrADSPath As String = String.Empty
    Private mAddDomain As AddDomain
    Private mRight As AddRight
    ''' <summary>
    ''' Parent rules searched by InheritedFromGet. Each entry must be an AddDirParent.
    ''' </summary>
    Public myArrInheritedRules As ArrayList

    Private mblnIsFlowOn As Boolean
    Private mblnIsLimitToContainer As Boolean
    Private mblnIsNoMessage As Boolean
    Private mblnIsAdded As Boolean

#End Region

#Region "New"

    ''' <summary>
    ''' Passes the rule's values to the base constructor and also copies them into the shadowing
    ''' fields, which every member of this class reads.
    ''' </summary>
    Public Sub New(ByVal sRule As FileSystemAccessRule)
        MyBase.New(sRule.IdentityReference, sRule.FileSystemRights, sRule.IsInherited, sRule.InheritanceFlags, sRule.PropagationFlags, sRule.AccessControlType)

        msIdentityReference = sRule.IdentityReference
        msFileSystemRights = sRule.FileSystemRights
        msInheritanceFlags = sRule.InheritanceFlags
        msPropagationFlags = sRule.PropagationFlags
        msAccessControlType = sRule.AccessControlType
        msIsInherited = sRule.IsInherited
    End Sub

    ''' <summary>
    ''' Same as the single-argument form, but also keeps the parent rules used to resolve
    ''' InheritedFrom. The list is stored by reference, not copied.
    ''' </summary>
    Public Sub New(ByVal sRule As FileSystemAccessRule, ByVal arrInheritedRules As ArrayList)
        MyBase.New(sRule.IdentityReference, sRule.FileSystemRights, sRule.IsInherited, sRule.InheritanceFlags, sRule.PropagationFlags, sRule.AccessControlType)

        Me.myArrInheritedRules = arrInheritedRules
        msIdentityReference = sRule.IdentityReference
        msFileSystemRights = sRule.FileSystemRights
        msInheritanceFlags = sRule.InheritanceFlags
        msPropagationFlags = sRule.PropagationFlags
        msAccessControlType = sRule.AccessControlType
        msIsInherited = sRule.IsInherited
    End Sub

    ''' <summary>
    ''' Takes the access type before the flags and the inherited state last, unlike the base
    ''' constructor. Clone and ReplaceFileSystemRights pass arguments in this order.
    ''' </summary>
    Public Sub New(ByVal sIdentityReference As IdentityReference, ByVal sFileSystemRights As FileSystemRights, ByVal sAccessControlType As AccessControlType, ByVal sInheritanceFlags As InheritanceFlags, ByVal sPropagationFlags As PropagationFlags, ByVal sIsInherited As Boolean)
        MyBase.New(sIdentityReference, sFileSystemRights, sIsInherited, sInheritanceFlags, sPropagationFlags, sAccessControlType)

        msIdentityReference = sIdentityReference
        msFileSystemRights = sFileSystemRights
        msInheritanceFlags = sInheritanceFlags
        msPropagationFlags = sPropagationFlags
        msAccessControlType = sAccessControlType
        msIsInherited = sIsInherited
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Compares identity, rights, access type and both flag sets one by one. The inherited state
    ''' counts only when sIsCheckOnInheritance is True. An exception, such as from a Nothing
    ''' argument, is reported and the function returns False.
    ''' </summary>
    Public Function CompareTo(ByVal sRule As myFileSystemAccessRule, ByVal sIsCheckOnInheritance As Boolean) As Boolean
        Try
            If Not (sRule.IdentityReference = IdentityReference) Then Return False
            If sRule.FileSystemRights <> FileSystemRights Then Return False
            If sRule.AccessControlType <> AccessControlType Then Return False
            If sRule.InheritanceFlags <> InheritanceFlags Then Return False
            If sRule.PropagationFlags <> PropagationFlags Then Return False
            If sIsCheckOnInheritance AndAlso sRule.IsInherited <> IsInherited Then Return False
            Return True
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Builds the copy with the positional constructor, then copies display data by reading the
    ''' public properties. This evaluates computed values now, and reading Name or AddDomain may
    ''' trigger the list-view lookup. The parent list is shared with the original and Right is
    ''' copied with its own Clone. IsNoMessage, IsAdded and the path are not carried over, so
    ''' AdsPath loads again on the copy's first read. If a step throws, the partly filled copy is
    ''' still returned.
    ''' </summary>
    Public Function Clone() As myFileSystemAccessRule
        Dim myRule As New myFileSystemAccessRule(IdentityReference, FileSystemRights, AccessControlType, InheritanceFlags, PropagationFlags, IsInherited)

        Try
            myRule.mAddDomain = AddDomain
            myRule.myArrInheritedRules = arrInheritedRules
            myRule.mstrName = Name
            myRule.mstrInheritedFrom = InheritedFrom
            myRule.mstrRightsDisplayName = RightsDisplayName
            myRule.mstrRightsType = RightsType
            myRule.mblnIsFlowOn = IsFlowOn
            myRule.mblnIsLimitToContainer = IsLimitToContainer
            myRule.mstrApplyTo = ApplyTo
            myRule.mRight = Right.Clone
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return myRule
    End Function

    ''' <summary>
    ''' The FileSystemAccessRule constructor has no inherited parameter, so the result is a
    ''' non-inherited rule built from identity, rights, flags and access type. It is Nothing if
    ''' construction throws.
    ''' </summary>
    Public Function ToFileSystemAccessRule() As FileSystemAccessRule
        Dim fsRule As FileSystemAccessRule = Nothing

        Try
            fsRule = New FileSystemAccessRule(IdentityReference, FileSystemRights, InheritanceFlags, PropagationFlags, AccessControlType)
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return fsRule
    End Function

    ''' <summary>
    ''' Returns a new rule that differs only in its rights and shares the parent list. Display data
    ''' is not copied and is computed or looked up again when read.
    ''' </summary>
    Public Function ReplaceFileSystemRights(ByVal sFileSystemRights As FileSystemRights) As myFileSystemAccessRule
        Dim myrule As New myFileSystemAccessRule(IdentityReference, sFileSystemRights, AccessControlType, InheritanceFlags, PropagationFlags, IsInherited)

        Try
            myrule.myArrInheritedRules = arrInheritedRules
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return myrule
    End Function

    ''' <summary>
    ''' Marks the rule as inherited. InheritedFrom is recomputed from the parent list on its next
    ''' read, so the given name lasts only until then.
    ''' </summary>
    Public Sub ConvertToInherited(ByVal strDisName As String)
        Try
            Me.msIsInherited = True
            InheritedFrom = strDisName
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Links the rule and the list item both ways: the rule takes the item's text and path, and the
    ''' item receives this rule and the SID string. Because name and path are set here, the Name and
    ''' AdsPath getters skip their lookup later.
    ''' </summary>
    Public Sub SetPropsAndBind(ByVal slItem As myListViewItem)
        Try
            mstrName = slItem.Text
            mstrADSPath = slItem.AdsPath
            slItem.FileSystemRule = Me
            slItem.SID = IdentityReference.Value
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' IsFlowOn and IsLimitToContainer are complements. For the three flag patterns tested in the
    ''' private helpers, IsLimitToContainer is True and IsFlowOn is False; for any other pattern it
    ''' is the reverse.
    ''' </summary>
    Public Property IsFlowOn() As Boolean
        Get
            Me.mblnIsFlowOn = IsFlowOnGet()
            Return Me.mblnIsFlowOn
        End Get
        Set(ByVal Value As Boolean)
            Me.mblnIsFlowOn = Value
        End Set
    End Property

    Public Property RightsType() As String
        Get
            Me.mstrRightsType = RightsTypeGet()
            Return Me.mstrRightsType
        End Get
        Set(ByVal Value As String)
            Me.mstrRightsType = Value
        End Set
    End Property

    Public Property IsLimitToContainer() As Boolean
        Get
            Me.mblnIsLimitToContainer = IsLimitToContainerGet()
            Return Me.mblnIsLimitToContainer
        End Get
        Set(ByVal Value As Boolean)
            Me.mblnIsLimitToContainer = Value
        End Set
    End Property

    Public Property ApplyTo() As String
        Get
            Me.mstrApplyTo = ApplyToGet()
            Return Me.mstrApplyTo
        End Get
        Set(ByVal Value As String)
            Me.mstrApplyTo = Value
        End Set
    End Property

    Public Property InheritedFrom() As String
        Get
            Me.mstrInheritedFrom = InheritedFromGet()
            Return Me.mstrInheritedFrom
        End Get
        Set(ByVal Value As String)
            Me.mstrInheritedFrom = Value
        End Set
    End Property

    Public Property RightsDisplayName() As String
        Get
            Me.mstrRightsDisplayName = RightsDisplayNameGet()
            Return Me.mstrRightsDisplayName
        End Get
        Set(ByVal Value As String)
            Me.mstrRightsDisplayName = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads Name, AdsPath and AddDomain together from the list item for this SID. Nothing here
    ''' catches errors, so a failed lookup reaches the caller. Setting an empty name makes the next
    ''' read look it up again.
    ''' </summary>
    Public Property Name() As String
        Get
            If mstrName = String.Empty Then
                Dim slItem As myListViewItem = GetLitem.DoGet(IdentityReference.Value)
                mAddDomain = slItem.AddDomain
                mstrADSPath = slItem.AdsPath
                mstrName = slItem.Text
            End If
            Return Me.mstrName
        End Get
        Set(ByVal Value As String)
            Me.mstrName = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same shared lookup as Name, run while the path is still empty.
    ''' </summary>
    Public Property AdsPath() As String
        Get
            If mstrADSPath = String.Empty Then
                Dim slItem As myListViewItem = GetLitem.DoGet(IdentityReference.Value)
                mAddDomain = slItem.AddDomain
                mstrName = slItem.Text
                mstrADSPath = slItem.AdsPath
            End If
            Return mstrADSPath
        End Get
        Set(ByVal Value As String)
            Me.mstrADSPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the shared lookup while no domain is stored. Assigning Nothing makes the next read look
    ''' it up again.
    ''' </summary>
    Public Property AddDomain() As AddDomain
        Get
            If mAddDomain Is Nothing Then
                Dim slItem As myListViewItem = GetLitem.DoGet(IdentityReference.Value)
                mstrName = slItem.Text
                mstrADSPath = slItem.AdsPath
                mAddDomain = slItem.AddDomain
            End If
            Return mAddDomain
        End Get
        Set(ByVal Value As AddDomain)
            mAddDomain = Value
        End Set
    End Property

    ''' <summary>
    ''' Never returns Nothing: a list that was never set, or was set to Nothing, is replaced with a
    ''' new empty list on read.
    ''' </summary>
    Public Property arrInheritedRules() As ArrayList
        Get
            If myArrInheritedRules Is Nothing Then myArrInheritedRules = New ArrayList
            Return myArrInheritedRules
        End Get
        Set(ByVal Value As ArrayList)
            If myArrInheritedRules Is Nothing Then myArrInheritedRules = New ArrayList
            myArrInheritedRules = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults lazily to a generic right from RightGet. Once set, the value is kept until it is
    ''' assigned again.
    ''' </summary>
    Public Property Right() As AddRight
        Get
            If mRight Is Nothing Then mRight = RightGet()
            Return mRight
        End Get
        Set(ByVal Value As AddRight)
            mRight = Value
        End Set
    End Property

    Public Property IsNoMessage() As Boolean
        Get
            Return mblnIsNoMessage
        End Get
        Set(ByVal Value As Boolean)
            mblnIsNoMessage = Value
        End Set
    End Property

    Public Property IsAdded() As Boolean
        Get
            Return mblnIsAdded
        End Get
        Set(ByVal Value As Boolean)
            mblnIsAdded = Value
        End Set
    End Property
    'IdentityReference
    Private msIdentityReference As IdentityReference
    Public Property IdentityReference() As IdentityReference
        Get
            Return msIdentityReference
        End Get
        Set(ByVal Value As IdentityReference)
            msIdentityReference = Value
        End Set
    End Property
    'FileSystemRights
    Private msFileSystemRights As FileSystemRights
    ''' <summary>
    ''' The Shadows properties hide the base AccessRule members. Setting them changes only these
    ''' fields, while code using the object through an AccessRule reference still sees the values
    ''' given to MyBase.New.
    ''' </summary>
    Public Shadows Property FileSystemRights() As FileSystemRights
        Get
            Return msFileSystemRights
        End Get
        Set(ByVal Value As FileSystemRights)
            msFileSystemRights = Value
        End Set
    End Property
    'IsInherited
    Private msIsInherited As Boolean
    Public Shadows Property IsInherited() As Boolean
        Get
            Return msIsInherited
        End Get
        Set(ByVal Value As Boolean)
            msIsInherited = Value
        End Set
    End Property
    'InheritanceFlags
    Private msInheritanceFlags As InheritanceFlags
    Public Shadows Property InheritanceFlags() As InheritanceFlags
        Get
            Return msInheritanceFlags
        End Get
        Set(ByVal Value As InheritanceFlags)
            msInheritanceFlags = Value
        End Set
    End Property
    'PropagationFlags
    Private msPropagationFlags As PropagationFlags
    Public Shadows Property PropagationFlags() As PropagationFlags
        Get
            Return msPropagationFlags
        End Get
        Set(ByVal Value As PropagationFlags)
            msPropagationFlags = Value
        End Set
    End Property
    'AccessControlType
    Private msAccessControlType As AccessControlType
    Public Shadows Property AccessControlType() As AccessControlType
        Get
            Return msAccessControlType
        End Get
        Set(ByVal Value As AccessControlType)
            msAccessControlType = Value
        End Set
    End Property

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Builds one line of labelled fields, each value followed by Labels.Q. The rights-type label
    ''' is checked in the order generic, class, extended, property; the first match wins, and it is
    ''' empty if none match. Reading Name can trigger the list-view lookup, and the flow field
    ''' prints the inverse of IsFlowOn.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        Dim strToString As String = String.Empty

        Try
            Dim strRightsType As String = String.Empty
            If Right.IsGenericRight Then
                strRightsType = SecurityPopularStrings.strFrSecurityPopularGeneric
            ElseIf Right.IsClassRight Then
                strRightsType = SecurityPopularStrings.strFrSecurityPopularClass
            ElseIf Right.IsExtendedRight Then
                strRightsType = SecurityPopularStrings.strFrSecurityPopularExtended
            ElseIf Right.IsPropertyRight Then
                strRightsType = SecurityPopularStrings.strFrSecurityPopularProperty
            End If
            'generate strToString
            strToString = _
            StringTable.via() _
            & Name _
            & Labels.Q _
            & StringTable.vib() _
            & AccessControlType.ToString() _
            & Labels.Q _
            & StringTable.vic() _
            & RightsDisplayName _
            & Labels.Q _
            & StringTable.vid() _
            & strRightsType _
            & Labels.Q _
            & StringTable.vie() _
            & InheritedFrom _
            & Labels.Q _
            & StringTable.vif() _
            & ApplyTo _
            & Labels.Q _
            & StringTable.vig() _
            & (Not IsFlowOn).ToString() _
            & Labels.Q _
            & StringTable.vih() _
            & IdentityReference.Value _
            & Labels.Q _
            & StringTable.vii() _
            & FileSystemRights.ToString() _
            & Labels.Q _
            & StringTable.vij() _
            & AccessControlType.ToString() _
            & Labels.Q _
            & StringTable.vik() _
            & InheritanceFlags.ToString() _
            & Labels.Q _
            & StringTable.vil() _
            & PropagationFlags _
            & Labels.Q _
            & StringTable.vim() _
            & IsInherited _
            & Labels.Q
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return strToString
    End Function

#End Region

#Region "Set Private Command"

    Private Function RightsDisplayNameGet() As String
        Dim strdisplayname As String = String.Empty

        Try

            ' One rights value contains another when Or-ing it in changes nothing. FullControl is
            ' tested first, so a rule holding all its bits shows a single label and skips the
            ' list.
            If FileSystemRights() = (FileSystemRights() Or FileSystemRights.FullControl) Then
                strdisplayname = SecurityPopularStrings.strFrSecurityPopularFullControl
            Else
                ' For each listed generic right whose bits are all present, appends the separator
                ' and the right's name. For example, rights covering entries A and B give
                ' separator, A, separator, B.
                For Each r As AddRight In Arrs.ArrFSGenericRights()
                    If FileSystemRights() = (FileSystemRights() Or r.FileSystemRights) Then
                        strdisplayname &= StringResources2.CommaSpace & r.DisplayName
                    End If
                Next
            End If
            ' Removes only the first separator, starting at position 1 so the whole string is
            ' kept. The example becomes A, separator, B, and an empty result stays empty.
            strdisplayname = Replace(strdisplayname, StringResources2.CommaSpace, String.Empty, 1, 1)
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return strdisplayname
    End Function

    ''' <summary>
    ''' Returns True for any combination other than the three tested. Those three, and an exception,
    ''' fall through to the default False. For example, ContainerInherit with no propagation flags
    ''' gives True, while no flags at all gives False.
    ''' </summary>
    Private Function IsFlowOnGet() As Boolean
        Try
            'IF(IS_PROPAGATE ) THEN DO NOT PROPAGATE FLAGS
            If ((PropagationFlags = (PropagationFlags.InheritOnly Or PropagationFlags.NoPropagateInherit))) = True _
            OrElse _
            PropagationFlags = PropagationFlags.NoPropagateInherit = True _
            OrElse _
            (PropagationFlags = PropagationFlags.None AndAlso InheritanceFlags = InheritanceFlags.None) = True Then
            Else
                'IF(IS_FLOW_ON) PROPAGATE FLAGS
                mblnIsFlowOn = True
                Return True
            End If
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

    End Function

    ''' <summary>
    ''' Runs the same three tests as IsFlowOnGet with the outcome reversed. Any other combination,
    ''' or an exception, returns the default False.
    ''' </summary>
    Private Function IsLimitToContainerGet() As Boolean
        Try
            'IF(IS_FLOW_ON) PROPAGATE FLAGS
            If ((PropagationFlags = (PropagationFlags.InheritOnly Or PropagationFlags.NoPropagateInherit))) = True _
            OrElse _
            PropagationFlags = PropagationFlags.NoPropagateInherit = True _
            OrElse _
            (PropagationFlags = PropagationFlags.None AndAlso InheritanceFlags = InheritanceFlags.None) = True Then
                mblnIsLimitToContainer = True
                Return True
            Else
                'IF(IS_PROPAGATE ) THEN DO NOT PROPAGATE FLAGS
            End If
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try


    End Function

    ''' <summary>
    ''' Returns the generic-right label only when Right is generic, which holds for the default from
    ''' RightGet. Any other kind gives an empty string.
    ''' </summary>
    Private Function RightsTypeGet() As String
        Dim strRightsType As String = String.Empty

        Try
            If Right.IsGenericRight Then strRightsType = SecurityPopularStrings.strFrSecurityPopularGenericRight
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return strRightsType
    End Function

    Private Function ApplyToGet() As String
        Dim strApplyTo As String = String.Empty
        Try

            ' Select Case True takes the first Case whose condition holds. For ContainerInherit,
            ' ObjectInherit or both, InheritOnly (with or without NoPropagateInherit) maps to one
            ' text, and NoPropagateInherit or None maps to another. Combinations not listed, such
            ' as no inheritance with InheritOnly, leave the result empty.
            Select Case True
                'Applies to  Propagation  Inheritance
                'This object and all child objects 0 0
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.None AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.None
                    strApplyTo = StringTable.vht()
                    'This container and all child containers 0 Container Inherit
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit AndAlso PropagationFlags = (Security.AccessControl.PropagationFlags.InheritOnly Or Security.AccessControl.PropagationFlags.NoPropagateInherit)
                    strApplyTo = StringTable.vhu()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.InheritOnly
                    strApplyTo = StringTable.vhu()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.NoPropagateInherit
                    strApplyTo = StringTable.vhv()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.None
                    strApplyTo = StringTable.vhv()

                    'This object and child objects 0 Object Inherit
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit AndAlso PropagationFlags = (Security.AccessControl.PropagationFlags.InheritOnly Or Security.AccessControl.PropagationFlags.NoPropagateInherit)
                    strApplyTo = StringTable.vhw()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.InheritOnly
                    strApplyTo = StringTable.vhw()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.NoPropagateInherit
                    strApplyTo = StringTable.vhx()
                Case InheritanceFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.None
                    strApplyTo = StringTable.vhx()

                    'Objects only 0 0 Container Inherit + Object Inherit
                Case InheritanceFlags = (Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit) AndAlso PropagationFlags = (Security.AccessControl.PropagationFlags.InheritOnly Or Security.AccessControl.PropagationFlags.NoPropagateInherit)
                    strApplyTo = StringTable.vhy()
                Case InheritanceFlags = (Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit) AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.InheritOnly
                    strApplyTo = StringTable.vhy()
                Case InheritanceFlags = (Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit) AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.NoPropagateInherit
                    strApplyTo = StringTable.vhz()
                Case InheritanceFlags = (Security.AccessControl.InheritanceFlags.ContainerInherit Or Security.AccessControl.InheritanceFlags.ObjectInherit) AndAlso PropagationFlags = System.Security.AccessControl.PropagationFlags.None
                    strApplyTo = StringTable.vhz()
            End Select
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try


        Return strApplyTo
    End Function

    ''' <summary>
    ''' A rule that is not inherited gives Labels.R. Otherwise, the first parent entry whose rule
    ''' matches (ignoring the inherited state) supplies its LocalPath. No match, or an entry that is
    ''' not an AddDirParent, leaves the empty string.
    ''' </summary>
    Private Function InheritedFromGet() As String
        Dim strInheritedFrom As String = String.Empty
        Try
            If IsInherited = False Then
                'return
                strInheritedFrom = Labels.R
            Else
                ' Reads through the property rather than the field, so a list that was never set
                ' is iterated as empty.
                For Each myadrule As AddDirParent In arrInheritedRules
                    If CompareTo(myadrule.Rule, False) Then
                        'return
                        strInheritedFrom = myadrule.LocalPath
                        Return strInheritedFrom
                    End If
                Next
            End If
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return strInheritedFrom
    End Function

    ''' <summary>
    ''' Creates the default used by the Right getter: a new AddRight flagged as generic.
    ''' </summary>
    Private Function RightGet() As AddRight
        Dim myright As New AddRight

        Try
            'default
            myright.IsGenericRight = True
        Catch ex As Exception
            Dim ercon As New ErrControl(ex)
            ercon.FormErCon()
        End Try

        Return myright
    End Function

#End Region

End Class
End Namespace
