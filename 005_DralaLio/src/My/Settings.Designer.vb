' The program's user settings (My.Settings): "Ayarlar" (last project, mode, help language, script zoom,
' SQL server, dongle serial, version; ten fields joined by ¶, all empty at first) and "TagCount".
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("¶¶¶¶¶¶¶¶¶")> _
        Public Property Ayarlar() As String
            Get
                Return CType(Me("Ayarlar"), String)
            End Get
            Set(ByVal value As String)
                Me("Ayarlar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property TagCount() As String
            Get
                Return CType(Me("TagCount"), String)
            End Get
            Set(ByVal value As String)
                Me("TagCount") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.DralaLio.My.MySettings
            Get
                Return Global.DralaLio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
