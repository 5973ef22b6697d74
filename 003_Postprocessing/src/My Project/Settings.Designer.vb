' Impostazioni utente del postprocessing (salvate in user.config); i valori iniziali sono quelli
' di Ripristina valori default.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared ReadOnly defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("Stop&Go")>
        Public Property TipoCalcolo() As String
            Get
                Return CType(Me("TipoCalcolo"), String)
            End Get
            Set(ByVal value As String)
                Me("TipoCalcolo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0")>
        Public Property TipoSoluzione() As Short
            Get
                Return CType(Me("TipoSoluzione"), Short)
            End Get
            Set(ByVal value As Short)
                Me("TipoSoluzione") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbGPS() As Boolean
            Get
                Return CType(Me("ckbGPS"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbGPS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbGlonas() As Boolean
            Get
                Return CType(Me("ckbGlonas"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbGlonas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbGalileo() As Boolean
            Get
                Return CType(Me("ckbGalileo"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbGalileo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbBeidou() As Boolean
            Get
                Return CType(Me("ckbBeidou"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbBeidou") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbQzs() As Boolean
            Get
                Return CType(Me("ckbQzs"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbQzs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbSbas() As Boolean
            Get
                Return CType(Me("ckbSbas"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbSbas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbCode() As Boolean
            Get
                Return CType(Me("ckbCode"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbBase() As Boolean
            Get
                Return CType(Me("ckbBase"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbBase") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property ckbPrecise() As Boolean
            Get
                Return CType(Me("ckbPrecise"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbPrecise") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbL1() As Boolean
            Get
                Return CType(Me("ckbL1"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbL1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbL2() As Boolean
            Get
                Return CType(Me("ckbL2"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbL2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ckbL5() As Boolean
            Get
                Return CType(Me("ckbL5"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbL5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("15")>
        Public Property MinElevation() As Integer
            Get
                Return CType(Me("MinElevation"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MinElevation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("3")>
        Public Property MinRatio() As Double
            Get
                Return CType(Me("MinRatio"), Double)
            End Get
            Set(ByVal value As Double)
                Me("MinRatio") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0")>
        Public Property MinNoise() As Integer
            Get
                Return CType(Me("MinNoise"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MinNoise") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property ckbRoverSN() As Boolean
            Get
                Return CType(Me("ckbRoverSN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbRoverSN") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property ckbBaseSN() As Boolean
            Get
                Return CType(Me("ckbBaseSN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ckbBaseSN") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("on")>
        Public Property cmbGlonasAmb() As String
            Get
                Return CType(Me("cmbGlonasAmb"), String)
            End Get
            Set(ByVal value As String)
                Me("cmbGlonasAmb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("on")>
        Public Property cmbBaiudouAmb() As String
            Get
                Return CType(Me("cmbBaiudouAmb"), String)
            End Get
            Set(ByVal value As String)
                Me("cmbBaiudouAmb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property EstensioneNomi() As String
            Get
                Return CType(Me("EstensioneNomi"), String)
            End Get
            Set(ByVal value As String)
                Me("EstensioneNomi") = value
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
