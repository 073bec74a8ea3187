Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Apply in the security window of an object works out the rules to add and remove each time it
''' is pressed.
''' </summary>
Public Class ApplyAfterEmptyApplyTests
    Inherits ProgramTest

    ''' <summary>
    ''' In the security window of an OU, Apply with nothing pending, then a rule added for a user
    ''' allowing List contents and Apply again: the rule is written into the OU's descriptor.
    ''' </summary>
    <Fact>
    Public Sub J40_RuleAddedAfterAnEmptyApplyIsWritten()
        Dim name As String = "emp" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MenuTests.MakeOus(name, 0)
        Dim user As DirectoryEntry = MenuTests.MakeUser(top, name & "u")
        Try
            MenuTests.ClickItemMenu(WindowTests.Tool, DirectoryTests.ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuChangeSecurity)
            Dim f = MenuTests.Opened(Function(t) t.IsSecurity)
            Try
                f.myButton3.PerformClick()
                f.myButton4.PerformClick()
                MenuTests.AddFromSearch(f, name & "u")
                f.myButton6.PerformClick()
                Dim r = MenuTests.Opened(Function(t) t.TypeIsSecurityAndAddRight)
                r.myDataGridView1.Refresh()
                r.myDataGridView1.Rows.Cast(Of myDataGridViewRow)().Single(Function(w) w.Right.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren).Cells(1).Value = True
                r.myButton1.PerformClick()
                f.myButton3.PerformClick()
            Finally
                Done(f)
            End Try
            Dim sid As New Security.Principal.SecurityIdentifier(DirectCast(New DirectoryEntry(user.Path).Properties("objectSid").Value, Byte()), 0)
            Dim rules = New DirectoryEntry(top.Path).ObjectSecurity.GetAccessRules(True, False, GetType(Security.Principal.SecurityIdentifier)).Cast(Of ActiveDirectoryAccessRule)()
            Assert.Contains(rules, Function(a) a.IdentityReference.Equals(sid) AndAlso a.AccessControlType = Security.AccessControl.AccessControlType.Allow AndAlso a.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren)
        Finally
            top.DeleteTree()
        End Try
    End Sub

End Class
