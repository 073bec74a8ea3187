Imports System.IO
Imports System.Management

Namespace AducPlus
''' <summary>
''' Creates services and processes through the management interface on the computer the ConnChecker
''' points at. All call state lives in fields, so one instance must not run two calls at the same
''' time.
''' </summary>
Public Class WMIcreate
    Private myConnChecker                           As ConnChecker
    Private outParams                               As Management.ManagementBaseObject
    Private inParams                                As Management.ManagementBaseObject
    Private mc                                      As Management.ManagementClass
    Private mcClass                                 As Management.ManagementClass
    Private oClass                                  As Management.ManagementBaseObject
    Private mpath                                   As Management.ManagementPath
    Private mpathClass                              As Management.ManagementPath
    Private strPathToExe                            As String
    Private strCommandLine                          As String
    Private sIntShowWindow                          As UShort
    Private strWmiName                              As String
    Private strDisplayName                          As String
    Private strPathtoexecutable                     As String
    Private intServiceType                          As Integer
    Private intErrorControl                         As Integer
    Private strStartMode                            As String
    Private bolDesktopInteract                      As Boolean
    Private strLogOnAs                              As String
    Private strServiceStartPassword                 As String
    Private strServiceLoadOrderGroup                As String
    Private arrServiceLoadOrderGroupDependencies()  As String
    Private arrServiceDependencies()                As String
    Private myAddDomain                             As AddDomain
    Private myCurrentDirectory                      As String
    'проверка аргументов и создание WMI-объектов-----------------------------
    Public Sub New(ByVal sChecker As ConnChecker)
        myConnChecker = sChecker
    End Sub
    '------------------------------------------------------------------------
    Public Function WmiCreateService( _
                    ByVal strName As String, _
                    ByVal strDisplayName As String, _
                    ByVal strPathName As String, _
                    ByVal sServiceType As Integer, _
                    ByVal sErrorControl As Integer, _
                    ByVal sStartMode As String, _
                    ByVal sDesktopInteract As Boolean, _
                    ByVal sStartName As String, _
                    ByVal sStartPassword As String, _
                    ByVal sLoadOrderGroup As String, _
                    ByVal sLoadOrderGroupDependencies() As String, _
                    ByVal sServiceDependencies() As String _
                    ) As Boolean
        ' Returns True only when the create method reports 0. A listed failure code or an
        ' exception gives False after a dialog.
        Try
            AssignValues(strName, _
                         strDisplayName, _
                         strPathName, _
                         sServiceType, _
                         sErrorControl, _
                         sStartMode, _
                         sDesktopInteract, _
                         sStartName, _
                         sStartPassword, _
                         sLoadOrderGroup, _
                         sLoadOrderGroupDependencies, _
                         sServiceDependencies)
            ' The same method name is used to build the parameters and to invoke, so both steps
            ' must agree on it.
            InitCreateService(Localization.WmiAdsiNames.CreateMethod)
            InvokeCreate(Localization.WmiAdsiNames.CreateMethod)
            ' ReturnValue is checked before anything is logged, so the display-name entry is added
            ' only after success.
            If ChekWmiRetVal(CInt(outParams.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), _
                            Arrs.ArrWmiServiceErrCodes()) Then
                Return False
            Else
                Call New Messaging(strDisplayName, _
                               myConnChecker.Computer, _
                               String.Empty, _
                               String.Empty, _
                               String.Empty, _
                               Localization.StringTableOne.Text36, _
                               Me.AddDomain.DnsDomain).DoAddMessage()
                Return True
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ' Runs on every path, so the management objects are disposed even after a failure.
            ClearCreateObjects()
        End Try
    End Function
    Public Function WmiCreateProcess( _
                    ByVal strPathToExe As String, _
                    ByVal strCommandline As String, _
                    ByVal sIntShowWindow As UShort _
                    ) As Boolean
        Try
            ' AssignValues must run first, because InitCreateProcess reads these fields and
            ' CurrentDirectory is derived from strPathToExe.
            AssignValues(strPathToExe, strCommandline, sIntShowWindow)
            InitCreateProcess()
            InvokeCreate(Localization.WmiAdsiNames.CreateMethod)
            If ChekWmiRetVal(CInt(outParams.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), _
                             Arrs.ArrWmiProcessErrCodes()) Then
                Return False
            Else
                ' The logged entry carries the new process id taken from the output parameters.
                Call New Messaging(strCommandline, _
                               myConnChecker.Computer, _
                               CInt(outParams.Properties(New AddProp(Localization.WmiLabels.strFrProcessId).PropName).Value).ToString, _
                               String.Empty, _
                               String.Empty, _
                               Localization.StringTableOne.Text14, _
                               Me.AddDomain.DnsDomain).DoAddMessage()
                Return True
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ClearCreateObjects()
        End Try
    End Function
    ''' <summary>
    ''' Same steps as WmiCreateProcess, but nothing is logged on success.
    ''' </summary>
    Public Function WmiSendMessage( _
                    ByVal strPathToExe As String, _
                    ByVal strCommandLine As String, _
                    ByVal sIntShowWindow As UShort _
                    ) As Boolean
        Try
            AssignValues(strPathToExe, strCommandLine, sIntShowWindow)
            InitCreateProcess()
            InvokeCreate(Localization.WmiAdsiNames.CreateMethod)
            If ChekWmiRetVal(CInt(outParams.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), _
                             Arrs.ArrWmiProcessErrCodes()) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ClearCreateObjects()
        End Try
    End Function
    ''' <summary>
    ''' Process overload: only these three fields are set, and the service fields keep whatever an
    ''' earlier call left in them.
    ''' </summary>
    Private Sub AssignValues(ByVal a As String, _
                             ByVal b As String, _
                             ByVal c As UShort)
        strPathToExe = a
        strCommandLine = b
        sIntShowWindow = c
    End Sub
    ''' <summary>
    ''' Service overload: arguments map to fields purely by position, so the order must match the
    ''' caller's order exactly.
    ''' </summary>
    Private Sub AssignValues(ByVal a As String, _
                             ByVal b As String, _
                             ByVal c As String, _
                             ByVal d As Integer, _
                             ByVal e As Integer, _
                             ByVal f As String, _
                             ByVal g As Boolean, _
                             ByVal h As String, _
                             ByVal i As String, _
                             ByVal j As String, _
                             ByVal k() As String, _
                             ByVal l() As String)
        strWmiName = a
        strDisplayName = b
        strPathtoexecutable = c
        intServiceType = d
        intErrorControl = e
        strStartMode = f
        bolDesktopInteract = g
        strLogOnAs = h
        strServiceStartPassword = i
        strServiceLoadOrderGroup = j
        arrServiceLoadOrderGroupDependencies = k
        arrServiceDependencies = l
    End Sub
    Private Sub InitCreateProcess()
        ' Two classes are opened on the same scope. One owns the create method and the other
        ' supplies the startup-information instance.
        mpath = New Management.ManagementPath(Localization.StringTableThree.TextCapB)
        mc = New Management.ManagementClass(myConnChecker.Scope, mpath, Nothing)
        mpathClass = New ManagementPath(Localization.StringTableThree.TextC)
        mcClass = New Management.ManagementClass(myConnChecker.Scope, mpathClass, Nothing)
        oClass = mcClass.CreateInstance()
        ' The window mode goes into the startup-information instance, which is then passed as a
        ' single parameter.
        oClass(New AddProp(Localization.LocalizedStrings.strFrShowWindow).PropName) = sIntShowWindow
        inParams = mc.GetMethodParameters(Localization.WmiAdsiNames.CreateMethod)
        inParams(New AddProp(Localization.WmiLabels.strFrCommandLine).PropName) = strCommandLine
        ' Reading CurrentDirectory here triggers its derivation from strPathToExe.
        inParams(New AddProp(Localization.LocalizedStrings.strFrCurrentDirectory).PropName) = CurrentDirectory
        inParams(New AddProp(Localization.LocalizedStrings.strFrProcessStartupInformation).PropName) = oClass
    End Sub
    Private Sub InitCreateService(ByVal strInvokeMethodName As String)
        mpath = New Management.ManagementPath(Localization.StringTableThree.TextA)
        mc = New Management.ManagementClass(myConnChecker.Scope, mpath, Nothing)
        inParams = mc.GetMethodParameters(strInvokeMethodName)
        inParams(New AddProp(Localization.WmiLabels.strFrWmiName).PropName) = strWmiName
        inParams(New AddProp(Localization.LocalizedStrings.strFrDisplayName).PropName) = strDisplayName
        inParams(New AddProp(Localization.WmiLabels.strFrServicePathtoexecutable).PropName) = strPathtoexecutable
        inParams(New AddProp(Localization.WmiLabels.strFrStartMode).PropName) = strStartMode
        inParams(New AddProp(Localization.WmiLabels.strFrDesktopInteract).PropName) = bolDesktopInteract
        inParams(New AddProp(Localization.WmiLabels.strFrLogOnAs).PropName) = strLogOnAs
        inParams(New AddProp(Localization.WmiLabels.strFrServiceStartPassword).PropName) = strServiceStartPassword
        inParams(New AddProp(Localization.WmiLabels.strFrServiceLoadOrderGroup).PropName) = strServiceLoadOrderGroup
        ' Both dependency arrays are passed as given, including Nothing.
        inParams(New AddProp(Localization.WmiLabels.strFrServiceLoadOrderGroupDependencies).PropName) = arrServiceLoadOrderGroupDependencies
        inParams(New AddProp(Localization.WmiLabels.strFrServiceDependencies).PropName) = arrServiceDependencies
        inParams(New AddProp(Localization.WmiLabels.strFrErrorControl).PropName) = intErrorControl
    End Sub
    '------------------------------------------------------------------------
    'выполнение-------------------------------------------------------------
    Private Sub InvokeCreate(ByVal strMethodName As String)
        outParams = mc.InvokeMethod(strMethodName, _
                                    inParams, _
                                    Nothing)
    End Sub
    '------------------------------------------------------------------------
    'очистка----------------------------------------------------------------
    Private Sub ClearCreateObjects()
        ClearBaseObject(outParams)
        ClearBaseObject(inParams)
        ClearBaseObject(oClass)
        ClearClass(mc)
        ClearClass(mcClass)
    End Sub
    Private Sub ClearBaseObject(ByVal sBaseObject As Management.ManagementBaseObject)
        If sBaseObject Is Nothing Then
            Exit Sub
        Else
            sBaseObject.Dispose()
            sBaseObject = Nothing
        End If
    End Sub
    Private Sub ClearClass(ByVal sClass As Management.ManagementClass)
        If sClass Is Nothing Then
            Exit Sub
        Else
            sClass.Dispose()
            sClass = Nothing
        End If
    End Sub
    '------------------------------------------------------------------------
    'проверка возвращаемых значений-----------------------------------------
    Private Function ChekWmiRetVal(ByVal retval As Integer, _
                                   ByVal oWmiErrCodes As ArrayList) As Boolean
        Try
            ' A retval of 0 exits with the default False, which callers read as success.
            If retval = 0 Then Exit Function
            ' Any nonzero value returns True. A dialog appears only when the code is in the
            ' supplied list, so an unlisted code fails without a message.
            For Each oWithRetVal As AddWmiErrCodes In oWmiErrCodes
                If retval = oWithRetVal.ErrNumber Then
                    Call New MessageAsker(Nothing).AskMessageBox(oWithRetVal.ErrDescription, _
                                                 Localization.InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                    Exit For
                Else
                    Continue For
                End If
            Next
            Return True
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Function
    '------------------------------------------------------------------------
    'режим проверки---------------------------------------------------------
    Public ReadOnly Property AddDomain As AddDomain
        Get
            ' Taken from the checker on first read and kept for the life of this instance.
            If myAddDomain Is Nothing Then
                myAddDomain = myConnChecker.AddDomain
            End If
            Return myAddDomain
        End Get
    End Property
    Public ReadOnly Property CurrentDirectory() As String
        Get
            ' Derived once per instance, so later calls reuse the first directory even with a
            ' different executable path. If no path was given, it stays Nothing and is retried on
            ' the next read.
            If myCurrentDirectory Is Nothing Then
                Me.SetCurrentDirectoryFromExe()
                Me.RedirectAwayDFS()
            End If
            Return myCurrentDirectory
        End Get
    End Property
    Private Sub SetCurrentDirectoryFromExe()
        If strPathToExe Is Nothing Then Exit Sub
        If strPathToExe = String.Empty Then Exit Sub
        ' For example, "C:\Tools\app.exe" gives "C:\Tools".
        myCurrentDirectory = Path.GetDirectoryName(strPathToExe)
    End Sub
    Private Sub RedirectAwayDFS()
        If myCurrentDirectory Is Nothing Then Exit Sub
        If myCurrentDirectory = String.Empty Then Exit Sub
        ' Only a directory starting with the UncPrefix is replaced by the local path that
        ' GetUNCprops resolves. Any other directory is used as is.
        If Not myCurrentDirectory.StartsWith(Localization.StringResources2.UncPrefix) Then Exit Sub
        myCurrentDirectory = New GetUNCprops(myCurrentDirectory).RetLocalPath()
    End Sub
    '------------------------------------------------------------------------
End Class
End Namespace
