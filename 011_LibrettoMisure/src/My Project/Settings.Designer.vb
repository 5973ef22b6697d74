' Impostazioni utente del libretto delle misure (salvate in user.config); i valori iniziali sono
' quelli che il codice usa quando un valore manca.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared ReadOnly defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.00000")>
        Public Property Dec_LO() As String
            Get
                Return CType(Me("Dec_LO"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_LO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.00000")>
        Public Property Dec_LV() As String
            Get
                Return CType(Me("Dec_LV"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_LV") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.000")>
        Public Property Dec_DT() As String
            Get
                Return CType(Me("Dec_DT"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_DT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.000")>
        Public Property Dec_Ecc() As String
            Get
                Return CType(Me("Dec_Ecc"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_Ecc") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.0")>
        Public Property Dec_TP() As String
            Get
                Return CType(Me("Dec_TP"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_TP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.000")>
        Public Property Dec_Coord() As String
            Get
                Return CType(Me("Dec_Coord"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_Coord") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.000")>
        Public Property Dec_Quota() As String
            Get
                Return CType(Me("Dec_Quota"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_Quota") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.000")>
        Public Property Dec_HP() As String
            Get
                Return CType(Me("Dec_HP"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_HP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.00")>
        Public Property Dec_Sec() As String
            Get
                Return CType(Me("Dec_Sec"), String)
            End Get
            Set(ByVal value As String)
                Me("Dec_Sec") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("Grads (g)")>
        Public Property RappresentazioneAngolare() As String
            Get
                Return CType(Me("RappresentazioneAngolare"), String)
            End Get
            Set(ByVal value As String)
                Me("RappresentazioneAngolare") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("WGS 84")>
        Public Property NomeEllissoide() As String
            Get
                Return CType(Me("NomeEllissoide"), String)
            End Get
            Set(ByVal value As String)
                Me("NomeEllissoide") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("45")>
        Public Property LatitudineApprossimata() As Double
            Get
                Return CType(Me("LatitudineApprossimata"), Double)
            End Get
            Set(ByVal value As Double)
                Me("LatitudineApprossimata") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("3")>
        Public Property NomeSimboloNoto() As Short
            Get
                Return CType(Me("NomeSimboloNoto"), Short)
            End Get
            Set(ByVal value As Short)
                Me("NomeSimboloNoto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("2")>
        Public Property NomeSimboloStaz() As Short
            Get
                Return CType(Me("NomeSimboloStaz"), Short)
            End Get
            Set(ByVal value As Short)
                Me("NomeSimboloStaz") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("1")>
        Public Property NomeSimboloDet() As Short
            Get
                Return CType(Me("NomeSimboloDet"), Short)
            End Get
            Set(ByVal value As Short)
                Me("NomeSimboloDet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ConsideraTempPress() As Boolean
            Get
                Return CType(Me("ConsideraTempPress"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ConsideraTempPress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property DistanzaSferica() As Boolean
            Get
                Return CType(Me("DistanzaSferica"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DistanzaSferica") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property DislivelloSferico() As Boolean
            Get
                Return CType(Me("DislivelloSferico"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DislivelloSferico") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property ConsideraRifrazione() As Boolean
            Get
                Return CType(Me("ConsideraRifrazione"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ConsideraRifrazione") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.13")>
        Public Property RifrazioneAtmosferica() As Double
            Get
                Return CType(Me("RifrazioneAtmosferica"), Double)
            End Get
            Set(ByVal value As Double)
                Me("RifrazioneAtmosferica") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property DistanzaLivelloMare() As Boolean
            Get
                Return CType(Me("DistanzaLivelloMare"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DistanzaLivelloMare") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("100")>
        Public Property QuotaMediaLavoro() As Double
            Get
                Return CType(Me("QuotaMediaLavoro"), Double)
            End Get
            Set(ByVal value As Double)
                Me("QuotaMediaLavoro") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.01")>
        Public Property TolleranzaLO() As Double
            Get
                Return CType(Me("TolleranzaLO"), Double)
            End Get
            Set(ByVal value As Double)
                Me("TolleranzaLO") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.01")>
        Public Property TolleranzaLV() As Double
            Get
                Return CType(Me("TolleranzaLV"), Double)
            End Get
            Set(ByVal value As Double)
                Me("TolleranzaLV") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.01")>
        Public Property TolleranzaDT() As Double
            Get
                Return CType(Me("TolleranzaDT"), Double)
            End Get
            Set(ByVal value As Double)
                Me("TolleranzaDT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.01")>
        Public Property TolleranzaEN() As Double
            Get
                Return CType(Me("TolleranzaEN"), Double)
            End Get
            Set(ByVal value As Double)
                Me("TolleranzaEN") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0.01")>
        Public Property TolleranzaQt() As Double
            Get
                Return CType(Me("TolleranzaQt"), Double)
            End Get
            Set(ByVal value As Double)
                Me("TolleranzaQt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("Arial")>
        Public Property NomeFonteTXT() As String
            Get
                Return CType(Me("NomeFonteTXT"), String)
            End Get
            Set(ByVal value As String)
                Me("NomeFonteTXT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("2")>
        Public Property DimSimboliTopo() As Single
            Get
                Return CType(Me("DimSimboliTopo"), Single)
            End Get
            Set(ByVal value As Single)
                Me("DimSimboliTopo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("4")>
        Public Property DimTestiFonte() As Single
            Get
                Return CType(Me("DimTestiFonte"), Single)
            End Get
            Set(ByVal value As Single)
                Me("DimTestiFonte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("RefPoint")>
        Public Property LayerPuntiNoti() As String
            Get
                Return CType(Me("LayerPuntiNoti"), String)
            End Get
            Set(ByVal value As String)
                Me("LayerPuntiNoti") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("Station")>
        Public Property LayerPuntiStazione() As String
            Get
                Return CType(Me("LayerPuntiStazione"), String)
            End Get
            Set(ByVal value As String)
                Me("LayerPuntiStazione") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("Point")>
        Public Property LayerPuntiDet() As String
            Get
                Return CType(Me("LayerPuntiDet"), String)
            End Get
            Set(ByVal value As String)
                Me("LayerPuntiDet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("7")>
        Public Property colorePuntiNoti() As Short
            Get
                Return CType(Me("colorePuntiNoti"), Short)
            End Get
            Set(ByVal value As Short)
                Me("colorePuntiNoti") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("7")>
        Public Property colorePuntiStazione() As Short
            Get
                Return CType(Me("colorePuntiStazione"), Short)
            End Get
            Set(ByVal value As Short)
                Me("colorePuntiStazione") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("7")>
        Public Property colorePuntiDet() As Short
            Get
                Return CType(Me("colorePuntiDet"), Short)
            End Get
            Set(ByVal value As Short)
                Me("colorePuntiDet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("7")>
        Public Property coloreTestiFonte() As Short
            Get
                Return CType(Me("coloreTestiFonte"), Short)
            End Get
            Set(ByVal value As Short)
                Me("coloreTestiFonte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property TrasferisceInLibretto() As Boolean
            Get
                Return CType(Me("TrasferisceInLibretto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TrasferisceInLibretto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property FileInfoPersonale() As String
            Get
                Return CType(Me("FileInfoPersonale"), String)
            End Get
            Set(ByVal value As String)
                Me("FileInfoPersonale") = value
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
