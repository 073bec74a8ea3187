Imports AducPlus
Imports Localization

''' <summary>
''' Windows that work on the selected object: the selection is put in ListCaches.Cache3 as the list
''' view does, then the window is opened from the tool window as MenuRedirect does. Each test checks
''' the kind and the controller the handler creates for that object.
''' </summary>
Public Class SelectionWindowTests

    Private Const UserRdns As String = "CN=John Doe,OU=Staff,OU=Company"
    Private Const GroupRdns As String = "CN=Sales,OU=Groups,OU=Company"

    Private Shared Function OpenOn(ByVal sKey As String, ByVal sRdns As String) As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf(sRdns)).RetItem())
        Try
            Dim f As New FormSecond(WindowTests.Tool)
            f.BuildForm(sKey)
            Assert.NotNull(f.InheritedItem)
            Assert.Contains(sRdns.ToUpperInvariant(), f.InheritedItem.AdsPath.ToUpperInvariant())
            Return f
        Finally
            ListCaches.Cache3.Clear()
        End Try
    End Function

    Private Shared Sub Done(ByVal f As FormSecond)
        f.Close()
        f.Dispose()
        WindowTests.Tool.Enabled = True
    End Sub

    <Fact>
    Public Sub J03_OpenSelectionInNewWindow()
        Dim f = OpenOn(PrimaryStrings.Text196, "OU=Staff,OU=Company")
        Assert.True(f.FormType.TypeIsNewWindowAndFromItems)
        Assert.NotNull(f.FormNewWindow)
        Done(f)
    End Sub

    <Fact>
    Public Sub J07_DoubleClickOpensProperties()
        Dim f = OpenOn(PrimaryStrings.Text082, UserRdns)
        Assert.True(f.FormType.TypeIsPropertiesAdAndProps)
        Assert.NotNull(f.FormPropertiesAD)
        Done(f)
    End Sub

    <Fact>
    Public Sub J09_RenameWindow()
        Dim f = OpenOn(PrimaryStrings.Text083, UserRdns)
        Assert.True(f.FormType.TypeIsPropertiesAdAndRename)
        Assert.NotNull(f.FormPropertiesAD)
        Done(f)
    End Sub

    <Fact>
    Public Sub J10_DeleteWindow()
        Dim f = OpenOn(PrimaryStrings.Text145, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndDeleteObject)
        Assert.NotNull(f.FormDelete)
        Done(f)
    End Sub

    <Fact>
    Public Sub J11_MoveWindow()
        Dim f = OpenOn(PrimaryStrings.Text146, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndAdMove)
        Assert.NotNull(f.FormAdMoveTo)
        Done(f)
    End Sub

    <Fact>
    Public Sub J13_ResetPasswordWindow()
        Dim f = OpenOn(PrimaryStrings.Text161, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndPassword)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    <Fact>
    Public Sub J14_SetAttributeWindow()
        Dim f = OpenOn(PrimaryStrings.Text180, UserRdns)
        Assert.True(f.FormType.TypeIsAttributeAndSet)
        Assert.NotNull(f.FormEnter)
        Done(f)
    End Sub

    <Fact>
    Public Sub J15_ConvertGroupWindow()
        Dim f = OpenOn(PrimaryStrings.Text128, GroupRdns)
        Assert.True(f.FormType.TypeIsGroupConvertAndConvert)
        Assert.NotNull(f.FormGroupConvert)
        Done(f)
    End Sub

    <Fact>
    Public Sub J17_SchemaAttributesWindow()
        Dim f = OpenOn(PrimaryStrings.Text115, "OU=Company")
        Assert.True(f.FormType.TypeIsSchemaAndAllAttributes)
        Assert.NotNull(f.FormSchema)
        Done(f)
    End Sub

    <Fact>
    Public Sub J18_MembersWindow()
        Dim f = OpenOn(PrimaryStrings.Text226, GroupRdns)
        Assert.True(f.FormType.TypeIsMembershipADAndMember)
        Assert.NotNull(f.FormMembershipAD)
        Done(f)
    End Sub

    <Fact>
    Public Sub J19_MakeMemberOfWindow()
        Dim f = OpenOn(PrimaryStrings.Text092, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndMakeMem)
        Assert.NotNull(f.FormMembershipCopy)
        Done(f)
    End Sub

    <Fact>
    Public Sub J20_SameMembershipsWindow()
        Dim f = OpenOn(PrimaryStrings.Text088, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndSameMemOf)
        Assert.NotNull(f.FormMembershipCopy)
        Done(f)
    End Sub

    <Fact>
    Public Sub J25_AccessTokenWindow()
        Dim f = OpenOn(PrimaryStrings.Text127, UserRdns)
        Assert.True(f.FormType.TypeIsAccessTokenAndAccessTokenRoot)
        Assert.NotNull(f.FormAccessToken)
        Done(f)
    End Sub

    <Fact>
    Public Sub J31_HomeDirectoryWindow()
        Dim f = OpenOn(PrimaryStrings.Text231, UserRdns)
        Assert.True(f.FormType.TypeIsFolderAndHomeDirectory)
        Assert.NotNull(f.FormHomeDirectory)
        Done(f)
    End Sub

    <Fact>
    Public Sub J40_SecurityWindow()
        Dim f = OpenOn(PrimaryStrings.Text165, UserRdns)
        Assert.True(f.FormType.TypeIsSecurityAndChange)
        Assert.NotNull(f.FormAdSecurity)
        Done(f)
    End Sub

    <Fact>
    Public Sub J42_EffectiveRightsTreeWindow()
        Dim f = OpenOn(PrimaryStrings.Text176, "OU=Company")
        Assert.True(f.FormType.TypeIsGetAdAclsAndAclactivedirectory)
        Assert.NotNull(f.FormGetActiveDirectoryAcls)
        Done(f)
    End Sub

    <Fact>
    Public Sub J65_FindLoggedChangesWindow()
        Dim f = OpenOn(PrimaryStrings.Text109, UserRdns)
        Assert.True(f.FormType.TypeIsEventViewerAndFind)
        Assert.NotNull(f.FormEventEnter)
        Done(f)
    End Sub

    <Fact>
    Public Sub J68_ExchangeWindow()
        Dim f = OpenOn(PrimaryStrings.Text098, UserRdns)
        Assert.True(f.FormType.TypeIsExchangeAndOpenFromMenu)
        Assert.NotNull(f.FormExchange)
        Done(f)
    End Sub

End Class
