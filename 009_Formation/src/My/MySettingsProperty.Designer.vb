Namespace My

    <HideModuleNameAttribute(),
     DebuggerNonUserCodeAttribute()>
    Friend Module MySettingsProperty

        <System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
