' Reads the shared folders of a connected machine over WMI and turns each one into an
' AddShareProps record, fetching a share's permissions only when they are first asked for.
' WMIshares runs one share query against the ConnChecker's scope, wraps each returned object in a
' WMIshare that copies its values out, and collects the results. AddShareProps later creates a
' WMIsharePermissions, which queries that share's security setting, invokes its
' security-descriptor method and converts each DACL entry through WMIace into a list sorted by
' account name. Failures while reading are passed to ErrControl rather than thrown, so callers get
' whatever was read before the failure.
Imports System.Management
Imports Localization

Namespace AducPlus
''' <summary>
''' Holds the shares of one connection; the query runs at most once per instance, on the first read
''' of Shares.
''' </summary>
Public Class WMIshares

    'declare class variables...
    '**************************************************************************************
    Private mySChecker As ConnChecker
    Private myShares As List(Of AddShareProps)


    Public Sub New(ByVal sChecker As ConnChecker)
        mySChecker = sChecker
    End Sub


    Public ReadOnly Property Shares As List(Of AddShareProps)
        Get
            If myShares Is Nothing Then
                ' The list is created before PopulateShareProps runs because ReadDrive adds into
                ' it; if the query fails, the empty or partial list is still cached and never
                ' re-queried.
                myShares = New List(Of AddShareProps)
                PopulateShareProps()
            End If
            Return myShares
        End Get
    End Property

    Private Sub PopulateShareProps()

        Try
            ReadQuery()

        Catch ex As Exception

            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()

        Finally
            ' The searcher is disposed even after an error, but myQuery keeps the disposed
            ' instance, which is harmless only because Shares never calls PopulateShareProps
            ' twice.
            DisposeQuery(Query)

        End Try
    End Sub

    Private Sub ReadQuery()
        For Each drive As ManagementObject In Query.Get
            ReadDrive(drive)
        Next
    End Sub

    Private Sub ReadDrive(ByVal drive As ManagementObject)
        Try
            ' The WMIshare is built and its ShareProps read in this one statement, so every
            ' property read happens before the Finally block disposes drive; the AddShareProps
            ' keeps only the strings and numbers passed to it, not the WMI object.
            myShares.Add(New WMIshare(mySChecker, drive).ShareProps)
        Catch ex As Exception
            ' A failure on one share is reported here and the loop in ReadQuery carries on with
            ' the next share, so one unreadable share drops only itself from the list.
            Dim earlyEx As New ErrControl(ex)
            earlyEx.FormErCon()
        Finally
            DisposeQuery(drive)
        End Try

    End Sub


    '***********************************************************************************************

    'query the connected machine for all shares
    '***********************************************************************************************

    Private myObjQuery As ObjectQuery

    Private ReadOnly Property ObjQuery As ObjectQuery
        Get
            If myObjQuery Is Nothing Then
                myObjQuery = New ObjectQuery(WmiQueries.strFrSELECTFROMWin32_Share)
            End If
            Return myObjQuery
        End Get
    End Property


    Private myQuery As ManagementObjectSearcher
    Private ReadOnly Property Query As ManagementObjectSearcher
        Get
            If myQuery Is Nothing Then
                myQuery = New ManagementObjectSearcher(mySChecker.Scope, ObjQuery)
            End If

            Return myQuery
        End Get
    End Property

    ''' <summary>
    ''' The two overloads differ only in parameter type; overload resolution picks the searcher
    ''' version for Query and the object version for each enumerated share.
    ''' </summary>
    Private Shared Sub DisposeQuery(ByVal q As ManagementObjectSearcher)
        If q IsNot Nothing Then
            q.Dispose()
        End If
    End Sub

    Private Shared Sub DisposeQuery(ByVal q As ManagementObject)
        If q IsNot Nothing Then
            q.Dispose()
        End If
    End Sub

End Class

