Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Key() As String
            Get
                Return CType(Me("Key"), String)
            End Get
            Set(ByVal value As String)
                Me("Key") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("07/13/1984 00:00:00")> _
        Public Property StartDate() As Date
            Get
                Return CType(Me("StartDate"), Date)
            End Get
            Set(ByVal value As Date)
                Me("StartDate") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Bravivio.My.MySettings
            Get
                Return Global.Bravivio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
