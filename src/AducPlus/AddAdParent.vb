' Pairs a distinguished name with either a single access rule or an authorization rule collection.
' Each constructor fills only its own kind and leaves the other member Nothing, so callers must
' check which one is set.
Namespace AducPlus
Public Class AddAdParent
    Public myRule As myActiveDirectoryAccessRule
    Public myRuleCollection As System.Security.AccessControl.AuthorizationRuleCollection
    Public myDisName As String
    Public Sub New(ByVal sRule As myActiveDirectoryAccessRule, ByVal strDisName As String)
        Me.myRule = sRule
        Me.myDisName = strDisName
    End Sub
    Public Sub New(ByVal sRuleCollection As System.Security.AccessControl.AuthorizationRuleCollection, ByVal strDisName As String)
        Me.myRuleCollection = sRuleCollection
        Me.myDisName = strDisName
    End Sub
    ''' <summary>
    ''' The public fields and these properties share the same storage, so a write through either one
    ''' is seen by both.
    ''' </summary>
    Public Property Rule() As myActiveDirectoryAccessRule
        Get
            Return myRule
        End Get
        Set(ByVal value As myActiveDirectoryAccessRule)
            myRule = value
        End Set
    End Property
    Public Property RuleCollection() As System.Security.AccessControl.AuthorizationRuleCollection
        Get
            Return myRuleCollection
        End Get
        Set(ByVal value As System.Security.AccessControl.AuthorizationRuleCollection)
            myRuleCollection = value
        End Set
    End Property
    Public Property DisName() As String
        Get
            Return myDisName
        End Get
        Set(ByVal value As String)
            myDisName = value
        End Set
    End Property
End Class
End Namespace
