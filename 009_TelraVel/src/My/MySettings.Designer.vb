Namespace My

    ''' <summary>
    ''' The Audatex BMS address, read from the host's config (applicationSettings, section
    ''' TelraVel.My.MySettings).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>
        Public ReadOnly Property TelraVel_Audatex_BMSService() As String
            Get
                Return CType(Me("TelraVel_Audatex_BMSService"), String)
            End Get
        End Property
    End Class
End Namespace
