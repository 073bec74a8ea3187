' Stands in for System.DirectoryServices.ActiveDirectorySecurity and its rule types: the security
' descriptor of a directory object (nTSecurityDescriptor) on mscorlib's DirectoryObjectSecurity.
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace System.DirectoryServices

    <Flags>
    Public Enum ActiveDirectoryRights
        CreateChild = 1
        DeleteChild = 2
        ListChildren = 4
        Self = 8
        ReadProperty = 16
        WriteProperty = 32
        DeleteTree = 64
        ListObject = 128
        ExtendedRight = 256
        Delete = 65536
        ReadControl = 131072
        GenericExecute = 131076
        GenericWrite = 131112
        GenericRead = 131220
        WriteDacl = 262144
        WriteOwner = 524288
        GenericAll = 983551
        Synchronize = 1048576
        AccessSystemSecurity = 16777216
    End Enum

    Public Enum ActiveDirectorySecurityInheritance
        None = 0
        All = 1
        Descendents = 2
        SelfAndChildren = 3
        Children = 4
    End Enum

    Friend NotInheritable Class InheritanceMap
        Private Sub New()
        End Sub

        Public Shared Function Flags(ByVal t As ActiveDirectorySecurityInheritance) As InheritanceFlags
            If t = ActiveDirectorySecurityInheritance.None Then Return InheritanceFlags.None
            Return InheritanceFlags.ContainerInherit
        End Function

        Public Shared Function Propagation(ByVal t As ActiveDirectorySecurityInheritance) As PropagationFlags
            Select Case t
                Case ActiveDirectorySecurityInheritance.Descendents : Return PropagationFlags.InheritOnly
                Case ActiveDirectorySecurityInheritance.SelfAndChildren : Return PropagationFlags.NoPropagateInherit
                Case ActiveDirectorySecurityInheritance.Children : Return PropagationFlags.InheritOnly Or PropagationFlags.NoPropagateInherit
                Case Else : Return PropagationFlags.None
            End Select
        End Function

        Public Shared Function Inheritance(ByVal f As InheritanceFlags, ByVal p As PropagationFlags) As ActiveDirectorySecurityInheritance
            If (f And InheritanceFlags.ContainerInherit) = 0 Then Return ActiveDirectorySecurityInheritance.None
            Select Case p
                Case PropagationFlags.InheritOnly : Return ActiveDirectorySecurityInheritance.Descendents
                Case PropagationFlags.NoPropagateInherit : Return ActiveDirectorySecurityInheritance.SelfAndChildren
                Case PropagationFlags.InheritOnly Or PropagationFlags.NoPropagateInherit : Return ActiveDirectorySecurityInheritance.Children
                Case Else : Return ActiveDirectorySecurityInheritance.All
            End Select
        End Function
    End Class

    Public Class ActiveDirectoryAccessRule
        Inherits ObjectAccessRule

        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType)
            Me.New(identity, adRights, type, Guid.Empty, ActiveDirectorySecurityInheritance.None, Guid.Empty)
        End Sub
        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType, ByVal objectType As Guid)
            Me.New(identity, adRights, type, objectType, ActiveDirectorySecurityInheritance.None, Guid.Empty)
        End Sub
        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType, ByVal inheritanceType As ActiveDirectorySecurityInheritance)
            Me.New(identity, adRights, type, Guid.Empty, inheritanceType, Guid.Empty)
        End Sub
        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType, ByVal objectType As Guid, ByVal inheritanceType As ActiveDirectorySecurityInheritance)
            Me.New(identity, adRights, type, objectType, inheritanceType, Guid.Empty)
        End Sub
        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType, ByVal inheritanceType As ActiveDirectorySecurityInheritance, ByVal inheritedObjectType As Guid)
            Me.New(identity, adRights, type, Guid.Empty, inheritanceType, inheritedObjectType)
        End Sub
        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal type As AccessControlType, ByVal objectType As Guid, ByVal inheritanceType As ActiveDirectorySecurityInheritance, ByVal inheritedObjectType As Guid)
            MyBase.New(identity, CInt(adRights), False, InheritanceMap.Flags(inheritanceType), InheritanceMap.Propagation(inheritanceType), objectType, inheritedObjectType, type)
        End Sub
        Friend Sub New(ByVal identity As IdentityReference, ByVal accessMask As Integer, ByVal type As AccessControlType, ByVal objectType As Guid, ByVal isInherited As Boolean,
                       ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal inheritedObjectType As Guid)
            MyBase.New(identity, accessMask, isInherited, inheritanceFlags, propagationFlags, objectType, inheritedObjectType, type)
        End Sub

        Public ReadOnly Property ActiveDirectoryRights As ActiveDirectoryRights
            Get
                Return CType(AccessMask, ActiveDirectoryRights)
            End Get
        End Property

        Public ReadOnly Property InheritanceType As ActiveDirectorySecurityInheritance
            Get
                Return InheritanceMap.Inheritance(InheritanceFlags, PropagationFlags)
            End Get
        End Property
    End Class

    Public Class ActiveDirectoryAuditRule
        Inherits ObjectAuditRule

        Public Sub New(ByVal identity As IdentityReference, ByVal adRights As ActiveDirectoryRights, ByVal auditFlags As AuditFlags, ByVal objectType As Guid, ByVal inheritanceType As ActiveDirectorySecurityInheritance, ByVal inheritedObjectType As Guid)
            MyBase.New(identity, CInt(adRights), False, InheritanceMap.Flags(inheritanceType), InheritanceMap.Propagation(inheritanceType), objectType, inheritedObjectType, auditFlags)
        End Sub
        Friend Sub New(ByVal identity As IdentityReference, ByVal accessMask As Integer, ByVal auditFlags As AuditFlags, ByVal objectType As Guid, ByVal isInherited As Boolean,
                       ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal inheritedObjectType As Guid)
            MyBase.New(identity, accessMask, isInherited, inheritanceFlags, propagationFlags, objectType, inheritedObjectType, auditFlags)
        End Sub

        Public ReadOnly Property ActiveDirectoryRights As ActiveDirectoryRights
            Get
                Return CType(AccessMask, ActiveDirectoryRights)
            End Get
        End Property

        Public ReadOnly Property InheritanceType As ActiveDirectorySecurityInheritance
            Get
                Return InheritanceMap.Inheritance(InheritanceFlags, PropagationFlags)
            End Get
        End Property
    End Class

    Public Class ActiveDirectorySecurity
        Inherits DirectoryObjectSecurity

        Public Sub New()
        End Sub

