Namespace My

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
         Global.System.Configuration.DefaultSettingValueAttribute("8.8.8.8")>
        Public ReadOnly Property PingHost() As String
            Get
                Return CType(Me("PingHost"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.miteria.example/")>
        Public ReadOnly Property MiteriaServer() As String
            Get
                Return CType(Me("MiteriaServer"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.trailcourses.example/")>
        Public ReadOnly Property TrailCoursesServer() As String
            Get
                Return CType(Me("TrailCoursesServer"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.trails-data.example/")>
        Public ReadOnly Property TrailsDataServer() As String
            Get
                Return CType(Me("TrailsDataServer"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.miteria.My.MySettings
            Get
                Return Global.miteria.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