''' <summary>
''' Wraps one share object and copies its properties into a single cached AddShareProps on the first
''' read of ShareProps.
''' </summary>
Public Class WMIshare

    '*************************************************************************************************
    'constructors
    '*************************************************************************************************
    ''' <summary>
    ''' The default constructor, reading the properties of a single WMI_Share object.
    ''' </summary>
    ''' <param name="sChecker">A ConnChecker object</param> 
    ''' <param name="sShare">A ManagementBaseObject containing share properties</param> 
    Public Sub New(ByVal sChecker As ConnChecker, ByVal sShare As ManagementBaseObject)
        mySChecker = sChecker
        mySh = sShare
    End Sub

    ''' <summary>
    ''' Supplying the folder name here presets myFolderName, so the FolderName getter never splits
    ''' LocalPath.
    ''' </summary>
    Public Sub New(ByVal sChecker As ConnChecker, ByVal sFolderName As String, sShare As ManagementBaseObject)
        mySChecker = sChecker
        FolderName = sFolderName
        mySh = sShare
    End Sub

    ''' <summary>
    ''' The main variables in this object
    ''' </summary>
    Private mySChecker As ConnChecker
    Private mySh As ManagementBaseObject
    Private myFolderName As String


    '*************************************************************************************************
    'private properties
    '*************************************************************************************************

    Private ReadOnly Property ShareName As String
        Get
            Return mySh.GetPropertyValue(MessageStrings.MessageText001).ToString
        End Get
    End Property

    Private ReadOnly Property LocalPath As String
        Get
            Return mySh.GetPropertyValue(MessageStrings.MessageText298).ToString
        End Get
    End Property

    Private ReadOnly Property Comment As String
        Get
            Return mySh.GetPropertyValue(MessageStrings.MessageText356).ToString
        End Get
    End Property

    Private ReadOnly Property AllowMaximum As Boolean
        Get
            ' DirectCast succeeds only if the value is already a boxed Boolean; any other type or
            ' a null value throws, which ReadDrive in WMIshares catches.
            Return DirectCast(mySh.GetPropertyValue(MessageStrings.MessageText357), Boolean)
        End Get
    End Property


    Private ReadOnly Property Type As UInt32
        Get
            ' DirectCast needs a boxed UInt32 exactly; a value boxed as another integer type would
            ' throw instead of converting.
            Return DirectCast(mySh.GetPropertyValue(ShareTypeProperties.strLcOpnn_Type), UInt32)
        End Get
    End Property

    Private ReadOnly Property MaximumAllowed As Integer
        Get
            Return CInt(mySh.GetPropertyValue(MessageStrings.MessageText358))
        End Get
    End Property

    Private Property FolderName As String
        Get
            If myFolderName Is Nothing Then
                ' Takes the last segment of LocalPath after splitting on the divider: a path A,
                ' divider, B, divider, C gives C; a path that ends with the divider gives an empty
                ' folder name.
                Dim splitPath() As String = Split(LocalPath, Separators.strDivider)
                myFolderName = splitPath(splitPath.Length - 1)

            End If

            Return myFolderName
        End Get
        Set(ByVal value As String)
            myFolderName = value
        End Set
    End Property

    Public ReadOnly Property ShareProps As AddShareProps
        Get
            If myProps Is Nothing Then
                ' MaximumAllowed 0 is stored as -1 in the AddShareProps, while any other value,
                ' such as 10, is passed through unchanged.
                If MaximumAllowed = 0 Then 'A share doesn't have this property if it is set all it's perms
                    myProps = New AddShareProps(mySChecker, FolderName, ShareName, Comment, LocalPath, AllowMaximum, -1, Type)

                Else
                    myProps = New AddShareProps(mySChecker, FolderName, ShareName, Comment, LocalPath, AllowMaximum, MaximumAllowed, Type)

                End If
            End If
            Return myProps
        End Get
    End Property

    Private myProps As AddShareProps


End Class

