' Decides what happens to a caught exception: it may be queued for sending as a SendData entry
' and, in the tool, shown to the user, written to the output pane or suppressed. FormErCon first
' runs the server, service and process handlers. Each of these queues one report only when error
' sending is on and the helper reports that mode. The UI handler then matches the lowercased
' message through CatchLog, CatchPriviliges and CatchOthers in that order, stopping at the first
' match. It writes a generic report only when none of them matches.
Imports Localization

Namespace AducPlus
Public Class ErrControl
    Private MyEx As Exception
    Private ErrString As String
    ''' <summary>
    ''' Thread-static, so each thread has its own nesting guard and one thread's handling does not
    ''' suppress another's.
    ''' </summary>
    <System.ThreadStatic()> Private Shared IsNested As Boolean

    Public Sub New(ByVal sEx As Exception)
        MyEx = sEx
        ' Lowercased once here, so every Contains check below compares against this lowercase copy
        ' rather than the original message.
        ErrString = sEx.Message.ToLower(System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    ''' <summary>
    ''' Does nothing once RollbackFlags.BoolIsLaunched is set. A failure during handling is handled
    ''' once the same way by a new ErrControl; a failure inside that one is dropped.
    ''' </summary>
    Public Sub FormErCon()
        Try
            If RollbackFlags.BoolIsLaunched Then
                Exit Sub
            End If
            HandleServer()
            HandleService()
            HandleProcess()
            HandleUi()
        Catch ex As Exception
            If Not IsNested Then
                IsNested = True
                Try
                    Dim cs As New ErrControl(ex)
                    cs.FormErCon()
                Finally
                    IsNested = False
                End Try
            End If
        End Try
    End Sub

    Private Sub HandleServer()
        If SendSettings.bgSendError = False Then
            Exit Sub
        End If
        If Helpers.MustHaveHelper.IsIcon = True Then
        Else : Exit Sub
        End If
        ' The three handlers differ only in the helper flag checked and the StringTable class
        ' string passed. Entries are only added to ProcessNames.ArrList here; nothing in this
        ' class sends them.
        ProcessNames.ArrList.Add(New SendData(InterfaceStrings.strFrIntererrorinmethodRDP(MyEx.TargetSite.ToString, MyEx.StackTrace.ToString, MyEx.Message, StringTable.StrSendclass2())))
    End Sub

    Private Sub HandleService()
        If SendSettings.bgSendError = False Then
            Exit Sub
        End If
        If Helpers.MustHaveHelper.IsService = True Then
        Else : Exit Sub
        End If
        ProcessNames.ArrList.Add(New SendData(InterfaceStrings.strFrIntererrorinmethodRDP(MyEx.TargetSite.ToString, MyEx.StackTrace.ToString, MyEx.Message, StringTable.StrSendclass1())))
    End Sub

    Private Sub HandleProcess()
        If SendSettings.bgSendError = False Then
            Exit Sub
        End If
        If Helpers.MustHaveHelper.IsProcess = True Then
        Else : Exit Sub
        End If
        ProcessNames.ArrList.Add(New SendData(InterfaceStrings.strFrIntererrorinmethodRDP(MyEx.TargetSite.ToString, MyEx.StackTrace.ToString, MyEx.Message, StringTable.StrSendclass3())))
    End Sub

    Private Sub HandleUi()
        If Helpers.MustHaveHelper.IsTool = True Then
        Else : Exit Sub
        End If
        ' Order matters: a message that matches a CatchLog fragment goes to the output pane even
        ' if it would also match a privilege fragment.
        If CatchLog() = True Then
            Exit Sub
        End If
        If CatchPriviliges() = True Then
            Exit Sub
        End If
        If CatchOthers() = True Then
            Exit Sub
        End If
        ' Reached only when none of the three Catch functions returned True.
        Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrIntererrorinmethod(MyEx.TargetSite.ToString, MyEx.StackTrace.ToString, MyEx.Message))
    End Sub

    ''' <summary>
    ''' These go to the output pane, not a dialog. ToThePathPart and AccessPart count only
    ''' together with IsDeniedPart, and no match returns False.
    ''' </summary>
    Private Function CatchLog() As Boolean
        If ErrString.Contains(SecondaryStrings2.CannotOpenLogForSource) Then
            Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceCannotopenlogforsourceYoumaynothavewriteaccess(Helpers.AppHelper.SettingEventComputer))
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.ToThePathPart) Then
            If ErrString.Contains(SecondaryStrings2.IsDeniedPart) Then
                Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceAccessToTheFileSystemIsDenied)
                Return True
            End If
        End If
        If ErrString.Contains(SecondaryStrings2.AccessPart) Then
            If ErrString.Contains(SecondaryStrings2.IsDeniedPart) Then
                Call New WriteOutput().WriteToOutputBox(StringResources2.OutputPrefix & MyEx.Message)
                Return True
            End If
        End If
        If ErrString.Contains(SecondaryStrings2.IdentityReferencesNotTranslated) Then
            Call New WriteOutput().WriteToOutputBox(StringResources2.OutputPrefix & MyEx.Message)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.RpcServerUnavailable) Then
            Call New WriteOutput().WriteToOutputBox(StringResources2.OutputPrefix & MyEx.Message)
            Return True
        End If
    End Function

    Private Function CatchPriviliges() As Boolean
        ' Each match shows a message box through OfferUser. A message matching nothing falls off
        ' the end, so the function returns False.
        If ErrString.Contains(SecondaryStrings2.AccessDenied) Or ErrString.Contains(SecondaryStrings2.AccessIsDenied) Then
            OfferUser(InterfaceStrings.strFrInterfaceYoudonothavesufficientpriviligestoperformthisoperation)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.InsufficientAccess) Or ErrString.Contains(SecondaryStrings2.InsufficientRights) Then
            OfferUser(InterfaceStrings.strFrInterfaceYoudonothavesufficientpriviligestoperformthisoperation)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.ConstraintViolation) Then
            OfferUser(InterfaceStrings.strFrInterfaceYoudonothavesufficientpriviligestoperformthisoperation)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.EventLogFileIsFull) Then
            OfferUser(InterfaceStrings.strFrInterfaceTheeventlogfileisfullEitherincreaseitssizeoremptyit)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.BuiltInPart) Then
            OfferUser(InterfaceStrings.strFrInterfaceThisoperationcannotbeperformedonbuiltinaccounts)
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.ServerIsNotOperational) Then
            OfferUser(InterfaceStrings.strFrInterfaceTheDomainControllerofyourdomainisnotoperational)
            Return True
        End If
    End Function

    Private Function CatchOthers() As Boolean
        ' With error sending off, every error not caught earlier is suppressed here, so no generic
        ' report is written.
        If SendSettings.bgSendError = False Then
            Return True
        End If
        ' These fragments are dropped silently, with no output and no dialog.
        If ErrString.Contains(SecondaryStrings2.ThreadWasBeingAborted) Then
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.OperationWasCanceled) Then
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.HandleIsInvalid) Then
            Return True
        End If
        If ErrString.Contains(SecondaryStrings2.DirectoryServiceIsBusy) Then
            Return True
        End If
    End Function

    Private Sub OfferUser(ByVal a As String)
        ' Shows the text under the localized information caption through a MessageAsker created
        ' with Nothing.
        Dim b As New MessageAsker(Nothing)
        b.AskMessageBox(a, InterfaceStrings2.strFrInterfaceInformation)
    End Sub
End Class
End Namespace
