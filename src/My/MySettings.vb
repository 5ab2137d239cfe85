Namespace My

    ''' <summary>
    ''' HideModuleName lets callers reach Settings as My.Settings, leaving this module's name out of
    ''' the path.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
