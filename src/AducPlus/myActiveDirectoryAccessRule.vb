' Wraps a directory access rule for display in a list view and for editing. The rule keeps its own
' settable copies of the rights, inheritance type and inherited flag, and derives display text
' (name, rights, rights kind, apply-to, inherited-from) from them when read. Reading Name, AdsPath
' or AddDomain fills all three from the item that GetLitem.DoGet returns for the rule's SID.
' Reading Right resolves the object-type GUID first against cached right lists and then by
' directory searches through AddDomain. Edits build new rules through ReplaceActiveDirectoryRights
' or ReplaceInheritanceType, which pass on the inherited-rules list that GetInheritedFrom scans,
' and methods hand exceptions to ErrControl and return the default they set before their Try.
Imports System.DirectoryServices
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace AducPlus
    ''' <summary>
    ''' Adds display and editing state to the framework rule; the base rule's settings are fixed
    ''' once built, so changed settings come back as new instances.
    ''' </summary>
    Public Class myActiveDirectoryAccessRule
        Inherits System.DirectoryServices.ActiveDirectoryAccessRule
        ''' <summary>
        ''' Decides whether two rules describe the same entry: identity, rights, allow/deny type,
        ''' object type and inherited object type must all match, and the inheritance type too when
        ''' sIsCheckOnInheritanceType is True. The rights and inheritance type compared are this
        ''' class's own copies, not the base values. Returns False at the first difference, and also
        ''' when sRule is Nothing or anything throws, because CompareTo starts as False. Example:
        ''' two Allow rules for one SID with ReadProperty, one All and one None, match with the flag
        ''' False and differ with it True.
        ''' </summary>
        Public Function CompareTo(ByVal sRule As myActiveDirectoryAccessRule, ByVal sIsCheckOnInheritanceType As Boolean) As Boolean
            CompareTo = False
            Try
                If Not sRule.IdentityReference = Me.IdentityReference Then Exit Function
                If Not sRule.ActiveDirectoryRights = Me.ActiveDirectoryRights Then Exit Function
                If Not sRule.AccessControlType = Me.AccessControlType Then Exit Function
                If Not sRule.ObjectType = Me.ObjectType Then Exit Function
                If Not sRule.InheritedObjectType = Me.InheritedObjectType Then Exit Function
                If sIsCheckOnInheritanceType Then
                    If Not sRule.InheritanceType = Me.InheritanceType Then Exit Function
                End If
                Return True
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Copies the rule. The new object goes through the constructor that takes a base rule, and
        ''' that constructor reads through a base-typed reference, so it picks up the base class's
        ''' rights, inheritance type and inherited flag. The With block then overwrites those with
        ''' this object's own values and copies the derived fields. Reading the getters here
        ''' recomputes values and can trigger the lookups behind Name, AddDomain and Right.
        ''' </summary>
        Public Function Clone() As myActiveDirectoryAccessRule
            Clone = New myActiveDirectoryAccessRule(CType(Me, ActiveDirectoryAccessRule))
            Try
                With Clone
                    .mIsInherited = Me.IsInherited
                    .mActiveDirectoryRights = Me.ActiveDirectoryRights
                    .mInheritanceType = Me.InheritanceType

                    .mAddDomain = Me.AddDomain
                    ' The list is assigned by reference, so the clone and this rule share one
                    ' ArrayList.
                    .mArrInheritedRules = Me.arrInheritedRules

                    .mName = Me.Name
                    .mInheritedFrom = Me.InheritedFrom
                    .mRightsDisplayName = Me.RightsDisplayName
                    .mRightsType = Me.RightsType

                    .mIsRead = Me.IsRead
                    .mIsWrite = Me.IsWrite
                    .mIsFlowOn = Me.IsFlowOn
                    .mIsLimitToContainer = Me.IsLimitToContainer

                    .mApplyTo = Me.ApplyTo

                    ' The clone gets the result of Right.Clone; reading Right first resolves it if
                    ' it is not yet cached.
                    .mRight = Me.Right.Clone
                End With
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Builds a new rule with the given rights and every other base setting taken from this
        ''' rule. Only the inherited-rules list reference is carried over. Name, AdsPath, AddDomain
        ''' and Right start empty and are looked up again on first read, and IsInherited starts
        ''' False because the six-argument constructor does not set it. Returns Nothing if
        ''' construction throws.
        ''' </summary>
        Public Function ReplaceActiveDirectoryRights(ByVal sActiveDirectoryRights As System.DirectoryServices.ActiveDirectoryRights) As myActiveDirectoryAccessRule
            ReplaceActiveDirectoryRights = Nothing
            Try
                ReplaceActiveDirectoryRights = New myActiveDirectoryAccessRule(Me.IdentityReference, sActiveDirectoryRights, Me.AccessControlType, Me.ObjectType, Me.InheritanceType, Me.InheritedObjectType)
                ReplaceActiveDirectoryRights.mArrInheritedRules = Me.arrInheritedRules
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Turns the "limit to this container" choice into an inheritance type, but only for a rule
        ''' whose ApplyTo text equals ChildObjectsOnly. Any other rule comes back as Me itself, not
        ''' as a copy. True gives None and False gives All. Example: a rule with Descendents and an
        ''' empty inherited object type shows ChildObjectsOnly, so passing True returns a new rule
        ''' with None.
        ''' </summary>
        Public Function ReplaceInheritanceType(ByVal sIsLimitToContainer As Boolean) As myActiveDirectoryAccessRule
            ReplaceInheritanceType = Nothing
            Try
                ' ApplyTo is recomputed from InheritanceType and InheritedObjectType; with an
                ' empty inherited object type, only Descendents and Children get past this test.
                If Not Me.ApplyTo = Localization.ApplyToNames.ChildObjectsOnly Then Return Me
                If sIsLimitToContainer Then
                    Return Me.ReplaceInheritanceType(DirectoryServices.ActiveDirectorySecurityInheritance.None)
                Else
                    Return Me.ReplaceInheritanceType(DirectoryServices.ActiveDirectorySecurityInheritance.All)
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Takes the inheritance type directly. The rights passed on are this object's own
        ''' ActiveDirectoryRights copy, and the new rule shares the inherited-rules list.
        ''' </summary>
        Public Function ReplaceInheritanceType(ByVal sInheritanceType As System.DirectoryServices.ActiveDirectorySecurityInheritance) As myActiveDirectoryAccessRule
            ReplaceInheritanceType = Nothing
            Try
                ReplaceInheritanceType = New myActiveDirectoryAccessRule(Me.IdentityReference, ActiveDirectoryRights, Me.AccessControlType, Me.ObjectType, sInheritanceType, Me.InheritedObjectType)
                ReplaceInheritanceType.mArrInheritedRules = Me.arrInheritedRules
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Marks the rule inherited and stores strDisName. InheritedFrom recomputes on every read,
        ''' so the stored name is replaced by whatever GetInheritedFrom finds in arrInheritedRules
        ''' for the now-inherited rule.
        ''' </summary>
        Public Sub ConvertToInherited(ByVal strDisName As String)
            Try
                Me.mIsInherited = True
                Me.mInheritedFrom = strDisName
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Links the rule and a list item both ways: the rule takes the item's text and AdsPath,
        ''' and the item gets a reference to this rule and the rule's SID string. Once Name and
        ''' AdsPath are non-empty their getters skip the GetLitem lookup. AddDomain is not set here,
        ''' so its first read still does the lookup, which also overwrites the name and AdsPath set
        ''' here.
        ''' </summary>
        Public Sub SetPropsAndBind(ByVal slItem As myListViewItem)
            Try
                Me.mName = slItem.Text
                Me.mAdsPath = slItem.AdsPath
                slItem.ActiveDirectoryRule = Me
                slItem.SID = Me.IdentityReference.Value
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' Builds from an existing rule, passing its six settings to the base. The string fields
        ''' start as String.Empty because Name and AdsPath treat empty as not yet loaded.
        ''' IsInherited, rights and inheritance type are copied into this class's own fields, which
        ''' hide the base read-only properties.
        ''' </summary>
        Public Sub New(ByVal sRule As System.DirectoryServices.ActiveDirectoryAccessRule)
            MyBase.New(sRule.IdentityReference, sRule.ActiveDirectoryRights, sRule.AccessControlType, sRule.ObjectType, sRule.InheritanceType, sRule.InheritedObjectType)
            Me.mRightsDisplayName = String.Empty
            Me.mRightsType = String.Empty
            Me.mInheritedFrom = String.Empty
            Me.mApplyTo = String.Empty
            Me.mName = String.Empty
            Me.mAdsPath = String.Empty

            Me.mIsInherited = sRule.IsInherited
            Me.mActiveDirectoryRights = sRule.ActiveDirectoryRights
            Me.mInheritanceType = sRule.InheritanceType
        End Sub
        ''' <summary>
        ''' Works like the constructor above and also keeps sArrInheritedRules by reference as the
        ''' list that GetInheritedFrom searches.
        ''' </summary>
        Public Sub New(ByVal sRule As System.DirectoryServices.ActiveDirectoryAccessRule, ByVal sArrInheritedRules As ArrayList)
            MyBase.New(sRule.IdentityReference, sRule.ActiveDirectoryRights, sRule.AccessControlType, sRule.ObjectType, sRule.InheritanceType, sRule.InheritedObjectType)
            Me.mRightsDisplayName = String.Empty
            Me.mRightsType = String.Empty
            Me.mInheritedFrom = String.Empty
            Me.mApplyTo = String.Empty
            Me.mName = String.Empty
            Me.mAdsPath = String.Empty

            Me.mArrInheritedRules = sArrInheritedRules
            Me.mIsInherited = sRule.IsInherited
            Me.mActiveDirectoryRights = sRule.ActiveDirectoryRights
            Me.mInheritanceType = sRule.InheritanceType
        End Sub
        ''' <summary>
        ''' Builds from six separate settings. Unlike the two rule-based constructors it leaves
        ''' IsInherited at False, so rules built by the Replace methods start out not inherited.
        ''' </summary>
        Public Sub New(ByVal sIdentityReference As System.Security.Principal.IdentityReference, ByVal sActiveDirectoryRights As System.DirectoryServices.ActiveDirectoryRights, ByVal sAccessControlType As System.Security.AccessControl.AccessControlType, ByVal sObjectType As System.Guid, ByVal sInheritanceType As System.DirectoryServices.ActiveDirectorySecurityInheritance, ByVal sInheritedObjectType As System.Guid)
            MyBase.New(sIdentityReference, sActiveDirectoryRights, sAccessControlType, sObjectType, sInheritanceType, sInheritedObjectType)
            Me.mRightsDisplayName = String.Empty
            Me.mRightsType = String.Empty
            Me.mInheritedFrom = String.Empty
            Me.mApplyTo = String.Empty
            Me.mName = String.Empty
            Me.mAdsPath = String.Empty

            Me.mActiveDirectoryRights = sActiveDirectoryRights
            Me.mInheritanceType = sInheritanceType
        End Sub


        ''' <summary>
        ''' The getter overwrites this field on every read, so a value given to the setter lasts
        ''' only until IsFlowOn is next read. RightsType, IsLimitToContainer, ApplyTo, InheritedFrom
        ''' and RightsDisplayName behave the same way.
        ''' </summary>
        Private mIsFlowOn As Boolean
        Public Property IsFlowOn() As Boolean
            Get
                Me.mIsFlowOn = GetIsFlowOn()
                Return Me.mIsFlowOn
            End Get
            Set(ByVal Value As Boolean)
                Me.mIsFlowOn = Value
            End Set
        End Property
        Private mRightsType As String
        Public Property RightsType() As String
            Get
                Me.mRightsType = GetRightsType()
                Return Me.mRightsType
            End Get
            Set(ByVal Value As String)
                Me.mRightsType = Value
            End Set
        End Property
        Private mIsLimitToContainer As Boolean
        Public Property IsLimitToContainer() As Boolean
            Get
                Me.mIsLimitToContainer = GetIsLimitToContainer()
                Return Me.mIsLimitToContainer
            End Get
            Set(ByVal Value As Boolean)
                Me.mIsLimitToContainer = Value
            End Set
        End Property
        Private mApplyTo As String
        Public Property ApplyTo() As String
            Get
                Me.mApplyTo = GetApplyTo()
                Return Me.mApplyTo
            End Get
            Set(ByVal Value As String)
                Me.mApplyTo = Value
            End Set
        End Property
        Private mInheritedFrom As String
        Public Property InheritedFrom() As String
            Get
                Me.mInheritedFrom = GetInheritedFrom()
                Return Me.mInheritedFrom
            End Get
            Set(ByVal Value As String)
                Me.mInheritedFrom = Value
            End Set
        End Property
        Private mRightsDisplayName As String
        Public Property RightsDisplayName() As String
            Get
                Me.mRightsDisplayName = GetRightsDisplayName()
                Return Me.mRightsDisplayName
            End Get
            Set(ByVal Value As String)
                Me.mRightsDisplayName = Value
            End Set
        End Property
        ''' <summary>
        ''' Name, AdsPath and AddDomain are filled together by whichever getter first finds its own
        ''' field unset. That getter asks GetLitem.DoGet for the item matching the SID value and
        ''' copies the item's text, AdsPath and AddDomain. An item with empty text leaves mName
        ''' empty, so every read of Name repeats the lookup.
        ''' </summary>
        Private mName As String
        Public Property Name() As String
            Get
                If mName = String.Empty Then
                    Dim xmyListViewItem As myListViewItem = GetLitem.DoGet(Me.IdentityReference.Value)
                    Me.mAddDomain = xmyListViewItem.AddDomain
                    Me.mAdsPath = xmyListViewItem.AdsPath
                    Me.mName = xmyListViewItem.Text
                End If
                Return mName
            End Get
            Set(ByVal Value As String)
                mName = Value
            End Set
        End Property
        Private mAdsPath As String
        Public Property AdsPath() As String
            Get
                If Me.mAdsPath = String.Empty Then
                    Dim xmyListViewItem As myListViewItem = GetLitem.DoGet(Me.IdentityReference.Value)
                    Me.mAddDomain = xmyListViewItem.AddDomain
                    Me.mName = xmyListViewItem.Text
                    Me.mAdsPath = xmyListViewItem.AdsPath
                End If
                Return mAdsPath
            End Get
            Set(ByVal Value As String)
                mAdsPath = Value
            End Set
        End Property
        Private mAddDomain As AddDomain
        Public Property AddDomain() As AddDomain
            Get
                ' Treats Nothing as unset. The lookup also overwrites mName and mAdsPath even when
                ' they were already set.
                If Not mAddDomain Is Nothing Then Return Me.mAddDomain
                Dim xmyListViewItem As myListViewItem = GetLitem.DoGet(Me.IdentityReference.Value)
                Me.mName = xmyListViewItem.Text
                Me.mAdsPath = xmyListViewItem.AdsPath
                Me.mAddDomain = xmyListViewItem.AddDomain
                Return Me.mAddDomain
            End Get
            Set(ByVal Value As AddDomain)
                mAddDomain = Value
            End Set
        End Property
        Private mArrInheritedRules As ArrayList
        ''' <summary>
        ''' The getter never returns Nothing: it creates an empty list when none is stored. In the
        ''' setter the empty list is at once replaced by Value, so assigning Nothing stores Nothing,
        ''' and the next read replaces it with a new empty list.
        ''' </summary>
        Public Property arrInheritedRules() As ArrayList
            Get
                If mArrInheritedRules Is Nothing Then
                    Me.mArrInheritedRules = New ArrayList
                End If
                Return Me.mArrInheritedRules
            End Get
            Set(ByVal Value As ArrayList)
                If mArrInheritedRules Is Nothing Then
                    Me.mArrInheritedRules = New ArrayList
                End If
                mArrInheritedRules = Value
            End Set
        End Property
        Private mIsRead As Boolean
        ''' <summary>
        ''' Reading IsRead or IsWrite first runs ValidateIsReadIsWrite, which can set either flag to
        ''' True from the rights bits. No getter sets a flag back to False.
        ''' </summary>
        Public Property IsRead() As Boolean
            Get
                Me.ValidateIsReadIsWrite()
                Return Me.mIsRead
            End Get
            Set(ByVal Value As Boolean)
                Me.mIsRead = Value
            End Set
        End Property
        Private mIsWrite As Boolean
        Public Property IsWrite() As Boolean
            Get
                Me.ValidateIsReadIsWrite()
                Return Me.mIsWrite
            End Get
            Set(ByVal Value As Boolean)
                Me.mIsWrite = Value
            End Set
        End Property
        Private mRight As AddRight
        ''' <summary>
        ''' GetAddRight resolves the value once and the result is cached. If GetAddRight returns
        ''' Nothing, nothing is cached, and the next read tries again, directory searches included.
        ''' </summary>
        Public Property Right() As AddRight
            Get
                If mRight Is Nothing Then
                    mRight = Me.GetAddRight()
                End If
                Return mRight
            End Get
            Set(ByVal Value As AddRight)
                mRight = Value
            End Set
        End Property
        ''' <summary>
        ''' IsNoMessage and IsAdded are plain stored flags that nothing in this class reads.
        ''' </summary>
        Private mIsNoMessage As Boolean
        Public Property IsNoMessage() As Boolean
            Get
                Return mIsNoMessage
            End Get
            Set(ByVal Value As Boolean)
                mIsNoMessage = Value
            End Set
        End Property
        Private mIsAdded As Boolean
        Public Property IsAdded() As Boolean
            Get
                Return mIsAdded
            End Get
            Set(ByVal Value As Boolean)
                mIsAdded = Value
            End Set
        End Property
        Private mIsInherited As Boolean
        ''' <summary>
        ''' Hides the base class's read-only IsInherited with a settable copy; code holding this
        ''' object as an ActiveDirectoryAccessRule sees the base value instead. InheritanceType and
        ''' ActiveDirectoryRights below are hidden the same way, and all derived values in this
        ''' class read these copies.
        ''' </summary>
        Public Property IsInherited() As Boolean
            Get
                Return mIsInherited
            End Get
            Set(ByVal Value As Boolean)
                mIsInherited = Value
            End Set
        End Property
        Private mInheritanceType As DirectoryServices.ActiveDirectorySecurityInheritance
        Public Property InheritanceType() As DirectoryServices.ActiveDirectorySecurityInheritance
            Get
                Return mInheritanceType
            End Get
            Set(ByVal value As DirectoryServices.ActiveDirectorySecurityInheritance)
                mInheritanceType = value
            End Set
        End Property
        Private mActiveDirectoryRights As DirectoryServices.ActiveDirectoryRights
        Public Property ActiveDirectoryRights() As DirectoryServices.ActiveDirectoryRights
            Get
                Return mActiveDirectoryRights
            End Get
            Set(ByVal Value As DirectoryServices.ActiveDirectoryRights)
                mActiveDirectoryRights = Value
            End Set
        End Property
        ''' <summary>
        ''' Builds a one-line description of the rule in which each labelled value ends with
        ''' Separator, the last one included. The rights kind is tested in the order generic, class,
        ''' extended, property, so the first flag that holds wins. FlowOff prints Not IsFlowOn.
        ''' InheritanceFlags comes from the base class, so it follows the inheritance type the base
        ''' was built with, not a later change to InheritanceType. Reading Name, RightsDisplayName,
        ''' InheritedFrom, ApplyTo and Right here can trigger lookups.
        ''' </summary>
        Public Overloads Overrides Function ToString() As String
            ToString = String.Empty
            Try
                Dim xObjectType As String = Me.ObjectType.ToString
                ' A GUID whose text equals EmptyGuidString is shown as EmptyGuidDisplay instead of
                ' its digits.
                If xObjectType = Localization.Labels.EmptyGuidString Then xObjectType = Localization.Labels.EmptyGuidDisplay
                Dim xInheritedObjectType As String = Me.InheritedObjectType.ToString
                If xInheritedObjectType = Localization.Labels.EmptyGuidString Then xInheritedObjectType = Localization.Labels.EmptyGuidDisplay
                Dim xShowInheritance As String = String.Empty
                If Right.IsGenericRight Then
                    xShowInheritance = Localization.SecurityPopularStrings.strFrSecurityPopularGeneric
                ElseIf Right.IsClassRight Then
                    xShowInheritance = Localization.SecurityPopularStrings.strFrSecurityPopularClass
                ElseIf Right.IsExtendedRight Then
                    xShowInheritance = Localization.SecurityPopularStrings.strFrSecurityPopularExtended
                ElseIf Right.IsPropertyRight Then
                    xShowInheritance = Localization.SecurityPopularStrings.strFrSecurityPopularProperty
                End If
                Return Localization.StringTable.NameLabel + Me.Name + Localization.Labels.Separator + Localization.StringTable.AccessTypeLabel + Me.AccessControlType.ToString + Localization.Labels.Separator + Localization.StringTable.RightsLabel + Me.RightsDisplayName + Localization.Labels.Separator + Localization.StringTable.RightsTypeLabel + xShowInheritance + Localization.Labels.Separator + Localization.StringTable.InheritedFromLabel + Me.InheritedFrom + Localization.Labels.Separator + Localization.StringTable.ApplyToLabel + Me.ApplyTo + Localization.Labels.Separator + Localization.StringTable.FlowOffLabel + CStr(Not Me.IsFlowOn) + Localization.Labels.Separator + Localization.StringTable.SidLabel + Me.IdentityReference.Value + Localization.Labels.Separator + Localization.StringTable.ActiveDirectoryRightsLabel + Me.ActiveDirectoryRights.ToString + Localization.Labels.Separator + Localization.StringTable.InheritanceTypeLabel + Me.InheritanceType.ToString + Localization.Labels.Separator + Localization.StringTable.InheritanceFlagsLabel + Me.InheritanceFlags.ToString + Localization.Labels.Separator + Localization.StringTable.ObjectTypeLabel + xObjectType + Localization.Labels.Separator + Localization.StringTable.InheritedObjectTypeLabel + xInheritedObjectType + Localization.Labels.Separator
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function

        ''' <summary>
        ''' True for All and Descendents, the two types that pass the rule on to descendant objects.
        ''' Over the five defined ActiveDirectorySecurityInheritance values, GetIsLimitToContainer
        ''' returns True for exactly the other three, so the two results are opposite.
        ''' </summary>
        Private Function GetIsFlowOn() As Boolean
            GetIsFlowOn = False
            Try
                If (Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.All) Or (Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.Descendents) Then Return True
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' True for None, Children and SelfAndChildren; a rule with All or Descendents gives False.
        ''' </summary>
        Private Function GetIsLimitToContainer() As Boolean
            GetIsLimitToContainer = False
            Try
                If (Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.None) Or (Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.Children) Or (Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.SelfAndChildren) Then Return True
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Maps the resolved Right to its localized kind text, testing generic, class, extended and
        ''' property in that order and returning the first that holds. If none holds the result is
        ''' empty. It reads Right, so it can trigger GetAddRight.
        ''' </summary>
        Private Function GetRightsType() As String
            GetRightsType = String.Empty
            Try
                If Me.Right.IsGenericRight Then
                    GetRightsType = Localization.SecurityPopularStrings.strFrSecurityPopularGenericRight
                    Exit Function
                End If
                If Me.Right.IsClassRight Then
                    GetRightsType = Localization.SecurityPopularStrings.strFrSecurityPopularClassRight
                    Exit Function
                End If
                If Me.Right.IsExtendedRight Then
                    GetRightsType = Localization.SecurityPopularStrings.strFrSecurityPopularExtendedRight
                    Exit Function
                End If
                If Me.Right.IsPropertyRight Then
                    GetRightsType = Localization.SecurityPopularStrings.strFrSecurityPopularPropertyRight
                    Exit Function
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Describes where the rule applies. With an empty inherited object type the result depends
        ''' only on InheritanceType: None gives ThisObjectOnly, All and SelfAndChildren both give
        ''' ThisObjectAndChildObjects, and Descendents and Children both give ChildObjectsOnly. The
        ''' text alone therefore cannot tell All from SelfAndChildren.
        ''' </summary>
        Private Function GetApplyTo() As String
            GetApplyTo = String.Empty
            Try
                If Me.InheritedObjectType.ToString = Localization.Labels.EmptyGuidString Then
                    If Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.None Then
                        GetApplyTo = Localization.ApplyToNames.ThisObjectOnly
                        Exit Function
                    End If
                    If Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.All Then
                        GetApplyTo = Localization.ApplyToNames.ThisObjectAndChildObjects
                        Exit Function
                    End If
                    If Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.Descendents Then
                        GetApplyTo = Localization.ApplyToNames.ChildObjectsOnly
                        Exit Function
                    End If
                    If Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.SelfAndChildren Then
                        GetApplyTo = Localization.ApplyToNames.ThisObjectAndChildObjects
                        Exit Function
                    End If
                    If Me.InheritanceType = DirectoryServices.ActiveDirectorySecurityInheritance.Children Then
                        GetApplyTo = Localization.ApplyToNames.ChildObjectsOnly
                        Exit Function
                    End If
                Else
                    ' Expects InheritedObjectType to match an entry in ArrClassRights. With no
                    ' match the result is empty.
                    Dim xClass As AddRight = GetAddRightClass(Me.InheritedObjectType.ToString)
                    If Not xClass Is Nothing Then GetApplyTo = xClass.StringApplyTo
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Returns NotInheritedText for a rule that is not inherited. For an inherited rule it
        ''' returns the DisName of the first AddAdParent in arrInheritedRules whose Rule matches
        ''' this one, inheritance type included. With no match or an empty list the result is empty.
        ''' An item that is not an AddAdParent makes the loop throw, which also leaves the result
        ''' empty.
        ''' </summary>
        Private Function GetInheritedFrom() As String
            GetInheritedFrom = String.Empty
            Try
                If Me.IsInherited = False Then
                    Return Localization.Labels.NotInheritedText
                Else
                    For Each xAddParent As AddAdParent In Me.arrInheritedRules
                        If Me.CompareTo(xAddParent.Rule, True) Then
                            Return xAddParent.DisName
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Builds the rights text. The generic flag list comes first and is returned as it is for a
        ''' generic right. For other rights the first matching bit group returns a formatted string
        ''' built from Right.DisplayName, and the generic list is dropped. Only when no listed bit
        ''' is set is the list kept, with the right's name appended.
        ''' </summary>
        Private Function GetRightsDisplayName() As String
            GetRightsDisplayName = String.Empty
            Try
                ' The flags text of the rights is split on CommaSpace. Each flag name that matches
                ' an entry in ArrADGenericRights, ignoring case, adds CommaSpace and then its
                ' display name. Flag names with no entry add nothing.
                Dim xArr() As String = Split(Me.ActiveDirectoryRights.ToString, Localization.StringResources2.CommaSpace)
                For Each xMember As String In xArr
                    For Each xAddAccess As AddRight In Arrs.ArrADGenericRights
                        If xMember.ToLower(System.Globalization.CultureInfo.CurrentCulture) = xAddAccess.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                            GetRightsDisplayName &= Localization.StringResources2.CommaSpace & xAddAccess.DisplayName
                        End If
                    Next
                Next
                ' Removes only the first CommaSpace. With matches A and B, the text built is
                ' CommaSpace+A+CommaSpace+B, and this leaves A+CommaSpace+B.
                GetRightsDisplayName = Replace(GetRightsDisplayName, Localization.StringResources2.CommaSpace, String.Empty, 1, 1)
                If Me.Right.IsGenericRight Then Exit Function
                ' Each test X = (X Or mask) is True when every mask bit is set in X, so
                ' combinations are tested before single bits. Example: CreateChild, DeleteChild
                ' and ReadProperty together pass this first test and return the create/delete
                ' text. ReadProperty alone fails the first four tests and passes the fifth, giving
                ' the read-only text.
                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.CreateChild Or DirectoryServices.ActiveDirectoryRights.DeleteChild) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularCreateDeleteAllObjects(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.CreateChild) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularCreateObjects(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.DeleteChild) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularDeleteObjects(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ReadProperty Or DirectoryServices.ActiveDirectoryRights.WriteProperty) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularReadWrite(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ReadProperty) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularRead(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.WriteProperty) Then
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularWrite(Me.Right.DisplayName)
                ElseIf Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ExtendedRight) Then
                    ' ExtendedRight returns the same ReadWrite text as the combined read-and-write
                    ' test.
                    Return Localization.SecurityPopularStrings.strFrSecurityPopularReadWrite(Me.Right.DisplayName)
                Else
                    ' No listed bit is set, so SingleSpace and the right's name are appended to the
                    ' generic list.
                    GetRightsDisplayName &= Localization.StringResources2.SingleSpace & Me.Right.DisplayName
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function

        'Validate IsRead And IsWrite
        Private Sub ValidateIsReadIsWrite()
            Try
                ' Sets IsRead and IsWrite from the rights bits with the same ordered mask tests as
                ' GetRightsDisplayName: CreateChild counts as read, DeleteChild as write,
                ' ReadProperty as read, WriteProperty as write, and ExtendedRight as both. It only
                ' sets flags to True and stops at the first match, so a flag a caller set earlier
                ' stays set, and generic rights are left untouched. The writes go through setters
                ' that do not call back here. Example: ReadProperty with WriteProperty sets both;
                ' WriteProperty alone sets only IsWrite.
                If Right.IsGenericRight Then Exit Sub
                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.CreateChild Or DirectoryServices.ActiveDirectoryRights.DeleteChild) Then
                    Me.IsRead = True
                    Me.IsWrite = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.CreateChild) Then
                    Me.IsRead = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.DeleteChild) Then
                    Me.IsWrite = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ReadProperty Or DirectoryServices.ActiveDirectoryRights.WriteProperty) Then
                    Me.IsRead = True
                    Me.IsWrite = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ReadProperty) Then
                    Me.IsRead = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.WriteProperty) Then
                    Me.IsWrite = True
                    Exit Sub
                End If

                If Me.ActiveDirectoryRights = (Me.ActiveDirectoryRights Or DirectoryServices.ActiveDirectoryRights.ExtendedRight) Then
                    Me.IsRead = True
                    Me.IsWrite = True
                    Exit Sub
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Resolves the object-type GUID into an AddRight. An empty GUID gives a new AddRight
        ''' marked generic. Otherwise the cached extended, class and property lists are tried in
        ''' that order, then three directory searches. The first search that returns a non-empty
        ''' name gives a new AddRight holding that name and the GUID. If every step fails the result
        ''' is Nothing, left there by the property lookup.
        ''' </summary>
        Private Function GetAddRight() As AddRight
            GetAddRight = New AddRight
            Dim xErrorString As String
            Try

                If Me.ObjectType.ToString = Localization.Labels.EmptyGuidString Then
                    GetAddRight.IsGenericRight = True
                    Exit Function
                End If

                'Establish the right.
                GetAddRight = GetAddRightExtended(Me.ObjectType.ToString)
                If Not GetAddRight Is Nothing Then Exit Function
                GetAddRight = GetAddRightClass(Me.ObjectType.ToString)
                If Not GetAddRight Is Nothing Then Exit Function

                GetAddRight = GetAddRightProperty(Me.ObjectType.ToString)
                If Not GetAddRight Is Nothing Then Exit Function

                'Is this a valid GUID string?
                Dim xRights As New ADFind(Me.AddDomain.ExtendedRightsAdsPath, Localization.StringTableTwo.Message54, Localization.LocalizedStrings.strFrRightsGUID, Me.ObjectType.ToString)
                xErrorString = xRights.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                If xErrorString <> String.Empty Then
                    'This is a valid GUID case 1.
                    GetAddRight = New AddRight
                    GetAddRight.RightName = xErrorString

                    GetAddRight.GuidString = Me.ObjectType.ToString
                    GetAddRight.Guid = New Guid(GetAddRight.GuidString)

                    Exit Function
                End If

                'Is this a valid GUID string?
                Dim xSchemaS As New ADFind(Me.AddDomain.SchemaAdsPath, Localization.StringTableTwo.Message55, Localization.LocalizedStrings.strFrSchemaGUID, Localization.Helpers.GuidFormatter.ConvertGuidToOctectString(Me.ObjectType))
                xErrorString = xSchemaS.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                If xErrorString <> String.Empty Then
                    'This is a valid GUID case 2.
                    GetAddRight = New AddRight
                    GetAddRight.RightName = xErrorString

                    GetAddRight.GuidString = Me.ObjectType.ToString
                    GetAddRight.Guid = New Guid(GetAddRight.GuidString)

                    Exit Function
                End If

                'Is this a valid GUID string?
                Dim xSchema As New ADFind(Me.AddDomain.SchemaAdsPath, Localization.StringTableTwo.Message29, Localization.LocalizedStrings.strFrSchemaGUID, Localization.Helpers.GuidFormatter.ConvertGuidToOctectString(Me.ObjectType))
                xErrorString = xSchema.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                If xErrorString <> String.Empty Then
                    'This is a valid GUID case 3.
                    GetAddRight = New AddRight
                    GetAddRight.RightName = xErrorString

                    GetAddRight.GuidString = Me.ObjectType.ToString
                    GetAddRight.Guid = New Guid(GetAddRight.GuidString)

                    Exit Function
                End If
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Returns the first ArrExtendedRights entry whose GuidString equals the argument, ignoring
        ''' case under the current culture, or Nothing. Only GuidString is compared, never a right
        ''' name.
        ''' </summary>
        Private Shared Function GetAddRightExtended(ByVal strGuidOrRightName As String) As AddRight
            GetAddRightExtended = Nothing
            Try
                For Each xAddRight As AddRight In Localization.Helpers.MustHaveHelper.ArrExtendedRights
                    If strGuidOrRightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = xAddRight.GuidString.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        Return xAddRight
                    End If
                Next
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' The same search over ArrPropertyRights.
        ''' </summary>
        Private Shared Function GetAddRightProperty(ByVal strGuidOrRightName As String) As AddRight
            GetAddRightProperty = Nothing
            Try
                For Each xAddRight As AddRight In Localization.Helpers.MustHaveHelper.ArrPropertyRights
                    If strGuidOrRightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = xAddRight.GuidString.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        Return xAddRight
                    End If
                Next
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' The same search over ArrClassRights; GetApplyTo also uses it to match the inherited
        ''' object type.
        ''' </summary>
        Private Shared Function GetAddRightClass(ByVal strGuidOrRightName As String) As AddRight
            GetAddRightClass = Nothing
            Try
                For Each xAddRight As AddRight In Localization.Helpers.MustHaveHelper.ArrClassRights
                    If strGuidOrRightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = xAddRight.GuidString.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        Return xAddRight
                    End If
                Next
            Catch ex As Exception
                Dim xErr As New ErrControl(ex)
                xErr.FormErCon()
            End Try
        End Function
    End Class
End Namespace
