Imports System.Globalization
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports Localization

Namespace AducPlus

Public Class Reg


#Region "Methods"

    ''' <summary>Set registry value on the application computer if necessary,
    ''' including the creation of branches containing the target key.</summary>
    ''' <param name="strkey">The value to be created in the target branch.</param>
    ''' <param name="strSubkey">The target branch to be set.</param>
    ''' <param name="strValue">The string to be written to the registry.</param>
    ''' <remarks>Shows ErrControl if failed.</remarks>
    Public Shared Sub SetRegistry(ByVal strkey As String, _
                                  ByVal strSubkey As String, _
                                  ByVal strValue As String)

        Try

            If Not SubkeyExists(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, ObjectStateFlags.RegSubkeyLocm) Then _
                If Not CreateSubkey(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, _
                                    ObjectStateFlags.RegSubkeyLocm, Helpers.AppHelper.Root.DnsDomain) Then Exit Sub
            If Not SubkeyExists(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, _
                                ObjectStateFlags.RegRemoteListener) Then _
                If Not CreateSubkey(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, _
                                    ObjectStateFlags.RegRemoteListener, Helpers.AppHelper.Root.DnsDomain) Then _
                Exit Sub

            If Not SubkeyExists(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, strSubkey) Then
                If Not CreateSubkey(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, strSubkey, Helpers.AppHelper.Root.DnsDomain) _
                                    Then Exit Sub
                If Not SetSubkeyValue(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, strSubkey, _
                                      strkey, String.Empty, strValue, Helpers.AppHelper.Root.DnsDomain) _
                                    Then Exit Sub

            Else
                Dim strKeyOldValue As String = GetSubkeyValue(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, strSubkey, _
                                                              strkey, True)
                If strKeyOldValue = strValue Then Exit Sub
                If Not SetSubkeyValue(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, strSubkey, _
                                      strkey, strKeyOldValue, strValue, Helpers.AppHelper.Root.DnsDomain) _
                                    Then Exit Sub

            End If

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub


    ''' <summary>Return registry value of the subkey.</summary>
    ''' <param name="strComputer">The computer to retrieve subkey value.</param>
    ''' <param name="regHive">The parent node of the key,
    ''' mostly HKEY_LOCAL_MACHINE to find the key from, e.g., "Software" key.</param>
    ''' <param name="strSubKey">The strSubKey parameter specifies the path of the subkey
    ''' to be retrieved, for example, "Software\Microsoft".</param>
    ''' <param name="strKey">The Key is the name of the value to find in the target subkey.</param>
    ''' <param name="sBoolExistenceAlreadyChecked">Specify whether the existence of the subkey
    ''' had been already checked, e.g. with the SubkeyExists shared function.</param>
    ''' <returns>The value assigned to the Key in the target subkey.</returns>
    ''' <remarks>The function may return empty string if the specified key is non-existing,
    ''' the target computer is not connected or there are insufficient rights to access the key.</remarks>
    Public Shared Function GetSubkeyValue(ByVal strComputer As String, _
                                          ByVal regHive As RegistryHive, _
                                          ByVal strSubKey As String, _
                                          ByVal strKey As String, _
                                          ByVal sBoolExistenceAlreadyChecked As Boolean) As String

        Try
            Dim objVal As Object = Nothing

            If sBoolExistenceAlreadyChecked = False AndAlso _
                Not SubkeyExists(strComputer, regHive, strSubKey) Then _
                    Return String.Empty

            objVal = OpenBaseKey(strComputer, regHive).OpenSubKey(strSubKey).GetValue(strKey)
            If objVal Is Nothing Then Return String.Empty
            Return objVal.ToString()

        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
            Return String.Empty
        End Try

    End Function


    ''' <summary>Check whether a specific subkey of a hive exists in the remote computer.</summary>
    ''' <param name="strComputer">The computer to connect to the remote registry.</param>
    ''' <param name="sRegHive">The hive containing the subkey.</param>
    ''' <param name="strSubKey">Full Path (e.g. "KeyPath\KeyName").</param>
    ''' <returns>True if exists; FALSE otherwise.</returns>
    Public Shared Function SubkeyExists(ByVal strComputer As String, _
                                        ByVal sRegHive As RegistryHive, _
                                        ByVal strSubKey As String) As Boolean
        Dim objRegKey As RegistryKey = Nothing
        Try

            objRegKey = OpenBaseKey(strComputer, sRegHive).OpenSubKey(strSubKey)
            If objRegKey IsNot Nothing Then
                Return True   'Subkey exists.
            End If

        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
        Finally
            If objRegKey IsNot Nothing Then objRegKey.Close()
        End Try
    End Function


    ''' <summary>Determine whether the specific value of a subkey in a hive exists in the remote computer.</summary>
    ''' <param name="strComputer">The computer to connect to the remote registry.</param>
    ''' <param name="sRegHive">The hive containing the subkey.</param>
    ''' <param name="strKey">Full Path (e.g. "KeyPath\KeyName")</param>
    ''' <param name="strSubkey">The name of the value.</param>
    ''' <returns>True if exists; FALSE otherwise.</returns>
    Public Shared Function SubkeyValueExists(ByVal strComputer As String, _
                            ByVal sRegHive As RegistryHive, _
                             ByVal strKey As String, _
                             ByVal strSubkey As String) As Boolean

        Try
            Dim objVal As Object = OpenBaseKey(strComputer, sRegHive).OpenSubKey(strKey).GetValue(strSubkey)
            If objVal Is Nothing Then Exit Function

            Return True   'subkey exists
        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
        End Try
    End Function


    ''' <summary>Check connection to the remote registry base of the computer of the item.</summary>
    ''' <param name="slItem">The instance of the myListViewItem connected to the computer.</param>
    ''' <returns>True when successfully opened; otherwise, False.</returns>
    ''' <remarks>System exceptions are caught and written to the output box.</remarks>
    Public Shared Function CheckConnToRegHive(ByVal slItem As myListViewItem, _
                                              ByVal sRegHive As RegistryHive) _
                    As Boolean
        Try
            Dim oRegServicesHiveRootKey As RegistryKey = OpenBaseKey(slItem.Text, sRegHive)
            If Not oRegServicesHiveRootKey Is Nothing Then Return True
        Catch ex As Exception
            RegPrintErrors(ex, slItem.Text)
        End Try
    End Function


    ''' <summary>Return Windows RegistryKey or Nothing.
    ''' The instance of the Windows RegistryKey is opened with the computer hostname.</summary>
    ''' <param name="slItem">The instance of the myListViewItem connected to the computer.</param>
    ''' <returns>Windows RegistryKey or nothing.</returns>
    ''' <remarks>To check connection, use CheckConnToRegHive(myListViewItem, RegistryHive).
    ''' System exceptions are caught and written to the output box.</remarks>
    Public Shared Function OpenRegHive(ByVal slItem As myListViewItem, _
                                       ByVal sRegHive As RegistryHive) _
                As RegistryKey
        Dim oRegServicesHiveRootKey As RegistryKey = Nothing
        Try
            oRegServicesHiveRootKey = OpenBaseKey(slItem.Text, sRegHive)
        Catch ex As Exception
            RegPrintErrors(ex, slItem.Text)
        End Try
        Return oRegServicesHiveRootKey
    End Function


    ''' <summary>Create a subkey in a registry hive of remote computer.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive to create new child subkey.</param>
    ''' <param name="strSubKey">The name of the subkey to create (e.g. Software\Microsoft).</param>
    ''' <param name="strDnsDomain">The domain to be added to output messages.</param>
    ''' <returns>True if operation is succeeded, FALSE otherwise.</returns>
    ''' <remarks>A message is written only when the subkey did not exist.</remarks>
    Public Shared Function CreateSubkey(ByVal strComputer As String, _
                                        ByVal sRegHive As RegistryHive, _
                                        ByVal strSubKey As String, _
                                        ByVal strDnsDomain As String) As Boolean
        Try
            Dim objRegKey As RegistryKey = _
                OpenBaseKey(strComputer, sRegHive).OpenSubKey(strSubKey)
            If objRegKey Is Nothing Then
                OpenBaseKey(strComputer, sRegHive).CreateSubKey(strSubKey)
                Dim objWriteMesssage As _
                    New Messaging(strComputer, strSubKey, String.Empty, String.Empty, String.Empty, _
                                  StringTableOne.Text39, strDnsDomain)
                objWriteMesssage.DoAddMessage()
            End If
            Return True
        Catch ex As Exception
            RegSubkeyCreateException(ex, strComputer)
        End Try
    End Function


    ''' <summary>Create a non-existing subkey of the registry hive.
    ''' No messages are written as output.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive to create new child subkey.</param>
    ''' <param name="strSubKey">The name of the subkey to create (e.g. Software\Microsoft).</param>
    ''' <returns>True if operation is succeeded, FALSE otherwise.</returns>
    Public Shared Function CreateSubkey(ByVal strComputer As String, _
                                        ByVal sRegHive As RegistryHive, _
                                        ByVal strSubKey As String) As Boolean
        Try
            Dim objRegKey As RegistryKey = _
                OpenBaseKey(strComputer, sRegHive).OpenSubKey(strSubKey)
            If objRegKey Is Nothing Then
                OpenBaseKey(strComputer, sRegHive).CreateSubKey(strSubKey)
            End If
            Return True
        Catch ex As Exception
            RegSubkeyCreateException(ex, strComputer)
        End Try
    End Function

    ''' <summary>Set a value in a subkey of a remote computer.
    ''' The subkey is going to be created if required.
    ''' A message is written on success.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive containing the subkey.</param>
    ''' <param name="strSubKey">The name of the subkey.</param>
    ''' <param name="strKey">The name of the value.</param>
    ''' <param name="strKeyOldValue">The current value; empty if none.</param>
    ''' <param name="strKeyNewValue">The new value to be written.</param>
    ''' <param name="strDnsDomain">The domain to be added to output messages.</param>
    ''' <returns>True if the value was written, FALSE otherwise.</returns>
    Public Shared Function SetSubkeyValue(ByVal strComputer As String, _
                                          ByVal sRegHive As RegistryHive, _
                                          ByVal strSubKey As String, _
                                          ByVal strKey As String, _
                                          ByVal strKeyOldValue As String, _
                                          ByVal strKeyNewValue As String, _
                                          ByVal strDnsDomain As String) As Boolean
        Try
            If strKeyOldValue <> strKeyNewValue Then
                OpenBaseKey(strComputer, sRegHive). _
                CreateSubKey(strSubKey).SetValue(strKey, strKeyNewValue)
                If strKeyOldValue = String.Empty Then
                    Dim objWriteMesssage As _
                        New Messaging(strComputer, strSubKey & Separators.ObjKeySep & strKey, strKeyNewValue, String.Empty, String.Empty, _
                                      StringTableOne.Text40, strDnsDomain)
                    objWriteMesssage.DoAddMessage()
                Else
                    Dim objWriteMesssage As _
                        New Messaging(strComputer, strSubKey & Separators.ObjKeySep & strKey, strKeyNewValue, strKeyOldValue, String.Empty, _
                                      StringTableOne.Text16, strDnsDomain)
                    objWriteMesssage.DoAddMessage()
                End If
                Return True
            End If
        Catch ex As Exception
            RegSubkeyCreateException(ex, strComputer)
        End Try
    End Function

    ''' <summary>Set a value in a subkey of a remote computer.
    ''' The subkey is going to be created if required.
    ''' No messages are written as output.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive containing the subkey.</param>
    ''' <param name="strSubKey">The name of the subkey.</param>
    ''' <param name="strKey">The name of the value.</param>
    ''' <param name="strKeyOldValue">The current value.</param>
    ''' <param name="strKeyNewValue">The new value to be written.</param>
    ''' <returns>True if the value was written, FALSE otherwise.</returns>
    Public Shared Function SetSubkeyValue(ByVal strComputer As String, _
                                          ByVal sRegHive As RegistryHive, _
                                          ByVal strSubKey As String, _
                                          ByVal strKey As String, _
                                          ByVal strKeyOldValue As String, _
                                          ByVal strKeyNewValue As String) As Boolean
        Try
            If strKeyOldValue <> strKeyNewValue Then
                OpenBaseKey(strComputer, sRegHive). _
                CreateSubKey(strSubKey).SetValue(strKey, strKeyNewValue)
                Return True
            End If
        Catch ex As Exception
            RegSubkeyCreateException(ex, strComputer)
        End Try
    End Function


    ''' <summary>Write a value to a subkey of the hive.
    ''' The subkey is going to be created if required.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive containing the subkey.</param>
    ''' <param name="strSubKey">The name of the subkey.</param>
    ''' <param name="strKey">The name of the value.</param>
    ''' <param name="strKeyValue">The value to be assigned to the key.</param>
    ''' <returns>True if operation is succeeded, False otherwise.</returns>
    Public Shared Function WriteSubkeyValue(ByVal strComputer As String, _
                                            ByVal sRegHive As RegistryHive, _
                                            ByVal strSubKey As String, _
                                            ByVal strKey As String, _
                                            ByVal strKeyValue As String) As Boolean
        Try
            OpenBaseKey(strComputer, sRegHive). _
                CreateSubKey(strSubKey).SetValue(strKey, strKeyValue)
            Return True
        Catch ex As Exception
            RegSubkeyCreateException(ex, strComputer)
        End Try
    End Function


    ''' <summary>Write a subkey in the registry hive.
    ''' No message is written as output.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive to contain the subkey.</param>
    ''' <param name="strSubKey">The name of the subkey.</param>
    ''' <returns>True if operation is succeeded, False otherwise.</returns>
    Public Shared Function WriteSubkey(ByVal strComputer As String, _
                                       ByVal sRegHive As RegistryHive, _
                                       ByVal strSubKey As String) As Boolean

        Try
            Dim objNewKey As RegistryKey = _
                OpenBaseKey(strComputer, sRegHive).CreateSubKey(strSubKey)
            Return True

        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
        End Try
    End Function


    ''' <summary>Remove a subkey of a registry hive with no messages output.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive containing the subkey.</param>
    ''' <param name="strSubKey">The name of subkey to be removed.</param>
    ''' <returns>True if operation is succeeded, FALSE otherwise.</returns>
    Public Shared Function RemoveSubkeyAction(ByVal strComputer As String, _
                        ByVal sRegHive As RegistryHive, _
                        ByVal strSubKey As String) As Boolean

        Try
            OpenBaseKey(strComputer, sRegHive).DeleteSubKey(strSubKey)
            Return True

        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
        End Try
    End Function


    ''' <summary>Remove a subkey tree of a registry hive writing an output message.</summary>
    ''' <param name="strComputer">The remote computer to connect to.</param>
    ''' <param name="sRegHive">The RegistryHive containing a to-be-removed subkey tree.</param>
    ''' <param name="strSubKey">The name of subkey to be removed.</param>
    ''' <param name="strDnsDomain">The domain to be added to output messages.</param>
    ''' <returns>True if operation is succeeded, false otherwise.</returns>
    Public Shared Function RemoveSubkeyTreeAction(ByVal strComputer As String, _
                                                  ByVal sRegHive As RegistryHive, _
                                                  ByVal strSubKey As String, _
                                                  ByVal strDnsDomain As String) As Boolean

        Try
            OpenBaseKey(strComputer, sRegHive).DeleteSubKeyTree(strSubKey)
            Dim objWriteMesssage As _
                New Messaging(strSubKey, strComputer, String.Empty, String.Empty, String.Empty, _
                                      StringTableOne.Text17, strDnsDomain)
            objWriteMesssage.DoAddMessage()

            Return True

        Catch ex As Exception
            RegPrintErrors(ex, strComputer)
        End Try
    End Function


    ''' <summary>Open the base key of a hive: of this computer in its local registry,
    ''' of another computer through the remote registry.</summary>
    ''' <param name="strComputer">The computer whose registry is opened.</param>
    ''' <param name="sRegHive">The hive to open.</param>
    Public Shared Function OpenBaseKey(ByVal strComputer As String, _
                                       ByVal sRegHive As RegistryHive) As RegistryKey
        If String.Equals(strComputer, Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then _
            Return RegistryKey.OpenBaseKey(sRegHive, RegistryView.Default)
        Return RegistryKey.OpenRemoteBaseKey(sRegHive, strComputer)
    End Function


    ''' <summary>Shows a message box for known errors,
    ''' or calls ErrControl if the error is not handled.</summary>
    ''' <param name="ex">The occured exception.</param>
    ''' <param name="strComputer">The computer name to be mentioned in the message.</param>
    Private Shared Sub RegSubkeyCreateException(ByVal ex As Exception, ByVal strComputer As String)
        If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NetworkPathNotFound) Then
            Dim configuredAskObj As New MessageAsker(Nothing)
            configuredAskObj.AskMessageBox(InterfaceStrings.strFrInterfacewasnotfound(strComputer), InterfaceStrings2.strFrInterfaceError)

        ElseIf ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied) Then
            Dim configuredAskObj As New MessageAsker(Nothing)
            configuredAskObj.AskMessageBox(InterfaceStrings.strFrInterfaceWriteAccesstotheregistryofisdenied(strComputer), InterfaceStrings2.strFrInterfaceError)

        Else
            Dim er As New ErrControl(ex)
            er.FormErCon()

        End If
    End Sub

    ''' <summary>Write a message describing the error to the output box.</summary>
    ''' <param name="ex">The exception to be handled.</param>
    ''' <param name="strComputer">The computer name to be embedded within the error message.</param>
    Private Shared Sub RegPrintErrors(ByVal ex As Exception, ByVal strComputer As String)
        Dim strMsg As String = String.Empty
        If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NetworkPathNotFound) Then
            strMsg = InterfaceStrings.strFrInterfaceComputercouldnotbecontacted(strComputer)
        ElseIf ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied) Then
            strMsg = InterfaceStrings.strFrInterfaceAccessisdeniedRestartthistoolviaRunAswithremoteadministratorrights
        Else
            strMsg = InterfaceStrings.strFrInterfaceERRORloadingOpenRegHive(ex.Message)
        End If
        Dim oWriteO As New WriteOutput
        oWriteO.WriteToOutputBox(strMsg)
    End Sub

#End Region

End Class

End Namespace
