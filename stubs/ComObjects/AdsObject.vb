' Stand-in for ADSI's binding of a directory path to its object (GetObject("LDAP://...")), which has
' no COM here: the IADsUser members the program calls, done through System.DirectoryServices
' against the directory server of the settings.
Imports System.DirectoryServices
Imports System.Security.Principal

Namespace AducPlus
Public Module AdsObjects
    ''' <summary>
    ''' Takes the place of Visual Basic's GetObject for the program's code: a directory path gives its
    ''' object.
    ''' </summary>
    Public Function GetObject(ByVal strPath As String) As Object
        Return New ComObjects.AdsObject(New DirectoryEntry(strPath))
    End Function
End Module
End Namespace

Namespace ComObjects
Public Class AdsObject

    Private ReadOnly Entry As DirectoryEntry

    Public Sub New(ByVal sEntry As DirectoryEntry)
        Entry = sEntry
    End Sub

    Public Sub GetInfo()
        Entry.RefreshCache()
    End Sub

    Public Sub SetInfo()
        Entry.CommitChanges()
    End Sub

    Public Property IsAccountLocked As Boolean
        Get
            Return CBool(Entry.InvokeGet("IsAccountLocked"))
        End Get
        Set(ByVal value As Boolean)
            Entry.InvokeSet("IsAccountLocked", value)
        End Set
    End Property

    ''' <summary>
    ''' Written to accountExpires as the time in 100-nanosecond steps since 1601 (UTC).
    ''' </summary>
    Public WriteOnly Property AccountExpirationDate As Date
        Set(ByVal value As Date)
            Entry.Properties("accountExpires").Value = value.ToFileTimeUtc().ToString()
        End Set
    End Property

    ''' <summary>
    ''' All values of an attribute; an attribute without values throws, as ADSI does.
    ''' </summary>
    Public Function GetEx(ByVal strName As String) As Object()
        Dim oValues As PropertyValueCollection = Entry.Properties(strName)
        If oValues.Count = 0 Then Throw New Runtime.InteropServices.COMException("The directory property cannot be found in the cache.", &H8000500DI)
        Dim arrValues(oValues.Count - 1) As Object
        oValues.CopyTo(arrValues, 0)
        Return arrValues
    End Function

    ''' <summary>
    ''' Control code 4 deletes the given values. A SID given in its S-1-... form is deleted as its
    ''' binary value.
    ''' </summary>
    Public Sub PutEx(ByVal intControl As Integer, ByVal strName As String, ByVal arrValues As Object())
        If intControl <> 4 Then Throw New NotSupportedException()
        For Each oValue As Object In arrValues
            If TypeOf oValue Is String AndAlso CStr(oValue).StartsWith("S-1-", StringComparison.OrdinalIgnoreCase) Then
                Dim oSid As New SecurityIdentifier(CStr(oValue))
                Dim bytSid(oSid.BinaryLength - 1) As Byte
                oSid.GetBinaryForm(bytSid, 0)
                oValue = bytSid
            End If
            Dim oValues As PropertyValueCollection = Entry.Properties(strName)
            For i As Integer = oValues.Count - 1 To 0 Step -1
                If IsSameValue(oValues(i), oValue) Then oValues.RemoveAt(i)
            Next
        Next
    End Sub

    Private Shared Function IsSameValue(ByVal oStored As Object, ByVal oGiven As Object) As Boolean
        If TypeOf oStored Is Byte() AndAlso TypeOf oGiven Is Byte() Then Return DirectCast(oStored, Byte()).SequenceEqual(DirectCast(oGiven, Byte()))
        Return Object.Equals(oStored, oGiven)
    End Function

End Class
End Namespace
