Imports System.DirectoryServices
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' The deleted-objects list (J16) from the right-click menu of a container, and the prohibition
''' that also takes away the restore.
''' </summary>
Public Class DeletedObjectsMenuTests
    Inherits ProgramTest

    ''' <summary>The entry opens the list of deleted objects below the container it was chosen on.</summary>
    <Fact>
    Public Sub J16_ContainerMenuOpensTheDeletedObjectsList()
        Dim ou As DirectoryEntry = MenuTests.MakeOus("del" & Guid.NewGuid().ToString("N").Substring(0, 8), 0)
        Try
            Dim item As myListViewItem = New ADEntry(ou.Path).RetItem()
            MenuTests.ClickItemMenu(WindowTests.Tool, item, MenuText.strFrMenuDeletedObject)
            Dim f = MenuTests.Opened(Function(t) t.TypeIsListAllAndDelObject)
            Try
                Assert.NotNull(f.FormListAll)
                Assert.Equal(item.AdsPath, f.InheritedItem.AdsPath, ignoreCase:=True)
            Finally
                Done(f)
            End Try
        Finally
            ListCaches.Cache3.Clear()
            ou.DeleteTree()
        End Try
    End Sub

    ''' <summary>The prohibition on retrieving deleted objects leaves the entry out.</summary>
    <Fact>
    Public Sub J16_ProhibitionRemovesTheDeletedObjectsEntry()
        Dim ou As DirectoryEntry = MenuTests.MakeOus("del" & Guid.NewGuid().ToString("N").Substring(0, 8), 0)
        Dim before As String = Helpers.AppHelper.AppProps.DoGetProp(ControlNames.DisableRetrieveDeletedObject)
        Helpers.AppHelper.AppProps.DoSetProp(ControlNames.DisableRetrieveDeletedObject, True.ToString())
        Try
            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(New ADEntry(ou.Path).RetItem())
            WindowTests.Tool.myConMenuStrip.Items.Clear()
            Call New MenuDropItem(WindowTests.Tool.myConMenuStrip).LoadConMstrip()
            Dim entries = WindowTests.Tool.myConMenuStrip.Items.OfType(Of ToolStripMenuItem)().Select(Function(i) i.Text).ToList()
            Assert.Contains(MenuText.strFrMenuOpeninnewWindow, entries)
            Assert.DoesNotContain(MenuText.strFrMenuDeletedObject, entries)
        Finally
            Helpers.AppHelper.AppProps.DoSetProp(ControlNames.DisableRetrieveDeletedObject, before)
            ListCaches.Cache3.Clear()
            ou.DeleteTree()
        End Try
    End Sub

End Class
