Namespace My

    ''' <summary>
    ''' The print dialog's user settings: copies per document type and the number of takas a mill
    ''' challan line holds side by side (read by the preview's mill challan). 0 columns prints
    ''' one taka per line.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the instance so that reads and writes from several threads are
        ''' serialized. The instance is created once, when the class is first used.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property MILCHALAN_COLUMNS() As Integer
            Get
                ' The indexer returns Object, so the value is cast back to Integer. The key string
                ' must match the property name exactly or the lookup fails.
                Return CType(Me("MILCHALAN_COLUMNS"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MILCHALAN_COLUMNS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property MCHALN_COPIES() As Integer
            Get
                Return CType(Me("MCHALN_COPIES"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MCHALN_COPIES") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property SBILL_COPIES() As Integer
            Get
                Return CType(Me("SBILL_COPIES"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SBILL_COPIES") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property JOB_COPIES() As Integer
            Get
                Return CType(Me("JOB_COPIES"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("JOB_COPIES") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings without naming the module.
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
