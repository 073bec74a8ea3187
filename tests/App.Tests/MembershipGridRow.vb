Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' A membership change made from a user's properties window (J19): the window's member-of row is
''' corrected after the change, and the window's next Apply writes no other row.
''' </summary>
Public Class MembershipGridRowTests
    Inherits ProgramTest

    ''' <summary>
    ''' "Make member of" from the properties window of a user whose account name differs from his
    ''' name, on the window's thread (named as the start names it), then Apply: the user is in the
    ''' group and keeps his account name.
    ''' </summary>
    <Fact>
    Public Sub J19_MakeMemberOfThenApplyKeepsTheAccountName()
        Dim id As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim account As String = "j19u" & id
        Dim rdns As String = "CN=J19 User " & id & ",OU=Staff,OU=Company"
        Dim u As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Staff,OU=Company")).Children.Add("CN=J19 User " & id, "user")
        u.Properties("sAMAccountName").Value = account
        u.CommitChanges()
        Dim g As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Groups,OU=Company")).Children.Add("CN=J19 Group " & id, "group")
        g.Properties("sAMAccountName").Value = "j19g" & id
        g.CommitChanges()
        Dim failure As Exception = Nothing
        Try
            Dim ui As New Threading.Thread(Sub()
                                               Try
                                                   Dim props = SelectionWindowTests.OpenOn(PrimaryStrings.Text082, rdns)
                                                   ' The user stays the selected item of the tool window's list.
                                                   ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf(rdns)).RetItem())
                                                   Dim f As New FormSecond(props)
                                                   f.BuildForm(PrimaryStrings.Text092)
                                                   ListCaches.Cache3.Clear()
                                                   f.myTextbox1.Text = "j19g" & id
                                                   f.myButton1.PerformClick()
                                                   props.FormPropertiesAD.DoPropertiesApply()
                                                   Done(props)
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub) With {.Name = Software.Threads.strMainThreadName}
            ui.SetApartmentState(Threading.ApartmentState.STA)
            ui.Start() : ui.Join()
            Assert.Null(failure)
            Dim user As New DirectoryEntry(DirectoryTests.PathOf(rdns))
            Assert.Equal(account, CStr(user.Properties("sAMAccountName").Value))
            Assert.Contains(user.Properties("memberOf").Cast(Of Object)(), Function(m) m.ToString().StartsWith("CN=J19 Group " & id & ",", StringComparison.OrdinalIgnoreCase))
        Finally
            WindowTests.Tool.Enabled = True
            g.DeleteTree()
            u.DeleteTree()
        End Try
    End Sub

End Class
