' Sets up a GNSS post-processing dialog. The constructor takes the document's reference-system
' parameters and falls back to predefined ones when the type is unknown. Load fills the grids,
' builds the RINEX observation extension from the current year, shows the stored datum,
' projection, geoid and grid, and copies saved user settings into the shared option variables and
' their controls. getValori does the reverse: it reads the controls back, saves the settings and
' derives the configuration strings for mode, frequencies and SNR mask. The cancel handler calls
' getValori before hiding, so options are saved even on cancel.
Imports System.IO
Imports System.Windows.Forms
Imports RefSystemDatum
Imports CubeDoc
Imports AppShared
Imports ThEditor
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    Public WithEvents DataGridViewAnalisi As System.Windows.Forms.DataGridView
    Public WithEvents cmb_punti As System.Windows.Forms.ComboBox

#Region "Variables"
    Public NomeBase As String = ""
    ''' <summary>
    ''' Starts as "." and Load appends the two-digit year, so in 2024 it becomes ".24o"; the year is
    ''' not zero-padded, so 2005 gives ".5o".
    ''' </summary>
    Dim EstensioneRinex As String = "."
    Dim AsseMaggioreWGS As Double = 6378137.0
    Dim AsseMinoreWGS As Double = 6356752.31424518
    ''' <summary>
    ''' First eccentricity squared of the WGS84 ellipsoid, (a²−b²)/a², about 0.00669438;
    ''' CalcolaArcoSecondo uses it for the radii of curvature.
    ''' </summary>
    Dim eWGS As Double = (AsseMaggioreWGS * AsseMaggioreWGS - AsseMinoreWGS * AsseMinoreWGS) / (AsseMaggioreWGS * AsseMaggioreWGS)
#End Region

#Region "New"
    ''' <summary>
    ''' Reads the parameters before InitializeComponent and Load, so Load can rely on gps_predef; an
    ''' unknown type is switched to predefined and given default values.
    ''' </summary>
    Sub New(ByVal doc As CubeDoc.CubeDocument)
        DriverStatic2RINEX.Test()
        mDoc = doc
        mRefSys = doc.GetRefSys()
        mRefSysParams = mRefSys.GetRefSysParams(True)
        If mRefSysParams.refSysType = CubeRefSys.RefSysTypeEnum.REFSYS_UNKNOWN Then
            mRefSysParams.refSysType = CubeRefSys.RefSysTypeEnum.REFSYS_PREDEF
            mRefSysParams.InitPredefinedParams()
        End If

        InitializeComponent()

    End Sub

#End Region

