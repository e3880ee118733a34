Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' The image service's address; app.config points it at the image-server stand-in.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8087/ImageService.asmx")> _
        Public ReadOnly Property SOLVADEX_IW_ImageService_ImageService() As String
            Get
                Return CType(Me("SOLVADEX_IW_ImageService_ImageService"), String)
            End Get
        End Property
    End Class

End Namespace
