' My.MySettings of Settings.settings: application settings, read from web.config
' (applicationSettings/ObneNia.My.MySettings), else the default below.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8094/axis2/services/SajtIssueInvoiceService")>
        Public ReadOnly Property ObneNia_ZSINVO_SajtIssueInvoiceService() As String
            Get
                Return CType(Me("ObneNia_ZSINVO_SajtIssueInvoiceService"), String)
            End Get
        End Property
    End Class
End Namespace
