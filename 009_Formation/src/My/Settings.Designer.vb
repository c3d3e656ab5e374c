Namespace My

    ''' <summary>
    ''' The program's settings: Version and Revision are application-scoped, the saved logon details are
    ''' user-scoped. Their defaults stand in App.config.
    ''' </summary>
    <Global.System.Configuration.SettingsProvider(GetType(Global.System.Configuration.LocalFileSettingsProvider))>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("1.0")>
        Public ReadOnly Property Version() As String
            Get
                Return CType(Me("Version"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("1.0.0")>
        Public ReadOnly Property Revision() As String
            Get
                Return CType(Me("Revision"), String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("False")>
        Public Property SaveLoginDetails() As Boolean
            Get
                Return CType(Me("SaveLoginDetails"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SaveLoginDetails") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("")>
        Public Property Username() As String
            Get
                Return CType(Me("Username"), String)
            End Get
            Set(value As String)
                Me("Username") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("")>
        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(value As String)
                Me("Password") = value
            End Set
        End Property
    End Class
End Namespace
