Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("200")> _
        Public ReadOnly Property RepeatInterval() As Integer
            Get
                Return CType(Me("RepeatInterval"), Integer)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("500")> _
        Public ReadOnly Property RepeatIgnoreTime() As Integer
            Get
                Return CType(Me("RepeatIgnoreTime"), Integer)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("300")> _
        Public ReadOnly Property ModeChangeTime() As Integer
            Get
                Return CType(Me("ModeChangeTime"), Integer)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("mapping.txt")> _
        Public ReadOnly Property DefaultMappingFileName() As String
            Get
                Return CType(Me("DefaultMappingFileName"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Infrared.My.MySettings
            Get
                Return Global.Infrared.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
