Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Edit of a rule in the security window of an object keeps the rule's scope.
''' </summary>
Public Class RuleEditScopeTests
    Inherits ProgramTest

    ''' <summary>
    ''' An OU holds a rule for a user that applies to the OU and its descendants; Edit, Ok and Apply
    ''' in the OU's security window write it back still applying to the descendants.
    ''' </summary>
    <Fact>
    Public Sub J40_EditedRuleKeepsItsScope()
        Dim name As String = "ape" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MenuTests.MakeOus(name, 0)
        Try
            Dim user As DirectoryEntry = MenuTests.MakeUser(top, name & "u")
            Dim sid As New Security.Principal.SecurityIdentifier(DirectCast(New DirectoryEntry(user.Path).Properties("objectSid").Value, Byte()), 0)
            Dim ou As New DirectoryEntry(top.Path)
            ou.ObjectSecurity.AddAccessRule(New ActiveDirectoryAccessRule(sid, ActiveDirectoryRights.ListChildren, Security.AccessControl.AccessControlType.Allow, ActiveDirectorySecurityInheritance.All))
            ou.CommitChanges()
            MenuTests.ClickItemMenu(WindowTests.Tool, DirectoryTests.ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuChangeSecurity)
            Dim f = MenuTests.Opened(Function(t) t.IsSecurity)
            Try
                For Each i As myListViewItem In f.myListView1.Items
                    i.Selected = (i.Text = name & "u")
                Next
                For Each i As myListViewItem In f.myListView2.Items
                    i.Selected = (i.ActiveDirectoryRule.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren)
                Next
                f.myButton7.PerformClick()
                Dim r = MenuTests.Opened(Function(t) t.TypeIsSecurityAndEditRight)
                r.myButton1.PerformClick()
                f.myButton3.PerformClick()
            Finally
                Done(f)
            End Try
            Dim rules = New DirectoryEntry(top.Path).ObjectSecurity.GetAccessRules(True, False, GetType(Security.Principal.SecurityIdentifier)).Cast(Of ActiveDirectoryAccessRule)()
            Dim rule = Assert.Single(rules, Function(a) a.IdentityReference.Equals(sid))
            Assert.Equal(ActiveDirectoryRights.ListChildren, rule.ActiveDirectoryRights)
            Assert.Equal(Security.AccessControl.InheritanceFlags.ContainerInherit, rule.InheritanceFlags)
            Assert.Equal(ActiveDirectorySecurityInheritance.All, rule.InheritanceType)
        Finally
            top.DeleteTree()
        End Try
    End Sub

End Class
