Namespace Localization
''' <summary>
''' The running program's shared state: App is always the instance Helpers.AppHelper holds now, so
''' it follows App.ResetAll, which replaces that instance.
''' </summary>
Module Runtime
    Friend ReadOnly Property App As AducPlus.App
        Get
            Return Helpers.AppHelper
        End Get
    End Property
End Module

End Namespace
