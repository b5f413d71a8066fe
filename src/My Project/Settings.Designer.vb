Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property m_strToken() As String
            Get
                Return CType(Me("m_strToken"), String)
            End Get
            Set(ByVal value As String)
                Me("m_strToken") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property m_strTokenSecret() As String
            Get
                Return CType(Me("m_strTokenSecret"), String)
            End Get
            Set(ByVal value As String)
                Me("m_strTokenSecret") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("TwitterProjectConsumerKey")>
        Public ReadOnly Property ConsumerKey() As String
            Get
                Return CType(Me("ConsumerKey"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("TwitterProjectConsumerSecret")>
        Public ReadOnly Property ConsumerSecret() As String
            Get
                Return CType(Me("ConsumerSecret"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8085/?url=")>
        Public ReadOnly Property ShortenerUrl() As String
            Get
                Return CType(Me("ShortenerUrl"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.TwitterProject.My.MySettings
            Get
                Return Global.TwitterProject.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