#Region "Load"

    Private Sub frm_postprocessing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplicaMessaggi()

        chk_unfileperpunto.Visible = False
        ListBoxLayer.Visible = False
        Dim i As Integer
        ' Pre-creates 20 empty rows in the log and navigation grids and one in the base grid.
        For i = 1 To 20
            DataGridViewLog.Rows.Add()
            DataGridViewNavigazione.Rows.Add()
        Next
        DataGridViewBase.Rows.Add()

        btnInterrompe.Visible = False
        Try
            ' If cmb_punti has no items, Items(0) throws; the exception is swallowed and the text
            ' stays unchanged.
            cmb_punti.Text = cmb_punti.Items(0)
        Catch ex As Exception

        End Try

        Dim anno As Integer = Now.Year

        ' Builds the extension from the current year minus 2000, with a trailing "o"; for example,
        ' 2024 gives 24 and ".24o".
        If anno > 2000 Then
            anno = anno - 2000
            If anno > 0 Then
                EstensioneRinex = EstensioneRinex & anno.ToString.Trim & "o"
            Else
                EstensioneRinex = EstensioneRinex & "00o"
            End If
        Else
            anno = anno - 1900
            EstensioneRinex = EstensioneRinex & anno.ToString.Trim
        End If
        ' Placeholder text from the message table, left in place when the parameters below do not
        ' supply a datum and projection.
        txt_zona.Text = MsgLoader.GetMsg(63000)
        txt_datum.Text = MsgLoader.GetMsg(63000)
        txt_proiezione.Text = MsgLoader.GetMsg(63000)
        txt_geoide.Text = MsgLoader.GetMsg(63000)
        btn_calcola.Enabled = False

        Dim gridPaese As String = mRefSysParams.gps_predef.GrigliatoPaese
        Dim gridCatasto As String = mRefSysParams.gps_predef.ProiezioneCatastoItaliano

        'questa variabile impedisce il setting della proiezione: era prima della executequery ma un problema di chiusura del form ha imposto l'arretramento della linea
        AccessoSistema = False
        ' Both projection and datum must be non-empty; otherwise AccessoSistema stays False for
        ' the rest of Load.
        If (mRefSysParams.gps_predef.Proiezione <> "" And mRefSysParams.gps_predef.Datum <> "") Then
            Geodesia.LeggeDatumProiezioni(mRefSysParams.gps_predef.NomePaese, mRefSysParams.gps_predef.Proiezione, mRefSysParams.gps_predef.Datum, mRefSysParams.gps_predef)

            txt_zona.Text = mRefSysParams.gps_predef.NomePaese
            txt_datum.Text = mRefSysParams.gps_predef.Datum
            txt_proiezione.Text = mRefSysParams.gps_predef.Proiezione

            Dim NomeGeoide As String = mRefSysParams.gps_predef.NomeGeoide
            ' The literal "Null" marks that no geoid is set, so the geoid box keeps its
            ' placeholder.
            If NomeGeoide <> "Null" Then
                txt_geoide.Text = NomeGeoide

                Dim FiltroGeoide As String = FolderSetter.GetDataFolder() & "Geoids\" & System.IO.Path.GetFileName(NomeGeoide)
                GeoidesOffice.SetGeoide(NomeGeoide)
            End If

            Dim NomeGrigliato As String
            If gridPaese <> "" Then

                'selezione grigliato
                Dim gridMatrix As Integer
                Dim gridPath As String = ""
                ' Fills gridMatrix and gridPath by reference for the preliminary grid analysis
                ' below.
                Call Geodesia.CaricaGrigliatoItaliano(gridPaese, gridMatrix, gridPath)

                Dim JJ As Integer
                Try
                    ' If PostProcessPoint is Nothing, the exception is swallowed and JJ stays 0.
                    JJ = PostProcessPoint.Length
                Catch ex As Exception
                End Try
                ' When the analysis succeeds, the projection box shows the grid name instead of
                ' the projection name.
                If AnalisiPreventivaGrigliato(JJ, gridMatrix) Then
                    lbl_proiezione.Text = MsgLoader.GetMsg(63001)
                    txt_proiezione.Text = gridPaese
                End If

            End If

            If gridCatasto <> "" Then
                Dim UBo As Integer
                Try
                    ' If the cadastral table is not loaded, UBo becomes 0 and gridCatasto is
                    ' cleared, so the loop below does not run.
                    UBo = Geodesia.CatastoItaliano.GetUpperBound(0)
                Catch ex As Exception
                    UBo = 0
                    gridCatasto = ""
                End Try

                ' Starts at index 1, so element 0 of CatastoItaliano is never compared.
                For j As Integer = 1 To UBo

                    If Geodesia.CatastoItaliano(j).Nomeorigine = gridCatasto Then
                        ' Forza la proiezione specificata
                        lbl_proiezione.Text = "Nome origine catastale"
                        txt_proiezione.Text = gridCatasto
                        Exit For
                    End If

                Next
            End If
            AccessoSistema = True
        End If

        TipoSoluzione = My.Settings.TipoSoluzione
        Try
            ' The saved solution type is used as an item index; an index out of range, such as -1,
            ' is swallowed and the combo keeps its text.
            cmb_tipo.Text = cmb_tipo.Items(TipoSoluzione)
        Catch ex As Exception
        End Try
        TipoCalcolo = My.Settings.TipoCalcolo
        Try
            cmb_process.Text = TipoCalcolo
        Catch ex As Exception

        End Try
        ckbGPS = My.Settings.ckbGPS
        ckbGlonas = My.Settings.ckbGlonas
        ckbGalileo = My.Settings.ckbGalileo
        ckbBeidou = My.Settings.ckbBeidou
        ckbQzs = My.Settings.ckbQzs
        ckbSbas = My.Settings.ckbSbas
        ckbCode = My.Settings.ckbCode
        ckbBase = My.Settings.ckbBase
        ckbPrecise = My.Settings.ckbPrecise
        ckbL1 = My.Settings.ckbL1
        ckbL2 = My.Settings.ckbL2
        ckbL5 = My.Settings.ckbL5
        MinElevation = My.Settings.MinElevation
        MinRatio = My.Settings.MinRatio
        MinNoise = My.Settings.MinNoise


        ckbBaseSN = My.Settings.ckbBaseSN
        ckbRoverSN = My.Settings.ckbRoverSN

        cmbGlonasAmb = My.Settings.cmbGlonasAmb
        cmbBeidouAmb = My.Settings.cmbBaiudouAmb

        ckb_gps.Checked = ckbGPS
        ckb_glonas.Checked = ckbGlonas
        ckb_galileo.Checked = ckbGalileo
        ckb_beidou.Checked = ckbBeidou
        ckb_qzs.Checked = ckbQzs
        ckb_sbas.Checked = ckbSbas
        ckb_codice.Checked = ckbCode
        ckb_effemeridiBase.Checked = ckbBase
        ckb_effemeridiPrecise.Checked = ckbPrecise
        ckb_l1.Checked = ckbL1
        ckb_l2.Checked = ckbL2
        ckb_l5.Checked = ckbL5

        ' Int(x + 0.5) rounds halves up for positive values, so 14.5 is shown as 15; the ratio
        ' keeps one decimal and uses a dot.
        txt_elevation.Text = CStr(Int(MinElevation + 0.5))
        txt_ambiguità.Text = MyOutFormat(MinRatio, "0.0")
        txt_rumore.Text = CStr(Int(MinNoise + 0.5))

        cmb_glonas_ambiguity.Text = cmbGlonasAmb
        cmb_beidou_ambiguity.Text = cmbBeidouAmb
        ckb_base.Checked = ckbBaseSN
        ckb_rover.Checked = ckbRoverSN
        lbl_rumore.Enabled = True
        txt_rumore.Enabled = True
        ' The noise threshold can be edited only when the base or rover SNR option is checked.
        If ckbBaseSN = False And ckbRoverSN = False Then
            lbl_rumore.Enabled = False
            txt_rumore.Enabled = False
        End If

        CtRinex = 0
    End Sub

    ''' <summary>
    ''' Copies the controls into the shared option variables, saves them to user settings and
    ''' derives ConfiguraCalcolo, ConfiguraFrequenze and ConfiguraSegnaleRumore; these are only
    ''' current after this runs.
    ''' </summary>
    Public Sub getValori()

        ckbGPS = ckb_gps.Checked
        ckbGlonas = ckb_glonas.Checked
        ckbGalileo = ckb_galileo.Checked
        ckbBeidou = ckb_beidou.Checked
        ckbQzs = ckb_qzs.Checked
        ckbSbas = ckb_sbas.Checked

        'è importante l'ordine perchè la queryADO impone la high version in quanto la riga è ridondante ed ha l'ultimo satellite
        SatVal = 1
        If ckbSbas = True Then
            SatVal += 2
        End If
        If ckbGlonas = True Then
            SatVal += 4
        End If
        If ckbGalileo = True Then
            SatVal += 8
        End If
        If ckbQzs = True Then
            SatVal += 16
        End If
        If ckbBeidou = True Then
            SatVal += 32
        End If
        ckbCode = ckb_codice.Checked
        ckbBase = ckb_effemeridiBase.Checked
        ckbPrecise = ckb_effemeridiPrecise.Checked
        ckbL1 = ckb_l1.Checked
        ckbL2 = ckb_l2.Checked
        ckbL5 = ckb_l5.Checked

        ckbBaseSN = ckb_base.Checked
        ckbRoverSN = ckb_rover.Checked

        Try
            ' Commas become dots because Val only reads a dot as the decimal separator. Val
            ' returns 0 for non-numeric or empty text instead of throwing, so an empty field gives
            ' 0 rather than the fallback value.
            MinElevation = Int(Val(txt_elevation.Text.Replace(",", ".")) + 0.5)
        Catch ex As Exception
            MinElevation = 15
        End Try
        Try
            MinRatio = Val(txt_ambiguità.Text.Replace(",", "."))
        Catch ex As Exception
            MinRatio = 3
        End Try
        Try
            MinNoise = Int(Val(txt_rumore.Text.Replace(",", ".")) + 0.5)
        Catch ex As Exception
            MinNoise = 0
        End Try

        TipoCalcolo = cmb_process.Text
        ' SelectedIndex is -1 when nothing is selected, and that value is saved as is.
        TipoSoluzione = cmb_tipo.SelectedIndex
        cmbGlonasAmb = cmb_glonas_ambiguity.Text
        cmbBeidouAmb = cmb_beidou_ambiguity.Text

        My.Settings.ckbGPS = ckbGPS
        My.Settings.ckbGlonas = ckbGlonas
        My.Settings.ckbSbas = ckbSbas
        My.Settings.ckbQzs = ckbQzs
        My.Settings.ckbBeidou = ckbBeidou
        My.Settings.ckbGalileo = ckbGalileo

        My.Settings.ckbBase = ckbBase
        My.Settings.ckbPrecise = ckbPrecise
        My.Settings.ckbCode = ckbCode
        My.Settings.ckbL1 = ckbL1
        My.Settings.ckbL2 = ckbL2
        My.Settings.ckbL5 = ckbL5

        My.Settings.MinElevation = MinElevation
        My.Settings.MinRatio = MinRatio
        My.Settings.MinNoise = MinNoise
        My.Settings.TipoCalcolo = TipoCalcolo
        My.Settings.TipoSoluzione = TipoSoluzione
        My.Settings.cmbGlonasAmb = cmbGlonasAmb
        My.Settings.cmbBaiudouAmb = cmbBeidouAmb
        My.Settings.ckbRoverSN = ckbRoverSN
        My.Settings.ckbBaseSN = ckbBaseSN
        My.Settings.Save()

        ' Stop&go and Static map to "static" and Kinematic to "kinematic"; any other text keeps
        ' "static". Code-only processing with L1, L2 and L5 all unchecked overrides the mode to
        ' "dgps".
        ConfiguraCalcolo = "static"

        Select Case TipoCalcolo
            Case "Stop&go", "Static"
                ConfiguraCalcolo = "static"
            Case "Kinematic"
                ConfiguraCalcolo = "kinematic"
        End Select
        If ckbCode = True And ckbL1 = False And ckbL2 = False And ckbL5 = False Then
            ConfiguraCalcolo = "dgps"
        End If
        ' l1 is always present, even when ckbL1 is unchecked. L2 plus L5 gives "l1+2+3" (RTKLIB).
        ConfiguraFrequenze = "l1"
        If ckbL2 Then
            ConfiguraFrequenze += "+2"
        End If
        If ckbL5 Then
            ConfiguraFrequenze += "+3"
        End If

        ' Repeats the threshold nine times, comma-separated; for example, 35 gives
        ' "35,35,35,35,35,35,35,35,35", and 0 leaves the string empty.
        ConfiguraSegnaleRumore = ""
        If MinNoise > 0 Then '10/04/2023 aggiunto if perchè se zero l'opzione SNR non deve comparire
            For i As Integer = 1 To 9
                ConfiguraSegnaleRumore += MinNoise.ToString.Trim
                If i < 9 Then
                    ConfiguraSegnaleRumore += ","
                End If
            Next
        End If


    End Sub
#End Region

#Region "Menu"
    Private Sub btnAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles btnAnnulla.Click
        ' Asks for confirmation only when results exist; answering No leaves the form open with
        ' nothing saved.
        If DataGridViewRisultati.Rows.Count > 0 Then
            ' MessageBox.Show returns a DialogResult, and its No has the same numeric value as
            ' MsgBoxResult.No, so the comparison works.
            Dim mr As MsgBoxResult = MessageBox.Show(MsgLoader.GetMsg(63002), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If mr = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        getValori()
        Annulla = True
        ' The form is hidden rather than closed, so the caller can still read Annulla and the
        ' saved options from it.
        Me.Hide()
    End Sub
#End Region

#Region "Utilities"

    ''' <summary>
    ''' Splits StriTot on the whole string cr, not on single characters, stores the pieces in the
    ''' shared StrEstr and returns how many there are. Empty pieces are kept, so estrai(";",
    ''' "a;b;;c") returns 4.
    ''' </summary>
    Function estrai(ByVal cr As String, ByVal StriTot As String) As Int16
        Dim St(0) As String
        St(0) = cr
        StrEstr = StriTot.Split(St, StringSplitOptions.None)
        Try
            estrai = StrEstr.GetUpperBound(0) + 1
        Catch ex As Exception
            estrai = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Formats with the given pattern and then turns every comma into a dot, so decimals use a dot
    ''' whatever the culture; a non-zero Campo right-pads with spaces, so (3.14159, "0.00", 8) gives
    ''' "3.14" plus four spaces.
    ''' </summary>
    Public Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String
        Dim MyStr As String
        MyStr = Format(MyValue, MyDecimal)
        MyStr = MyStr.Replace(",", ".")
        If (Campo <> 0 AndAlso (MyStr.Length < Campo)) Then
            MyStr = (MyStr + Space((Campo - MyStr.Length)))
        End If
        Return MyStr
    End Function

    ''' <summary>
    ''' Converts degree offsets (dLatid, dLongi) from the point (Latid, longi) into planar offsets
    ''' in metres on the WGS84 ellipsoid: Xtr east, Ytr north. Latid and longi are passed ByVal, so
    ''' changing them here does not reach the caller.
    ''' </summary>
    Sub CalcolaArcoSecondo(ByVal Latid As Double, ByVal longi As Double, ByVal dLongi As Double, ByVal dLatid As Double, ByRef Xtr As Double, ByRef Ytr As Double)
        Dim b, ep As Double
        Dim Ninv As Double
        Dim Rm0 As Double
        Dim Rm As Double
        Dim pi As Double
        Dim Latid0, longi0 As Double

        Latid0 = Latid * Math.PI / 180.0
        longi0 = longi * Math.PI / 180.0

        Dim cL0 As Double
        Dim sL0 As Double
        sL0 = Math.Sin(Latid0)
        ' cL0 is sqrt(1−e²·sin²φ0); Rm0 is the meridian radius of curvature at the start latitude,
        ' and ep is a second-order coefficient used in Ytr.
        cL0 = Math.Sqrt(1 - eWGS * sL0 * sL0)
        Rm0 = AsseMaggioreWGS * (1 - eWGS) / (cL0 * cL0 * cL0)
        Ninv = AsseMaggioreWGS / cL0
        ep = 3 * Math.Sin(2 * Latid0) * eWGS / (4 * cL0 * cL0)
        b = AsseMaggioreWGS * Math.Sqrt(1 - eWGS) / (cL0 * cL0)


        ' Moves to the end point in degrees first, then converts it to radians; Ninv and Rm are
        ' re-evaluated there as the prime-vertical and meridian radii.
        Latid = Latid + dLatid
        longi = longi + dLongi
        Latid = Latid * (Math.PI / 180.0) ' converti in Radianti 
        longi = longi * (Math.PI / 180.0)
        Dim cL As Double
        Dim sL As Double
        sL = Math.Sin(Latid)
        cL = Math.Sqrt(1 - eWGS * sL * sL)
        Ninv = AsseMaggioreWGS / cL
        Rm = AsseMaggioreWGS * (1 - eWGS) / (cL * cL * cL)
        ' Metodo di Cagnoli
        ' ETRS89
        Dim cosL As Double = Math.Cos(Latid)
        ' r is the latitude difference in radians plus a term in Δλ² for meridian convergence;
        ' with dLongi=0 it reduces to Δφ. For example, dLatid=1/3600 at 45° gives r≈4.848e-6 and
        ' Ytr≈30.9 m.
        Dim r As Double = Latid + (longi - longi0) * (longi - longi0) * Ninv * (Math.Sin(2 * Latid)) / (4 * Rm) - Latid0 ' Eq. 11 pag 129
        ' East offset along the parallel of the end point; one arc second of longitude at 45°
        ' gives about 6388838·0.7071·4.848e-6 ≈ 21.9 m.
        Xtr = (longi - longi0) * Ninv * cosL
        Ytr = Rm0 * r * (1 + ep * r)
        Return

    End Sub

#End Region

End Class
