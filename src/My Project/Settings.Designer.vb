Option Strict On
Option Explicit On

Namespace My
    ''' <summary>
    ''' The settings the code reads through My.Settings. The refresh rate of the remote process list
    ''' is the one the profile and registry settings give (App.SettingProcessesRefresh).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Milliseconds between two refreshes of a remote computer's process list.
        ''' </summary>
        Public ReadOnly Property SettingProcessesRefresh() As Integer
            Get
                Return Global.Localization.Helpers.AppHelper.SettingProcessesRefresh
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.My.MySettings
            Get
                Return Global.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
