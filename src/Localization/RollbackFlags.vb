Namespace Localization
Partial Module RollbackFlags
    Friend Const a As String = "a"
    Friend Const blnAskedOnDefault As String = "blnAskedOnDefault"
    Friend Const blnCopyDataCanceled As String = "blnCopyDataCanceled"
    Friend Const blnIgnoreToAll As String = "blnIgnoreToAll"
    Friend Const blnIsCancelled As String = "blnIsCancelled"
    Friend Const blnReportLastLogons As String = "blnReportLastLogons"
    Friend Const blnReportPrinterIsAbsentCanceled As String = "blnReportPrinterIsAbsentCanceled"
    Friend Const BoolEndCatching As String = "BoolEndCatching"
    Friend Const BoolEventLogNotCreated As String = "BoolEventLogNotCreated"
    Friend Const BoolEventRollCreated As String = "BoolEventRollCreated"
    Friend Const BoolEventRollEdited As String = "BoolEventRollEdited"
    Friend Const BoolIsLaunched As String = "BoolIsLaunched"
    Friend Const BoolIsStarted As String = "BoolIsStarted"
    Friend Const FirstFlag As String = "FirstFlag"
    Friend Const FormSecondRollBack_bol As String = "FormSecondRollBack_bol"
    Friend Const gblBoolRegisterValue As String = "gblBoolRegisterValue"
    Friend Const HasNoClueIfLoading As String = "HasNoClueIfLoading"
    Friend Const IsAutoCopy As String = "IsAutoCopy"
    Friend Const IsNoLastLogon As String = "IsNoLastLogon"
    Friend Const isPreventDoubleForVMC As String = "isPreventDoubleForVMC"
    Friend Const NoEventLog As String = "NoEventLog"
    Friend Const SecondFlag As String = "SecondFlag"
End Module

End Namespace
