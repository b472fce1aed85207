Namespace My

    ''' <summary>
    ''' The part's user settings. The e-way form saves them when it closes or starts a generation;
    ''' the part keeps no setting of its own, so there is nothing more to save.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.GST.My.MySettings
            Get
                Return Global.GARRETRA.GST.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
