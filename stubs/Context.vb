' Stand-ins for the web-page editor's settings (LMWebCreatorCommon.Context) and the addresses that
' its objects link to (LMObjectsFactoryCommon.links).
Namespace LMWebCreatorCommon.Context

    Public Class AppCtx
        Public Shared ReadOnly Config As New AppConfig
    End Class

    Public Class AppConfig
        Public ReadOnly Features As New AppFeatures
    End Class

    ' The editor's feature settings, set by the host.
    Public Class AppFeatures
        Public CaptchaEnabled As Boolean
    End Class

    Public Class CoreCtx
        ' This copy's serial: an unregistered copy has none.
        Public Shared SerialNumber As String = ""
    End Class

End Namespace

Namespace LMObjectsFactoryCommon

    Public Class links
        Public Const DATAFORM_WarningLicense As String = "https://www.formrelay.example/dataform/warning-license.html"
    End Class

End Namespace
