Namespace My

    ' The user settings of Settings.settings: the three COM port numbers (0 = not configured) and
    ' the organisation name.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property BMI() As Integer
            Get
                Return CType(Me("BMI"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("BMI") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property BP() As Integer
            Get
                Return CType(Me("BP"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("BP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property PRT() As Integer
            Get
                Return CType(Me("PRT"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PRT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property OrgName() As String
            Get
                Return CType(Me("OrgName"), String)
            End Get
            Set(ByVal value As String)
                Me("OrgName") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Marigold.My.MySettings
            Get
                Return Global.Marigold.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
