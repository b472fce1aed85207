' Holds two user-scoped string settings on one shared settings object and exposes it as
' My.Settings. Each property reads and writes its value through the ApplicationSettingsBase
' indexer under its own name.
Namespace My

    ''' <summary>
    ''' The DD return form's user settings: the input languages last chosen for the reason and the
    ''' remark (empty until one is chosen).
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single shared instance so that calls from several threads are
        ''' serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User scope keeps a separate value for each user. A set value reaches the user's config
        ''' file only when Save is called.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LNG_AGDDR_RESON() As String
            Get
                ' The indexer key has to match the property name, because the base class looks the
                ' setting up by that name.
                Return CType(Me("LNG_AGDDR_RESON"), String)
            End Get
            Set(ByVal value As String)
                Me("LNG_AGDDR_RESON") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property LNG_AGDDR_REMARK() As String
            Get
                Return CType(Me("LNG_AGDDR_REMARK"), String)
            End Get
            Set(ByVal value As String)
                Me("LNG_AGDDR_REMARK") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' This attribute lets callers write My.Settings without naming the module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.Agency.My.MySettings
            Get
                Return Global.GARRETRA.Agency.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
