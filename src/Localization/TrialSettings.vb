Namespace Localization
Partial Module TrialSettings
    Friend Const CintCurrentDays As String = "CintCurrentDays"
    Friend Const CintMaxTrial As String = "CintMaxTrial"
    Friend Const ReminderPeriod As String = "ReminderPeriod"
    Friend Const TrialPeriod As String = "TrialPeriod"
End Module

End Namespace
