Option Strict On
Option Explicit On

Namespace My

    ''' <summary>The project's settings (My Project\Settings.settings): the URL of the CNC's OPENcontrol
    ''' service that WebReference.OPENcontrol calls. It points at this machine; an application config
    ''' (applicationSettings/zalveVan.My.MySettings) may point it elsewhere.</summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080/")>
        Public ReadOnly Property d_prod_WebReference_OPENcontrol() As String
            Get
                Return CType(Me("d_prod_WebReference_OPENcontrol"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.zalveVan.My.MySettings
            Get
                Return Global.zalveVan.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
