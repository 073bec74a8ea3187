Namespace AducPlus
Partial Module FG
    Friend ReadOnly Property CheckUpdateMainForm As XML
        Get
            Return Localization.Helpers.XmlHelperIci
        End Get
    End Property
    Friend ReadOnly Property RootDomain As App
        Get
            Return Localization.Helpers.AppHelper
        End Get
    End Property
    Friend ReadOnly Property tProdProduct As ToolsGeneral
        Get
            Return Localization.Helpers.ToolsGeneralHelper
        End Get
    End Property
End Module

End Namespace
