Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' A property row that names another object by its distinguished name (J07): the properties
''' window shows the object it names, and clearing the row removes the attribute.
''' </summary>
Public Class ManagerPathTests
    Inherits ProgramTest

    ''' <summary>
    ''' The "Managed by" row of a group whose manager is John Doe shows his account; emptied and
    ''' applied, managedBy is gone from the directory.
    ''' </summary>
    <Fact>
    Public Sub J07_ManagedByRowShowsTheManagerAndClearingRemovesIt()
        Dim name As String = "mgrj07" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim rdns As String = "CN=" & name & ",OU=Groups,OU=Company"
        Dim g As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Groups,OU=Company")).Children.Add("CN=" & name, "group")
        g.Properties("managedBy").Value = "CN=John Doe,OU=Staff,OU=Company," & DirectoryTests.Base
        g.Properties("sAMAccountName").Value = name
        g.CommitChanges()
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text082, rdns)
            Dim row = f.myDataGridView1.Rows.Cast(Of myDataGridViewRow)().First(Function(r) r.PropData.Identifier = LocalizedStrings.strFrManagedBy)
            Assert.EndsWith("\jdoe", CStr(row.Cells(1).Value))
            f.myDataGridView1.CurrentCell = row.Cells(1)
            row.Cells(1).Value = String.Empty
            f.FormPropertiesAD.DoPropertiesApply()
            Done(f)
            Assert.Null(New DirectoryEntry(DirectoryTests.PathOf(rdns)).Properties("managedBy").Value)
        Finally
            g.DeleteTree()
        End Try
    End Sub

End Class
