Namespace My

    ''' <summary>
    ''' The program's application settings: the MySQL server of the card-payment database.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single shared instance so that reads from several threads go
        ''' through a lock; every caller reaches settings through Default, not through a new
        ''' MySettings.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Application-scoped settings have no setter and are read from the application's
        ''' configuration file, falling back to the DefaultSettingValue attribute when the file has
        ''' no entry.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>
        Public ReadOnly Property mySqlServerName() As String
            Get
                ' The indexer key must match the property name exactly; a mismatched string throws
                ' SettingsPropertyNotFoundException instead of returning Nothing, so renaming a
                ' property means renaming its key too.
                Return CType(Me("mySqlServerName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("root")>
        Public ReadOnly Property mySqlUserName() As String
            Get
                Return CType(Me("mySqlUserName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property mySqlPassword() As String
            Get
                Return CType(Me("mySqlPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("c2kbluepay")>
        Public ReadOnly Property mySqldbName() As String
            Get
                Return CType(Me("mySqldbName"), String)
            End Get
        End Property
    End Class
End Namespace
