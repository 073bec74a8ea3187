Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Errors the program catches and hands to ErrControl, which reports them only with error
''' reporting switched on.
''' </summary>
Friend Module ReportedErrors

    ''' <summary>Runs sAct with error reporting on; returns the internal errors reported meanwhile.</summary>
    Friend Function During(ByVal sAct As Action) As List(Of String)
        Dim head As String = InterfaceStrings.strFrIntererrorinmethod("#", "#", "#")
        head = head.Substring(0, head.IndexOf("#"c))
        ListCaches.Cache9.Clear()
        SendSettings.bgSendError = True
        Try
            sAct()
        Finally
            SendSettings.bgSendError = False
        End Try
        Return ListCaches.Cache9.Cast(Of Object)().Select(Function(m) m.ToString()).Where(Function(m) m.StartsWith(head)).ToList()
    End Function

End Module

''' <summary>
''' Check existence (J06) of the SID of an object deleted since, which the directory keeps as a
''' tombstone under Deleted Objects with its SID.
''' </summary>
Public Class DeletedObjectTests
    Inherits ProgramTest

    ''' <summary>
    ''' The SID is found as a deleted object: the window for deleted objects comes (Text253), and
    ''' the deleted object's name is taken from its path without an error. The object in that
    ''' window's list stays behind a hidden separator (README).
    ''' </summary>
    <Fact>
    Public Sub J06_SidOfADeletedObjectIsFoundAsDeleted()
        Dim name As String = "Del06" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim g As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Company")).Children.Add("CN=" & name, "group")
        g.Properties("sAMAccountName").Value = name
        g.CommitChanges()
        Dim item = DirectoryTests.ItemOf("CN=" & name & ",OU=Company")
        item.Text = New Security.Principal.SecurityIdentifier(CType(g.Properties("objectSid").Value, Byte()), 0).Value
        g.DeleteTree()

        Dim seen As List(Of Windows.Forms.Form) = Nothing
        Dim errors = ReportedErrors.During(
            Sub() seen = Dialogs.Answering(AddressOf Dialogs.Dismiss, Sub() DirectoryTests.ItemMenu(MenuText.strFrMenuCheckExistence, item)))
        Assert.True(DirectCast(Assert.Single(seen), FormSecond).FormType.TypeIsNoShowAndDelFound)
        Assert.DoesNotContain(errors, Function(e) e.Contains(NameOf(ADTombStone.Info.GetNameFromDistNameOld)))
    End Sub

End Class