''' <summary>
''' Reads the permission entries of one share by name; the list is built once, on the first read of
''' SharePermissions, and then reused.
''' </summary>
Public Class WMIsharePermissions

    Sub New(ByVal sChecker As ConnChecker, ByVal strShareName As String)
        mySChecker = sChecker

        'e.g. SELECT * FROM Win32_LogicalShareSecuritySetting WHERE Name="TheShareName"
        myStrShareName = strShareName
    End Sub

    Private mySChecker As ConnChecker

    Private myStrShareName As String

    Private myInvokeOptions As New InvokeMethodOptions

    Private myOutParameters As ManagementBaseObject

    Private mySdRelative As ManagementBaseObject

    Private myDACLs() As ManagementBaseObject

    Private myList As List(Of SharePermissionEntry)

    Private mySharePermissionsAsString As String


    ReadOnly Property SharePermissions As List(Of SharePermissionEntry)
        Get
            If myList Is Nothing Then
                ' myList exists before PopulatePermissions so ReadDacl can add to it; a failed
                ' query leaves it empty, and that empty result is cached.
                myList = New List(Of SharePermissionEntry)

                Call PopulatePermissions()

                Call SortByAccountName()

            End If
            Return myList
        End Get
    End Property

    ReadOnly Property SharePermissionsAsString As String
        Get
            If mySharePermissionsAsString Is Nothing Then
                For Each sPermission As SharePermissionEntry In SharePermissions
                    ' Every entry is prefixed with the delimiter, and the Replace below removes
                    ' only the first occurrence: entries A and B give delimiter A delimiter B,
                    ' then A delimiter B.
                    mySharePermissionsAsString &= Helpers.Delimiters.SettingSaveDelimiter & sPermission.AsString
                Next
                mySharePermissionsAsString = Replace(mySharePermissionsAsString, Helpers.Delimiters.SettingSaveDelimiter, String.Empty, 1, 1)
            End If
            Return mySharePermissionsAsString
        End Get
    End Property

    'SECTION THREE: populating the sPermissions of this share
    '**************************************************************************************'
    Private Sub PopulatePermissions()

        Try

            ReadQuery()

        Catch ex As Exception

            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()

        Finally

            DisposeObjects()

        End Try
    End Sub


    Private Sub ReadQuery()

        For Each drive As ManagementObject In Query.Get

            ReadDrive(drive)

        Next

    End Sub
    Private Sub ReadDrive(ByVal drive As ManagementObject)

        Try

            ' Each security setting returned by the query is asked for its security descriptor;
            ' the descriptor's DACL array then holds one object per access entry.
            myOutParameters = drive.InvokeMethod(WmiAdsiNames.GetSecurityDescriptorMethod, Nothing, myInvokeOptions)

            mySdRelative = myOutParameters(WmiAdsiNames.DescriptorParameter)

            myDACLs = mySdRelative(WmiAdsiNames.DaclProperty)

            ReadDacls()


        Catch ex As Exception

            Dim iEx As New ErrControl(ex)
            iEx.FormErCon()

        Finally

            ' drive is disposed here per result, while the searcher and the last descriptor
            ' objects are disposed once in PopulatePermissions after the loop ends.
            DisposeObjects(drive)

        End Try

    End Sub

    Private Sub ReadDacls()

        For Each dacl As ManagementBaseObject In myDACLs
            ReadDacl(dacl)
        Next

    End Sub

    Private Sub ReadDacl(ByVal dacl As ManagementBaseObject)

        ' WMIace converts each raw access entry into a SharePermissionEntry; entries are appended
        ' in DACL order and only reordered afterwards by SortByAccountName.
        myList.Add(New WMIace(dacl).SharePermission)

    End Sub

    Private Sub SortByAccountName()
        ' Sorting runs after population so that both SharePermissions and SharePermissionsAsString
        ' see entries in ascending account order.
        myList.Sort(New SharePermissionEntryComparer(SortOrder.Ascending))
    End Sub

    'query the connected machine for the security setting of this share
    '***********************************************************************************************

    Private myObjQuery As ObjectQuery

    Private ReadOnly Property ObjQuery As ObjectQuery
        Get
            If myObjQuery Is Nothing Then
                myObjQuery = New ObjectQuery(WmiQueries.strFrSELECTFROMWin32_LogicalShareSecuritySetting(myStrShareName))
            End If
            Return myObjQuery
        End Get
    End Property

    Private myQuery As ManagementObjectSearcher
    Private ReadOnly Property Query As ManagementObjectSearcher
        Get
            If myQuery Is Nothing Then
                myQuery = New ManagementObjectSearcher(mySChecker.Scope, ObjQuery)
            End If

            Return myQuery
        End Get
    End Property

    '***********************************************************************************************

    Private Overloads Sub DisposeObjects()
        ' Runs once, from the Finally in PopulatePermissions, so Query is disposed even when
        ' reading failed.
        DisposeObjects(Query)
        DisposeObjects(myOutParameters)
        DisposeObjects(mySdRelative)
    End Sub

    Private Overloads Shared Sub DisposeObjects(ByVal subject As ManagementObjectSearcher)
        If subject IsNot Nothing Then
            subject.Dispose()
        End If
    End Sub

    Private Overloads Shared Sub DisposeObjects(ByVal subject As ManagementObject)
        If subject IsNot Nothing Then
            subject.Dispose()
        End If
    End Sub


    Private Overloads Shared Sub DisposeObjects(ByVal subject As ManagementBaseObject)
        If subject IsNot Nothing Then
            subject.Dispose()
        End If
    End Sub


End Class


