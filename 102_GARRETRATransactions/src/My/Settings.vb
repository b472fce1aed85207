Namespace My

    ''' <summary>
    ''' The receipt detail form's user settings: CON_BBAL_PAY keeps whether "balance payment" was
    ''' ticked at the last save (CHK_BAL_PAYMT), so the form opens with the same choice.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property CON_BBAL_PAY() As Boolean
            Get
                Return CType(Me("CON_BBAL_PAY"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CON_BBAL_PAY") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GARRETRA.Transactions.My.MySettings
            Get
                Return Global.GARRETRA.Transactions.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
