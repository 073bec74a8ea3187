Namespace AducPlus
Partial Module FG
    Friend ReadOnly Property CheckUpdateXml As XML
        Get
            Return Localization.Helpers.XmlHelperIci
        End Get
    End Property
    Friend ReadOnly Property AppHelper As App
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
