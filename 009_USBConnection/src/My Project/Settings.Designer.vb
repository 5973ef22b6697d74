Namespace My
    ' The device folders the connection dialog remembers (user settings; empty until first saved).
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared ReadOnly defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property CartellaPerifericaPrincipalale() As String
            Get
                Return CStr(Me("CartellaPerifericaPrincipalale"))
            End Get
            Set(ByVal value As String)
                Me("CartellaPerifericaPrincipalale") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property CartellaPerifericaLavori() As String
            Get
                Return CStr(Me("CartellaPerifericaLavori"))
            End Get
            Set(ByVal value As String)
                Me("CartellaPerifericaLavori") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property CartellaPerifericaMappe() As String
            Get
                Return CStr(Me("CartellaPerifericaMappe"))
            End Get
            Set(ByVal value As String)
                Me("CartellaPerifericaMappe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property CartellaPerifericaAltro() As String
            Get
                Return CStr(Me("CartellaPerifericaAltro"))
            End Get
            Set(ByVal value As String)
                Me("CartellaPerifericaAltro") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
