' Carries the display data for one folder entry: name and paths, owner and permission text, size,
' two timestamps and a set of independent state flags. Every member is a plain property over a
' backing field with no logic, so nothing is derived or validated here, and callers fill and read
' each value directly. String fields start empty rather than Nothing, DateTime fields start at
' DateTime.MinValue and flags start False. DomainName is the exception and begins with a localized
' not-found text.
Imports Localization

Namespace AducPlus
Public Class AddFolder
    ''' <summary>
    ''' Starting at String.Empty lets callers concatenate or compare the text without Nothing
    ''' checks.
    ''' </summary>
    Private mFolderName As String = String.Empty
    Public Property FolderName As String
        Get
            Return mFolderName
        End Get
        Set(value As String)
            mFolderName = value
        End Set
    End Property

    Private mPath As String = String.Empty
    Public Property Path As String
        Get
            Return mPath
        End Get
        Set(value As String)
            mPath = value
        End Set
    End Property

    Private mOwner As String = String.Empty
    Public Property Owner As String
        Get
            Return mOwner
        End Get
        Set(value As String)
            mOwner = value
        End Set
    End Property

    ''' <summary>
    ''' Inheritance, rights and explicit-permission details are held as text rather than flags, in
    ''' whatever format the caller stores.
    ''' </summary>
    Private mInherited As String = String.Empty
    Public Property Inherited As String
        Get
            Return mInherited
        End Get
        Set(value As String)
            mInherited = value
        End Set
    End Property

    Private mAllrights As String = String.Empty
    Public Property Allrights As String
        Get
            Return mAllrights
        End Get
        Set(value As String)
            mAllrights = value
        End Set
    End Property

    Private mExplicit As String = String.Empty
    Public Property [Explicit] As String
        Get
            Return mExplicit
        End Get
        Set(value As String)
            mExplicit = value
        End Set
    End Property

    ''' <summary>
    ''' Stays at DateTime.MinValue until assigned; Lastwritetime behaves the same way.
    ''' </summary>
    Private mCreationtime As DateTime
    Public Property Creationtime As DateTime
        Get
            Return mCreationtime
        End Get
        Set(value As DateTime)
            mCreationtime = value
        End Set
    End Property

    Private mSize As String = String.Empty
    Public Property Size As String
        Get
            Return mSize
        End Get
        Set(value As String)
            mSize = value
        End Set
    End Property

    ''' <summary>
    ''' This flag and the ones after it are independent Booleans defaulting to False, and no
    ''' property sets or clears another.
    ''' </summary>
    Private mIsDelete As Boolean
    Public Property IsDelete As Boolean
        Get
            Return mIsDelete
        End Get
        Set(value As Boolean)
            mIsDelete = value
        End Set
    End Property

    Private mIsAcl As Boolean
    Public Property IsAcl As Boolean
        Get
            Return mIsAcl
        End Get
        Set(value As Boolean)
            mIsAcl = value
        End Set
    End Property

    Private mIsDomain As Boolean
    Public Property IsDomain As Boolean
        Get
            Return mIsDomain
        End Get
        Set(value As Boolean)
            mIsDomain = value
        End Set
    End Property

    Private mIsOwner As Boolean
    Public Property IsOwner As Boolean
        Get
            Return mIsOwner
        End Get
        Set(value As Boolean)
            mIsOwner = value
        End Set
    End Property

    Private mIsEnabled As Boolean
    Public Property IsEnabled As Boolean
        Get
            Return mIsEnabled
        End Get
        Set(value As Boolean)
            mIsEnabled = value
        End Set
    End Property

    Private mIsActive As Boolean
    Public Property IsActive As Boolean
        Get
            Return mIsActive
        End Get
        Set(value As Boolean)
            mIsActive = value
        End Set
    End Property

    Private mIsTouched As Boolean
    Public Property IsTouched As Boolean
        Get
            Return mIsTouched
        End Get
        Set(value As Boolean)
            mIsTouched = value
        End Set
    End Property

    Private mLastwritetime As DateTime
    Public Property Lastwritetime As DateTime
        Get
            Return mLastwritetime
        End Get
        Set(value As DateTime)
            mLastwritetime = value
        End Set
    End Property

    ''' <summary>
    ''' Kept separate from Path, so both forms of the location can be stored for one entry.
    ''' </summary>
    Private mLocalPath As String = String.Empty
    Public Property LocalPath As String
        Get
            Return mLocalPath
        End Get
        Set(value As String)
            mLocalPath = value
        End Set
    End Property

    Private mIsFirstNode As Boolean
    ''' <summary>
    ''' Specifies whether the folder item is the first node in a folder path, e.g.:
    ''' C:
    ''' </summary>
    Public Property IsFirstNode As Boolean
        Get
            Return mIsFirstNode
        End Get
        Set(value As Boolean)
            mIsFirstNode = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the localized not-found message, so an entry never assigned a domain shows that
    ''' text instead of an empty string.
    ''' </summary>
    Private mDomainName As String = InterfaceStrings.strFrInterfaceNotFoundInAnyDomain
    Public Property DomainName As String
        Get
            Return mDomainName
        End Get
        Set(value As String)
            mDomainName = value
        End Set
    End Property
End Class
End Namespace
