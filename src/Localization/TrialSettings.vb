Namespace Localization
Partial Module TrialSettings
    Friend Const CintCurrentDays As Integer = 0
    Friend Const CintMaxTrial As Integer = 30
    Friend Const ReminderPeriod As Integer = 0
    Friend Const TrialPeriod As Integer = 30
End Module

End Namespace