#Region "Rules"
        Public Overloads Sub AddAccessRule(ByVal rule As ActiveDirectoryAccessRule)
            MyBase.AddAccessRule(rule)
        End Sub

        Public Overloads Function RemoveAccessRule(ByVal rule As ActiveDirectoryAccessRule) As Boolean
            Return MyBase.RemoveAccessRule(rule)
        End Function

        Public Overloads Sub RemoveAccessRuleSpecific(ByVal rule As ActiveDirectoryAccessRule)
            MyBase.RemoveAccessRuleSpecific(rule)
        End Sub

#End Region

#Region "Factories"
        Public Overrides ReadOnly Property AccessRightType As Type
            Get
                Return GetType(ActiveDirectoryRights)
            End Get
        End Property

        Public Overrides ReadOnly Property AccessRuleType As Type
            Get
                Return GetType(ActiveDirectoryAccessRule)
            End Get
        End Property

        Public Overrides ReadOnly Property AuditRuleType As Type
            Get
                Return GetType(ActiveDirectoryAuditRule)
            End Get
        End Property

        Public Overloads Overrides Function AccessRuleFactory(ByVal identityReference As IdentityReference, ByVal accessMask As Integer, ByVal isInherited As Boolean,
                                                              ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal type As AccessControlType) As AccessRule
            Return New ActiveDirectoryAccessRule(identityReference, accessMask, type, Guid.Empty, isInherited, inheritanceFlags, propagationFlags, Guid.Empty)
        End Function

        Public Overloads Overrides Function AccessRuleFactory(ByVal identityReference As IdentityReference, ByVal accessMask As Integer, ByVal isInherited As Boolean,
                                                              ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal type As AccessControlType,
                                                              ByVal objectType As Guid, ByVal inheritedObjectType As Guid) As AccessRule
            Return New ActiveDirectoryAccessRule(identityReference, accessMask, type, objectType, isInherited, inheritanceFlags, propagationFlags, inheritedObjectType)
        End Function

        Public Overloads Overrides Function AuditRuleFactory(ByVal identityReference As IdentityReference, ByVal accessMask As Integer, ByVal isInherited As Boolean,
                                                             ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal flags As AuditFlags) As AuditRule
            Return New ActiveDirectoryAuditRule(identityReference, accessMask, flags, Guid.Empty, isInherited, inheritanceFlags, propagationFlags, Guid.Empty)
        End Function

        Public Overloads Overrides Function AuditRuleFactory(ByVal identityReference As IdentityReference, ByVal accessMask As Integer, ByVal isInherited As Boolean,
                                                             ByVal inheritanceFlags As InheritanceFlags, ByVal propagationFlags As PropagationFlags, ByVal flags As AuditFlags,
                                                             ByVal objectType As Guid, ByVal inheritedObjectType As Guid) As AuditRule
            Return New ActiveDirectoryAuditRule(identityReference, accessMask, flags, objectType, isInherited, inheritanceFlags, propagationFlags, inheritedObjectType)
        End Function
#End Region

#Region "Changes"
        ''' <summary>True when rules, owner or group changed since the descriptor was read.</summary>
        Friend ReadOnly Property IsModified As Boolean
            Get
                ReadLock()
                Try
                    Return AccessRulesModified OrElse AuditRulesModified OrElse OwnerModified OrElse GroupModified
                Finally
                    ReadUnlock()
                End Try
            End Get
        End Property

        ''' <summary>The descriptor parts to write: those changed, else all parts read.</summary>
        Friend Function WrittenParts(ByVal readMasks As Integer) As Integer
            Dim parts As Integer = 0
            ReadLock()
            Try
                If OwnerModified Then parts = parts Or SecurityMasks.Owner
                If GroupModified Then parts = parts Or SecurityMasks.Group
                If AccessRulesModified Then parts = parts Or SecurityMasks.Dacl
                If AuditRulesModified Then parts = parts Or SecurityMasks.Sacl
            Finally
                ReadUnlock()
            End Try
            If parts = 0 Then parts = readMasks
            Return parts
        End Function

        Friend Sub ResetModified()
            WriteLock()
            Try
                AccessRulesModified = False : AuditRulesModified = False : OwnerModified = False : GroupModified = False
            Finally
                WriteUnlock()
            End Try
        End Sub
#End Region

    End Class

End Namespace
