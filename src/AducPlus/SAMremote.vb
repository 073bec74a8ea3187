' Opens a directory connection to one computer and returns the children of a chosen schema class,
' each wrapped with that computer's item. Info resolves its values lazily: the checker comes from
' the computer item, the domain and computer name come from the checker, and the connection is
' built from the computer name. GetGroupArray reads the connection once and then closes and clears
' it.
Imports System.DirectoryServices
Namespace AducPlus

Public Class SAMremote
    Public myInfo As Info
    Public Sub New(ByVal sComputerItem As myListViewItem)
        myInfo = New Info(sComputerItem)
    End Sub
    Public Function GetGroupArray() As ArrayList
        Dim myArray As New ArrayList
        Try
            ' The first read of ConnRoot here is what opens the connection.
            For Each myDE As DirectoryEntry In myInfo.ConnRoot.Children
                ' Compared in lower case, so the match ignores case.
                If myDE.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture) = [of].qq.hve Then
                    myArray.Add(New AddSamTokenSID(myInfo.ComputerItem, myDE))
                Else
                    ' Entries that are not kept are disposed at once; kept entries stay open
                    ' inside their wrappers.
                    myDE.Dispose()
                End If
            Next
        Catch myException As Exception
            ' An error is reported and ends the loop, so the groups found before it are still
            ' returned.
            Dim myEr As New ErrControl(myException)
            myEr.FormErCon()
        Finally
            DoCloseConn(myInfo.ConnRoot)
            ' Clearing it makes the next read of ConnRoot open a new connection.
            myInfo.ConnRoot = Nothing
        End Try
        Return myArray
    End Function
    Private Shared Function Conn(ByVal sComputer As String) As DirectoryEntry
        Dim mySAMremote As DirectoryEntry = Nothing
        Try
            ' The path is the computer name placed between two fixed parts; on failure the error
            ' is reported and Nothing is returned.
            mySAMremote = New DirectoryEntry([of].rc.igv & sComputer & [of].rc.igx)
        Catch myException As Exception
            Dim myEr As New ErrControl(myException)
            myEr.FormErCon()
        End Try
        Return mySAMremote
    End Function
    Public Shared Sub DoCloseConn(ByVal sConn As DirectoryEntry)
        ' Either reference may be Nothing, so both calls are guarded.
        If sConn IsNot Nothing Then sConn.Close()
        If sConn IsNot Nothing Then sConn.Dispose()
    End Sub
    Public Structure Info

        Private myChecker As ConnChecker
        Public ComputerItem As myListViewItem
        Public Sub New(ByVal sComputerItem As myListViewItem)
            ComputerItem = sComputerItem
        End Sub
        Public Property Checker As ConnChecker
            Get
                ' While a computer item is set, each read takes its checker again and overrides
                ' any value set earlier.
                If ComputerItem IsNot Nothing Then myChecker = ComputerItem.Checker
                Return myChecker
            End Get
            Set(ByVal value As ConnChecker)
                myChecker = value
            End Set
        End Property
        Private myAddDomain As AddDomain
        Public Property AddDomain As AddDomain
            Get
                ' Cached after the first non-Nothing value, so later changes to the checker are
                ' not seen.
                If myAddDomain Is Nothing Then myAddDomain = Checker.AddDomain
                Return myAddDomain
            End Get
            Set(ByVal value As AddDomain)
                myAddDomain = value
            End Set
        End Property
        Private myComputer As String
        Public Property Computer As String
            Get
                If myComputer Is Nothing Then myComputer = Checker.Computer
                Return myComputer
            End Get
            Set(ByVal value As String)
                myComputer = value
            End Set
        End Property
        Private myConnRoot As DirectoryEntry
        Public Property ConnRoot As DirectoryEntry
            Get
                If myConnRoot Is Nothing Then myConnRoot = Conn(Computer)
                Return myConnRoot
            End Get
            Set(ByVal value As DirectoryEntry)
                myConnRoot = value
            End Set
        End Property
    End Structure
End Class
End Namespace
