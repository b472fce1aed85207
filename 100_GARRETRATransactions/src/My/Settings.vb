' Keeps three user-scoped text settings through ApplicationSettingsBase, each read and written by
' key through the base class indexer. One synchronized instance is created and handed out both as
' Default and through the Settings module property, so every caller shares the same values.
Namespace My

    ''' <summary>
    ''' The cheque return form's user settings: the bank charge account (name and id) and the charge
    ''' amount stored at the last save. They are kept as text; an empty value reads as 0 through Val.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the instance so that calls from several threads are serialized. It is
        ''' built once, when the class is first used.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User scope lets each user save a different value. The "" default means a setting never
        ''' saved reads as empty text rather than Nothing.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property BCAC_NAME() As String
            Get
                ' The key text must match the property name exactly, or the base class throws at
                ' run time.
                Return CType(Me("BCAC_NAME"), String)
            End Get
            Set(ByVal value As String)
                Me("BCAC_NAME") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property BCAC_ID() As String
            Get
                Return CType(Me("BCAC_ID"), String)
            End Get
            Set(ByVal value As String)
                Me("BCAC_ID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property BC_CHG() As String
            Get
                Return CType(Me("BC_CHG"), String)
            End Get
            Set(ByVal value As String)
                Me("BC_CHG") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.Transactions.My.MySettings
            Get
                Return Global.GARRETRA.Transactions.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
