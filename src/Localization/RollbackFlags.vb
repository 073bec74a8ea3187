Namespace Localization
Partial Module RollbackFlags
    Friend a As Boolean = False
    Friend blnAskedOnDefault As Boolean = False
    Friend blnCopyDataCanceled As Boolean = False
    Friend blnIgnoreToAll As Boolean = False
    Friend blnIsCancelled As Boolean = False
    Friend blnReportLastLogons As Boolean = False
    Friend blnReportPrinterIsAbsentCanceled As Boolean = False
    Friend BoolEndCatching As Boolean = False
    Friend BoolEventLogNotCreated As Boolean = False
    Friend BoolEventRollCreated As Boolean = False
    Friend BoolEventRollEdited As Boolean = False
    Friend BoolIsLaunched As Boolean = False
    Friend BoolIsStarted As Boolean = False
    Friend FormSecondRollBack_bol As Boolean = False
    Friend gblBoolRegisterValue As Boolean = False
    Friend HasNoClueIfLoading As Boolean = False
    Friend IsAutoCopy As Boolean = False
    Friend IsNoLastLogon As Boolean = False
    Friend ReadOnly Property isPreventDoubleForVMC As Boolean
        Get
            Return HasNoClueIfLoading
        End Get
    End Property
    Friend NoEventLog As Boolean = False
End Module

End Namespace
