Namespace My

    ''' <summary>
    ''' The starter's settings. UpdateUrl is application-scoped: its default is compiled in, since
    ''' the starter is copied alone, and the exe's .config may override it.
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8080/")>
        Public ReadOnly Property UpdateUrl() As String
            Get
                Return CType(Me("UpdateUrl"), String)
            End Get
        End Property
    End Class

    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.IntraSell_Net_Starter.My.MySettings
            Get
                Return Global.IntraSell_Net_Starter.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
