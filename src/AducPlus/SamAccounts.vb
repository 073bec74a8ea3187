' Lists and edits the local user and group accounts of one computer through the WinNT provider,
' using the ConnChecker it is given for the computer and connection string. Each public call first
' sets Local to the class text used for filtering and checks gen.IsUp. It then works through the
' lazily created Conn entry, which a Finally block disposes, so the next call opens a new
' connection. Listing calls add AddSamItem results to the shared coll list. Rename and password
' calls commit the change and post a Messaging record, and a rename also queues an AddAdjust in
' the second list cache.
Namespace AducPlus
Public Class SamAccounts
    Private gen As ConnChecker
    ''' <summary>
    ''' Filter text. A child entry is kept only if its schema class name appears inside this text.
    ''' </summary>
    Private Local As String
    Private samEntry As DirectoryServices.DirectoryEntry
    Private nameToFiNd As String
    Private NewName As String

    ''' <summary>
    ''' Lives as long as this object, and each listing call adds to it.
    ''' </summary>
    Private coll As New ArrayList()
    Private mainConn As DirectoryServices.DirectoryEntry

    Sub New(ByVal sChecker As ConnChecker)
        gen = sChecker
    End Sub


    ''' <summary>
    ''' Returns the same coll instance that GetAllMembers fills.
    ''' </summary>
    Public Function AddLocalUsers() As ArrayList
        Local = Localization.StringTableTwo.Message63
        GetAllMembers()
        Return coll
    End Function


    Public Function AddLocalGroups() As ArrayList
        Local = Localization.StringTableTwo.Message64
        GetAllMembers()
        Return coll
    End Function

    ''' <summary>
    ''' Returns False when the computer is down or when any step throws; in that case the error is
    ''' shown, not passed on.
    ''' </summary>
    Public Function ChangeName(ByVal strNameToFind As String, ByVal strNewName As String) As Boolean
        Try
            Local = Localization.StringTableTwo.Message63
            If IsDown() Then
                Exit Function
            End If
            ' Finds the account by name among the computer's children and keeps it in samEntry for
            ' AddAttribute.
            samEntry = Conn.Children.Find(strNameToFind)
            nameToFiNd = strNameToFind
            NewName = strNewName
            samEntry.Rename(NewName)
            samEntry.CommitChanges()
            ' Must come after Rename and after nameToFiNd is set, because AddAttribute reads the
            ' object SID from samEntry and records the old name.
            AddAttribute(New AddProp(Localization.LocalizedStrings.strFrSamName), NewName)
            Dim fMsg As New AddProp(Localization.LocalizedStrings.strFrSamName)
            Dim mess As New Messaging(fMsg.Identifier, nameToFiNd, nameToFiNd, NewName, gen.Computer, Localization.StringTableOne.Text50, gen.AddDomain.DnsDomain)
            mess.DoAddMessage()
            Return True
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        Finally
            ' Both entries are released on every path, including the early exit and errors.
            DisposeConn(samEntry)
            DisposeConn(mainConn)
        End Try
    End Function


    Public Function ChangePassword(ByVal strNameToFind As String, ByVal strNewPassword As String) As Boolean
        Try
            Local = Localization.StringTableTwo.Message63
            If IsDown() Then
                Exit Function
            End If
            samEntry = Conn.Children.Find(strNameToFind)
            ' Secure authentication is set before the password method is invoked.
            samEntry.AuthenticationType = DirectoryServices.AuthenticationTypes.Secure

            ' Calls the provider method named by the AddProp PropName, passing the new password as
            ' its only argument.
            samEntry.Invoke(New AddProp(Localization.LocalizedStrings.strFrPassword).PropName, strNewPassword)

            samEntry.CommitChanges()

            Dim mess As New Messaging(gen.Computer, strNameToFind, String.Empty, String.Empty, String.Empty, Localization.StringTableOne.Text26, gen.AddDomain.DnsDomain)
            mess.DoAddMessage()
            Return True
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        Finally
            DisposeConn(samEntry)
            DisposeConn(mainConn)
        End Try
    End Function

    ''' <summary>
    ''' When the shared connection is passed in, mainConn is also reset so that the Conn getter
    ''' builds a new entry next time.
    ''' </summary>
    Private Sub DisposeConn(ByVal nConn As DirectoryServices.DirectoryEntry)
        If nConn Is Nothing Then
            Exit Sub
        End If
        nConn.Dispose()
        nConn.Close()
        If nConn Is mainConn Then mainConn = Nothing
        nConn = Nothing
    End Sub

    Private Function GetAllMembers() As ArrayList
        Try
            If IsDown() Then
                Exit Function
            End If
            ' Every child goes through GetProperties, which skips entries whose class is not in
            ' Local.
            For Each member As DirectoryServices.DirectoryEntry In Conn.Children
                GetProperties(member)
            Next
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        Finally
            DisposeConn(mainConn)
        End Try
        Return coll
    End Function

    Private Sub GetProperties(ByVal CollCounter As DirectoryServices.DirectoryEntry)
        ' Errors are handled per member, so one bad entry is reported and the rest of the loop
        ' still runs.
        Try
            If IsNotSamUserOrGroup(CollCounter) Then
                Exit Sub
            End If
            coll.Add(New AddSamItem(gen, CollCounter, Local).ReturnMe())
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub


    ''' <summary>
    ''' True only when samEntry's class appears in either filter text and its name equals strCheck,
    ''' ignoring case.
    ''' </summary>
    Private Function IsCurrent(ByVal strCheck As String) As Boolean
        If Not (IsLocalClass(Localization.StringTableTwo.Message63) Or IsLocalClass(Localization.StringTableTwo.Message64)) Then
            Exit Function
        End If
        If samEntry.Name.ToLower(Globalization.CultureInfo.CurrentCulture) <> strCheck.ToLower(Globalization.CultureInfo.CurrentCulture) Then
            Exit Function
        End If
        Return True
    End Function

    Private Sub AddAttribute(ByVal fMsg As AddProp, ByVal strNewValue As String)
        Try

            Dim aDj As New AddAdjust(fMsg, nameToFiNd, gen.Computer)
            aDj.PropData.NewValue = strNewValue
            aDj.IsAttribute = True
            ' Reads the objectSID bytes from the entry and stores them on the adjustment as the
            ' string SID.
            aDj.SID = ConvertToStringSid(CType(samEntry.InvokeGet(New AddProp(Localization.LocalizedStrings.strFrObjectSID).PropName), Byte()))
            Localization.ListCaches.Cache2.Add(aDj)
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub

    Private Function ConvertToStringSid(ByVal mySid As Byte()) As String
        ' Parses the binary SID starting at offset 0 and returns it in the standard "S-1-..." text
        ' form.
        Dim secId As New System.Security.Principal.SecurityIdentifier(mySid, 0)
        Return secId.ToString
    End Function

    Private Function IsLocalClass(ByVal strCheck As String) As Boolean
        ' This is a containment test, not an equality test: the class name only has to appear
        ' inside strCheck.
        If Not strCheck.ToLower(Globalization.CultureInfo.CurrentCulture) _
            .Contains(samEntry.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
            Exit Function
        End If
        Return True
    End Function

    Public Property Conn() As DirectoryServices.DirectoryEntry
        Get
            If Me.mainConn Is Nothing Then
                ' Built on first use from the WinNT prefix, the checker's connection string and
                ' the computer class suffix.
                mainConn = New DirectoryServices.DirectoryEntry(Localization.StringResources2.WinNTPrefix & gen.ConString & Localization.StringResources2.ComputerClassSuffix)
            End If
            Return Me.mainConn
        End Get
        Set(ByVal Value As DirectoryServices.DirectoryEntry)
            mainConn = Value
        End Set
    End Property

    Private Function IsDown() As Boolean
        If gen.IsUp Then
            Exit Function
        End If
        Return True
    End Function

    Private Function IsNotSamUserOrGroup(ByVal coll As DirectoryServices.DirectoryEntry) As Boolean
        ' Ignores case and tests containment: an entry whose class name does not appear in Local
        ' returns True and is skipped.
        If Local.ToLower(Globalization.CultureInfo.CurrentCulture) _
                   .Contains(coll.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
            Exit Function
        End If
        Return True
    End Function
End Class
End Namespace
