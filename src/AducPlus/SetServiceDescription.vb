Imports Localization

Namespace AducPlus

Public Class SetServiceDescription

#Region "Shared Functions"

    ''' <summary>Adding of the Registry item that gives detailed description of
    '''  a service on the local computer.</summary>
    ''' <param name="strServiceName">The short name of the Windows service.</param>
    ''' <param name="strDescription">Description of the Windows service.</param>
    ''' <remarks>Shows ErrControl if failed.</remarks>
    Public Shared Sub AddServiceDescriptionToRegistry(ByVal strServiceName As String, _
                                                      ByVal strDescription As String)
        Try

            Using rootService As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey(StringTable.GetServiceRegPath1())
            Using SYSTEM As Microsoft.Win32.RegistryKey = rootService.OpenSubKey(StringTable.GetServiceRegPath2())
            Using CCS_services As Microsoft.Win32.RegistryKey = SYSTEM.OpenSubKey(StringTable.GetServiceRegPath3())
            Using AccServiceName As Microsoft.Win32.RegistryKey = CCS_services.OpenSubKey(strServiceName, True)

            AccServiceName.SetValue(StringTable.GetSlice28554Len22(), strDescription)

            End Using
            End Using
            End Using
            End Using

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

#End Region

End Class

End Namespace
