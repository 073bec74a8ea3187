' Stands in for System.DirectoryServices.Protocols: an LDAP connection that sends modify requests
' with their controls (the show-deleted control for restoring a deleted object) to the directory
' server of the settings (System.DirectoryServices.StubConnection).
Imports System.Net
Imports Novell.Directory.Ldap

Namespace System.DirectoryServices.Protocols

    Public Enum AuthType
        Anonymous = 0
        Basic = 1
        Negotiate = 2
        Ntlm = 3
        Digest = 4
        Sicily = 5
        Dpa = 6
        Msn = 7
        External = 8
        Kerberos = 9
    End Enum

    Public Enum DirectoryAttributeOperation
        Add = 0
        Delete = 1
        Replace = 2
    End Enum

    Public Enum ResultCode
        Success = 0
        OperationsError = 1
        ProtocolError = 2
        UnwillingToPerform = 53
        NoSuchObject = 32
        InsufficientAccessRights = 50
        Other = 80
    End Enum

    Public Class DirectoryOperationException
        Inherits Exception
        Public ReadOnly Property Response As DirectoryResponse
        Public Sub New(ByVal response As DirectoryResponse, ByVal message As String)
            MyBase.New(message)
            Me.Response = response
        End Sub
    End Class

    Public Class LdapDirectoryIdentifier
        Public ReadOnly Property Servers As String()
        Public Sub New(ByVal server As String)
            Servers = New String() {server}
        End Sub
    End Class

    Public Class LdapSessionOptions
        Public Property ProtocolVersion As Integer = 3
    End Class

    Public Class DirectoryControl
        Public ReadOnly Property Type As String
        Public ReadOnly Property IsCritical As Boolean
        Public Sub New(ByVal type As String, ByVal value As Byte(), ByVal isCritical As Boolean, ByVal serverSide As Boolean)
            Me.Type = type
            Me.IsCritical = isCritical
        End Sub
    End Class

    Public Class ShowDeletedControl
        Inherits DirectoryControl
        Public Sub New()
            MyBase.New("1.2.840.113556.1.4.417", Nothing, True, True)
        End Sub
    End Class

    Public Class DirectoryControlCollection
        Inherits CollectionBase
        Public Function Add(ByVal control As DirectoryControl) As Integer
            Return InnerList.Add(control)
        End Function
        Friend Function ToLdap() As LdapControl()
            Dim list As New List(Of LdapControl)
            For Each c As DirectoryControl In InnerList
                list.Add(New LdapControl(c.Type, c.IsCritical, Nothing))
            Next
            Return list.ToArray()
        End Function
    End Class

    Public Class DirectoryAttributeModification
        Inherits CollectionBase
        Public Property Name As String
        Public Property Operation As DirectoryAttributeOperation = DirectoryAttributeOperation.Replace
        Public Function Add(ByVal value As String) As Integer
            Return InnerList.Add(value)
        End Function
        Friend Function ToLdap() As LdapModification
            Dim attribute As New LdapAttribute(Name)
            For Each v As String In InnerList
                attribute.addValue(v)
            Next
            Dim op As Integer = LdapModification.REPLACE
            If Operation = DirectoryAttributeOperation.Add Then op = LdapModification.ADD
            If Operation = DirectoryAttributeOperation.Delete Then op = LdapModification.DELETE
            Return New LdapModification(op, attribute)
        End Function
    End Class

    Public MustInherit Class DirectoryRequest
        Public ReadOnly Property Controls As New DirectoryControlCollection
    End Class

    Public Class ModifyRequest
        Inherits DirectoryRequest
        Public Property DistinguishedName As String
        Public ReadOnly Property Modifications As New List(Of DirectoryAttributeModification)
        Public Sub New(ByVal distinguishedName As String, ByVal ParamArray modifications As DirectoryAttributeModification())
            Me.DistinguishedName = distinguishedName
            Me.Modifications.AddRange(modifications)
        End Sub
    End Class

    Public MustInherit Class DirectoryResponse
        Public Property ResultCode As ResultCode
        Public Property ErrorMessage As String
    End Class

    Public Class ModifyResponse
        Inherits DirectoryResponse
    End Class

    Public Class LdapConnection
        Implements IDisposable
        Private ReadOnly host As String
        Private ReadOnly credential As NetworkCredential
        Private conn As Novell.Directory.Ldap.LdapConnection
        Public ReadOnly Property SessionOptions As New LdapSessionOptions

        Public Sub New(ByVal identifier As LdapDirectoryIdentifier, ByVal credential As NetworkCredential, ByVal authType As AuthType)
            host = StubConnection.MapHost(identifier.Servers(0))
            Me.credential = credential
        End Sub

        ''' <summary>Binds as the credential, or (the logon's credential) as the account of the settings.</summary>
        Public Sub Bind()
            Dim user As String = Nothing
            Dim pass As String = Nothing
            If credential IsNot Nothing AndAlso Not String.IsNullOrEmpty(credential.UserName) Then
                user = If(String.IsNullOrEmpty(credential.Domain), credential.UserName, credential.Domain & "\" & credential.UserName)
                pass = credential.Password
            End If
            conn = StubConnection.Connect(host, 0, user, pass)
        End Sub

        Public Function SendRequest(ByVal request As DirectoryRequest) As DirectoryResponse
            If conn Is Nothing Then Bind()
            Dim modify As ModifyRequest = TryCast(request, ModifyRequest)
            If modify Is Nothing Then Throw New NotSupportedException(request.GetType().Name)
            Dim mods As New List(Of LdapModification)
            For Each m As DirectoryAttributeModification In modify.Modifications
                mods.Add(m.ToLdap())
            Next
            Dim constraints As New LdapConstraints()
            For Each c As LdapControl In request.Controls.ToLdap()
                constraints.setControls(c)
            Next
            Dim response As New ModifyResponse
            Try
                conn.Modify(modify.DistinguishedName, mods.ToArray(), constraints)
                response.ResultCode = ResultCode.Success
            Catch ex As LdapException
                response.ResultCode = CType(ex.ResultCode, ResultCode)
                response.ErrorMessage = ex.LdapErrorMessage
                Throw New DirectoryOperationException(response, ex.Message)
            End Try
            Return response
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If conn IsNot Nothing AndAlso conn.Connected Then conn.Disconnect()
            conn = Nothing
        End Sub
    End Class
End Namespace
