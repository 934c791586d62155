Namespace My

    ''' <summary>
    ''' The saved settings, user-scoped so that the Settings tab can save them; their defaults
    ''' come from the program's .config file.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SQLServer() As String
            Get
                Return CType(Me("SQLServer"), String)
            End Get
            Set(value As String)
                Me("SQLServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SQLUsername() As String
            Get
                Return CType(Me("SQLUsername"), String)
            End Get
            Set(value As String)
                Me("SQLUsername") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property SQLPassword() As String
            Get
                Return CType(Me("SQLPassword"), String)
            End Get
            Set(value As String)
                Me("SQLPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property FTPServer() As String
            Get
                Return CType(Me("FTPServer"), String)
            End Get
            Set(value As String)
                Me("FTPServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property FTPUsername() As String
            Get
                Return CType(Me("FTPUsername"), String)
            End Get
            Set(value As String)
                Me("FTPUsername") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property FTPPassword() As String
            Get
                Return CType(Me("FTPPassword"), String)
            End Get
            Set(value As String)
                Me("FTPPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property XMLPath() As String
            Get
                Return CType(Me("XMLPath"), String)
            End Get
            Set(value As String)
                Me("XMLPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property XMLUsername() As String
            Get
                Return CType(Me("XMLUsername"), String)
            End Get
            Set(value As String)
                Me("XMLUsername") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property XMLPassword() As String
            Get
                Return CType(Me("XMLPassword"), String)
            End Get
            Set(value As String)
                Me("XMLPassword") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Sage2GS1Xml.My.MySettings
            Get
                Return Global.Sage2GS1Xml.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