''' <summary>
''' Plain record of one share; its permissions come either from the second constructor or lazily
''' from WMI through WMIPermissions.
''' </summary>
Public Class AddShareProps
    Public Checker As ConnChecker
    Public Foldername As String
    Public LocalPath As String
    Public Comment As String
    Public AllowMaximum As Boolean
    Public MaximumAllowed As Integer
    Public Type As UInt32
    Private myShareName As String

    Private myWMIPermissions As WMIsharePermissions
    Private mySharePermissions As List(Of SharePermissionEntry)
    Private myPermissionsString As String
    Private myAdPermissionsString As String
    Public myAdsPaths As List(Of String)

    Public Sub New(ByVal sChecker As ConnChecker, ByVal sFoldername As String, ByVal sShareName As String,
                   ByVal sComment As String, ByVal sLocalPath As String, ByVal sAllowMaximum As Boolean,
                   ByVal sMaximumAllowed As Integer, ByVal sType As UInt32)
        Checker = sChecker
        Foldername = sFoldername
        ShareName = sShareName
        Comment = sComment
        LocalPath = sLocalPath
        AllowMaximum = sAllowMaximum
        MaximumAllowed = sMaximumAllowed
        Type = sType
    End Sub

    Public Sub New(ByVal sChecker As ConnChecker, ByVal sFoldername As String, ByVal sShareName As String,
                   ByVal sComment As String, ByVal sLocalPath As String, ByVal sAllowMaximum As Boolean, ByVal sMaximumAllowed As Integer,
                   ByVal sType As UInt32, sSharePermissions As List(Of SharePermissionEntry))
        Checker = sChecker
        Foldername = sFoldername
        ShareName = sShareName
        Comment = sComment
        LocalPath = sLocalPath
        AllowMaximum = sAllowMaximum
        MaximumAllowed = sMaximumAllowed
        Type = sType
        ' Passing a list here means the SharePermissions getter never builds a
        ' WMIsharePermissions, so no WMI query runs for this share.
        SharePermissions = sSharePermissions
    End Sub

    Public Property ShareName As String
        Set(ByVal value As String)
            myShareName = value
        End Set
        Get
            Return myShareName
        End Get
    End Property

    Private ReadOnly Property WMIPermissions As WMIsharePermissions
        Get
            If myWMIPermissions Is Nothing Then
                ' Uses the share name as it stands at first use; changing ShareName afterwards
                ' does not change the query already built.
                myWMIPermissions = New WMIsharePermissions(Checker, ShareName)
            End If
            Return myWMIPermissions
        End Get
    End Property

    Public Property SharePermissions As List(Of SharePermissionEntry)
        Get
            If mySharePermissions Is Nothing Then
                ' The list returned by WMIsharePermissions is stored as it is, so later reads
                ' return that same cached list.
                mySharePermissions = WMIPermissions.SharePermissions
            End If
            Return mySharePermissions
        End Get
        Set(ByVal value As List(Of SharePermissionEntry))
            mySharePermissions = value
        End Set
    End Property

    Public ReadOnly Property PermissionsString As String
        Get
            ' Reset on every read, so the string always reflects the current SharePermissions
            ' list, including any list assigned through the setter.
            myPermissionsString = String.Empty

            For Each pEntry As SharePermissionEntry In SharePermissions
                myPermissionsString &= Helpers.Delimiters.SettingSaveDelimiter & pEntry.AsString
            Next
            ' Removes the leading delimiter added before the first entry, leaving entries joined
            ' by single delimiters.
            myPermissionsString = Replace(myPermissionsString, Helpers.Delimiters.SettingSaveDelimiter, String.Empty, 1, 1)

            Return myPermissionsString
        End Get
    End Property

    Public ReadOnly Property AdPermissionsString As String
        Get
            myAdPermissionsString = String.Empty

            For Each pEntry As SharePermissionEntry In SharePermissions
                ' Same joining as PermissionsString, but each entry uses its AsAdString form.
                myAdPermissionsString &= Helpers.Delimiters.SettingSaveDelimiter & pEntry.AsAdString
            Next
            myAdPermissionsString = Replace(myAdPermissionsString, Helpers.Delimiters.SettingSaveDelimiter, String.Empty, 1, 1)

            Return myAdPermissionsString
        End Get
    End Property

    Public Property AdsPaths As List(Of String)
        Get
            ' Never returns Nothing: a missing list is replaced by a new empty one that later
            ' callers share.
            If myAdsPaths Is Nothing Then
                myAdsPaths = New List(Of String)
            End If
            Return myAdsPaths
        End Get

        Set(value As List(Of String))
            myAdsPaths = value
        End Set
    End Property

    Public ReadOnly Property IsNormalShare As Boolean
        Get
            ' A share counts as normal only when Type is exactly 0.
            Return Type = 0
        End Get
    End Property

    Public ReadOnly Property IsAdminShare As Boolean
        Get
            ' The comparison is exact with the value whose only set bit is the top bit, so a Type
            ' with any other bit also set is not counted here.
            Return Type = 2147483648UI
        End Get
    End Property


End Class
End Namespace
