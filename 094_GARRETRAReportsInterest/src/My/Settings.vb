' Keeps three per-user Boolean flags in a settings store and exposes one shared instance as
' My.Settings. Each property reads and writes its value by a string key. The interest report form
' copies its check boxes into these flags and saves them each time it builds the column headings.
Namespace My

    ''' <summary>
    ''' The interest report's user settings: which optional columns it showed last time. The
    ''' defaults are the designer's check box states.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single instance so that reads and writes from different threads
        ''' are serialized.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SHOW_REFRMK() As Boolean
            Get
                ' The string key must match the property name exactly, or the settings base cannot
                ' find the value.
                Return CType(Me("SHOW_REFRMK"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SHOW_REFRMK") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SHOW_PRODCT() As Boolean
            Get
                Return CType(Me("SHOW_PRODCT"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SHOW_PRODCT") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other two flags, this one defaults to True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property ADD_EXDYSWSIDEDYS() As Boolean
            Get
                Return CType(Me("ADD_EXDYSWSIDEDYS"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ADD_EXDYSWSIDEDYS") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.Reports.Interest.My.MySettings
            Get
                ' Returns the same shared instance each time, so a value set in one place is seen
                ' everywhere.
                Return Global.GARRETRA.Reports.Interest.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
