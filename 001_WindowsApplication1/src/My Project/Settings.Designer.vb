Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Deutsch")> _
        Public Property language() As String
            Get
                Return CType(Me("language"), String)
            End Get
            Set(ByVal value As String)
                Me("language") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property FirstRun() As Boolean
            Get
                Return CType(Me("FirstRun"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("FirstRun") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property NoCom() As Boolean
            Get
                Return CType(Me("NoCom"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("NoCom") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Testmode() As Boolean
            Get
                Return CType(Me("Testmode"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Testmode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ChannelSync() As Boolean
            Get
                Return CType(Me("ChannelSync"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ChannelSync") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ONET_IP() As String
            Get
                Return CType(Me("ONET_IP"), String)
            End Get
            Set(ByVal value As String)
                Me("ONET_IP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ONET_ID() As String
            Get
                Return CType(Me("ONET_ID"), String)
            End Get
            Set(ByVal value As String)
                Me("ONET_ID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastOpenDocument1() As String
            Get
                Return CType(Me("LastOpenDocument1"), String)
            End Get
            Set(ByVal value As String)
                Me("LastOpenDocument1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastOpenDocument2() As String
            Get
                Return CType(Me("LastOpenDocument2"), String)
            End Get
            Set(ByVal value As String)
                Me("LastOpenDocument2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastOpenDocument3() As String
            Get
                Return CType(Me("LastOpenDocument3"), String)
            End Get
            Set(ByVal value As String)
                Me("LastOpenDocument3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastOpenDocument4() As String
            Get
                Return CType(Me("LastOpenDocument4"), String)
            End Get
            Set(ByVal value As String)
                Me("LastOpenDocument4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property VLCExecutivePath() As String
            Get
                Return CType(Me("VLCExecutivePath"), String)
            End Get
            Set(ByVal value As String)
                Me("VLCExecutivePath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("download.example")> _
        Public Property UpdateServer() As String
            Get
                Return CType(Me("UpdateServer"), String)
            End Get
            Set(ByVal value As String)
                Me("UpdateServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("203.0.113.10")> _
        Public Property UpdateServerPing() As String
            Get
                Return CType(Me("UpdateServerPing"), String)
            End Get
            Set(ByVal value As String)
                Me("UpdateServerPing") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
