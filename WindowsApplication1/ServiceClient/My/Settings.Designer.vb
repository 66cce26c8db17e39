Option Strict On
Option Explicit On

Namespace My

    ''' <summary>The application's settings: the address of the maker's service (stubs/JALRIVIAService on this machine).</summary>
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8090/JALRIVIAService.asmx")>
        Public ReadOnly Property PjtOnline_TDSCSI_JALRIVIAService() As String
            Get
                Return CType(Me("PjtOnline_TDSCSI_JALRIVIAService"), String)
            End Get
        End Property
    End Class
End Namespace
