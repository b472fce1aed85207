' Keeps one user-scoped text setting, saved per user through ApplicationSettingsBase, and exposes
' a single shared instance that the rest of the program reaches as My.Settings.
Namespace My

    ''' <summary>
    ''' The notepad's user setting: the input language last chosen for letters (empty until one is
    ''' chosen, when the first installed language is taken).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the one instance so that reads and writes through Default from
        ''' several threads are locked.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LNG_NOTEPAD() As String
            Get
                ' The key string must match the property name, because ApplicationSettingsBase
                ' looks values up by that name.
                Return CType(Me("LNG_NOTEPAD"), String)
            End Get
            Set(ByVal value As String)
                Me("LNG_NOTEPAD") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' This attribute lets callers write My.Settings instead of naming the module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.Printing.My.MySettings
            Get
                Return Global.GARRETRA.Printing.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
