Namespace My

    ''' <summary>
    ''' The add-in's settings, read from the applicationSettings section of its configuration file.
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
        ''' The task pane's title.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Jalnerel Send Sms")> _
        Public ReadOnly Property addinTitle() As String
            Get
                Return CType(Me("addinTitle"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ForecastAddin.My.MySettings
            Get
                Return Global.ForecastAddin.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
