' Turns post-processed GNSS points into projected coordinates of the user's reference system,
' shows them in the grids, and resets the processing options to their defaults.
' TrasformaCoordinate reads the datum, projection, grid, cadastre and geoid settings once,
' converts angles to radians, and then calls CalcolaCoordinateTrasformate for each valid point. It
' writes each result into PostProcessPoint and into DataGridViewCoordinates and
' DataGridViewRisultati. Geodesia.ProiezioneRL and Geodesia.SceltaProiezione are set before the
' per-point loop starts. The button handlers start system definition, start the transformation, or
' restore defaults and save them to My.Settings.
Imports System.io
Imports CubeDoc
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports RefSystemDatum
Imports ThematismiEditor

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes latitude and longitude in degrees as strings, parsed with CDbl, and returns Est, Nord
    ''' and Quota through ByRef. The empty-grid branch uses a seven-parameter datum shift; otherwise
    ''' the grid routine does the datum change, and the seven parameters and geoid flag are ignored.
    ''' A cadastral conversion can be applied last.
    ''' </summary>
    Public Sub CalcolaCoordinateTrasformate(ByVal Paese As String, ByVal Datum As String, ByVal Proiezione As String, ByVal NomeGrigliato As String, ByVal NomeCatasto As String, ByVal Latitudine As String, ByVal Longitudine As String, ByVal Altitudine As String, ByVal Tx As Double, ByVal Ty As Double, ByVal Tz As Double, ByVal Rx As Double, ByVal Ry As Double, ByVal Rz As Double, ByVal FacSt As Double, ByVal Asseminore As Double, ByVal ecc As Double, ByVal assemaggiore As Double, ByVal exDatum As Boolean, ByVal a_ED50 As Boolean, ByVal ExGeoide As Boolean, ByVal Gridind As Integer, IndCatasto As Integer, ByRef Est As Double, ByRef Nord As Double, ByRef Quota As Double)
        ' ATTENZIONE PER LA TRASFORMATA DEL ROMA 40 LE COORDINATE GEOGRAFICHE SONO QUELLE DEL NUOVO ELLISSOIDE NON WGS84!
        Dim LATR As Double, LONR As Double
        Dim LatWGS As Double, LonWGS As Double, AltWGS As Double
        Dim DX As Double, DY As Double, DZ As Double
        Dim DX1 As Double, DY1 As Double, DZ1 As Double
        Dim DXRuota As Double, DYRuota As Double, DZRuota As Double


        ' For the Dutch RDNAPTRANS2008 case nothing is computed, so Est, Nord and Quota keep
        ' whatever values the caller passed in.
        If (Paese = "Netherlands") And (Proiezione = "RDNAPTRANS2008") Then
            Exit Sub
        End If


        If NomeGrigliato = "" Then
            LATR = CDbl(Latitudine) * Math.PI / 180
            LONR = CDbl(Longitudine) * Math.PI / 180


            If exDatum Then


                ' Goes WGS84 geographic, then geocentric XYZ, then seven-parameter shift, then
                ' geographic on the target ellipsoid. LATR, LONR and Quota are overwritten with
                ' the shifted values.
                Call Geodesia.Da_Geografiche_a_Geocentriche(LATR, LONR, CDbl(Altitudine), DX, DY, DZ, AsseMaggioreWGS, eWGS)

                Call Geodesia.Calcola_con_7Parametri(DX, DY, DZ, DX1, DY1, DZ1, FacSt, Tx, Ty, Tz, Rx, Ry, Rz)

                Call Geodesia.Da_Geocentriche_a_Geografiche(DX1, DY1, DZ1, LATR, LONR, Quota, ecc, Asseminore, assemaggiore)

            Else
                ' The target ellipsoid is WGS84, so the ellipsoidal height passes through
                ' unchanged.
                Quota = CDbl(Altitudine)
            End If

            Call Geodesia.Da_Geografiche_a_Cartesiane(Paese, LATR, LONR, Est, Nord)

            ' The geoid lookup uses the original WGS84 degrees, not the shifted ones, and
            ' overwrites Quota.
            If ExGeoide Then
                Call GeoidesOffice.LetturaGeoide(CDbl(Latitudine), CDbl(Longitudine), CDbl(Altitudine), Quota)
            End If

        Else
            ' The grid routine returns degrees in LatWGS/LonWGS, and these are converted to
            ' radians just below before projecting.
            Call Geodesia.TrasformaWGS84_Roma40(CDbl(Latitudine), CDbl(Longitudine), CDbl(Altitudine), Gridind, Datum, a_ED50, LatWGS, LonWGS, Quota)

            LATR = LatWGS * Math.PI / 180
            LONR = LonWGS * Math.PI / 180

            Call Geodesia.Da_Geografiche_a_Cartesiane(Paese, LATR, LONR, Est, Nord)

        End If

        ' The cadastral conversion changes Est and Nord in place, after the projection in both
        ' branches.
        If NomeCatasto <> "" Then
            Call Geodesia.da_Gauss_a_Cassini(Est, Nord, IndCatasto)
        End If


    End Sub



    Public Sub TrasformaCoordinate()

        'Faccio la trasformata delle misure
        Dim i As Integer
        Dim N As Integer
        Dim lat As Double, lon As Double, alt As Double
        Dim X As Double, Y As Double, Z As Double
        Dim Tx As Double, Ty As Double, Tz As Double
        Dim Rx As Double, Ry As Double, Rz As Double
        Dim FacSt As Double
        Dim e As Double
        Dim Risultato As String
        Dim Gridind As Integer
        Dim PaeseGrigliato As String
        Dim PaeseG As String
        Dim NomeCatG As String
        Dim IndCatasto As Integer
        Dim parEst As Double
        Dim ParNord As Double
        Dim ParQuota As Double


        ' If PostProcessPoint is Nothing, reading Length throws and the method returns without
        ' touching the grids.
        Try
            N = PostProcessPoint.Length
        Catch ex As Exception
            Exit Sub
        End Try

        'Carico i valori delle Traslazioni, rotazioni e scala iniziali (floatanti)
        Tx = Geodesia.DatumR.Tx
        Ty = Geodesia.DatumR.Ty
        Tz = Geodesia.DatumR.Tz
        ' Rotations are stored in arcseconds: dividing by 3600 gives degrees, then multiplying by
        ' π/180 gives radians, e.g. 1" ≈ 4.848e-6 rad.
        Rx = Geodesia.DatumR.Rx / 3600 * Math.PI / 180
        Ry = Geodesia.DatumR.Ry / 3600 * Math.PI / 180
        Rz = Geodesia.DatumR.Rz / 3600 * Math.PI / 180
        ' The scale is stored in ppm, e.g. Fs = 2 gives FacSt = 1.000002.
        FacSt = 1 + Geodesia.DatumR.Fs / 1000000


        ' ProiezioneRL keeps a radian copy of the degree values in ProiezioneR.
        Geodesia.ProiezioneRL.Lat0 = Geodesia.ProiezioneR.Lat0 * Math.PI / 180
        Geodesia.ProiezioneRL.Long0 = Geodesia.ProiezioneR.Long0 * Math.PI / 180
        Geodesia.ProiezioneRL.Psud = Geodesia.ProiezioneR.Psud * Math.PI / 180
        Geodesia.ProiezioneRL.Pnord = Geodesia.ProiezioneR.Pnord * Math.PI / 180
        Geodesia.ProiezioneRL.Az = Geodesia.ProiezioneR.Az * Math.PI / 180
        Geodesia.ProiezioneRL.RectG = Geodesia.ProiezioneR.RectG * Math.PI / 180


        PaeseGrigliato = ""

        Dim NomePaese As String = mRefSysParams.gps_predef.GrigliatoPaese
        Dim NomeCat As String = mRefSysParams.gps_predef.ProiezioneCatastoItaliano
        PaeseG = mRefSysParams.gps_predef.NomePaese
        Dim ProiezioneG As String = mRefSysParams.gps_predef.Proiezione
        ' InStr returns 0 when the text is absent, so this is true when the projection name
        ' contains "ED50" in any letter case.
        Dim ExED50 As Boolean = (InStr(UCase(ProiezioneG), "ED50") <> 0)
        Dim DatumG As String = mRefSysParams.gps_predef.Datum

        If NomePaese <> "" Then
            'Carico il Paese
            Call Geodesia.CaricaGrigliatoItaliano(NomePaese, Gridind, PaeseGrigliato)
            ' If the grid pre-check fails, no point is transformed.
            If AnalisiPreventivaGrigliato(N, Gridind) = False Then
                Exit Sub
            End If
        End If

        ' The cadastre table is searched from index 1, so element 0 is never matched. If the table
        ' is Nothing, cadastre is switched off. If the name is not found, IndCatasto stays 0 while
        ' NomeCat remains set.
        If NomeCat <> "" Then
            Try
                i = Geodesia.CatastoItaliano.GetUpperBound(0)
            Catch ex As Exception
                i = 0
                NomeCat = ""
            End Try

            For j As Integer = 1 To i
                If Geodesia.CatastoItaliano(j).Nomeorigine = NomeCat Then
                    IndCatasto = j
                    Exit For
                End If
            Next
        End If

        ' Mirrors the early exit in CalcolaCoordinateTrasformate: the Dutch case never selects a
        ' projection.
        If (PaeseG <> "Netherlands") Or (ProiezioneG <> "RDNAPTRANS2008") Then
            Call Geodesia.SceltaProiezione()
        End If

        ' These are read after SceltaProiezione has run for the current settings.
        Dim AsseMaggiore As Double = Geodesia.AsseMaggiore
        Dim Asseminore As Double = Geodesia.AsseMinore
        Dim e2 As Double = Geodesia.eNinCorso
        Dim ExDatum As Boolean = True

        ' Only the exact string "WGS 84" turns off the seven-parameter shift.
        If mRefSysParams.gps_predef.Ellissoide = "WGS 84" Then
            ExDatum = False
        End If


        Dim NomeGeo As String = mRefSysParams.gps_predef.NomeGeoide
        Dim ExGeoide As Boolean = False
        ' The geoid name uses the text "Null" to mean no geoid.
        If NomeGeo <> "Null" Then
            Call GeoidesOffice.SetGeoide(NomeGeo)
            ExGeoide = True
        End If


        ' Any exception inside the loop silently ends it. Rows already processed keep their new
        ' values and later rows keep their old ones.
        Try


            'Calcolo per ogni punto le coordinate trasformate e le stampo sulla dataGrid
            For i = 1 To N
                ' Only points with Valido = 0 are transformed. Grid row i-1 is assumed to match
                ' point i-1 in both grids.
                If PostProcessPoint(i - 1).Valido = 0 Then

                    lat = PostProcessPoint(i - 1).Corrected.Lat
                    lon = PostProcessPoint(i - 1).Corrected.Lon
                    alt = PostProcessPoint(i - 1).Corrected.Alt

                    ' Coordinates go through CStr and back through CDbl, so both conversions use
                    ' the same current culture.
                    Call CalcolaCoordinateTrasformate(PaeseG, DatumG, ProiezioneG, NomePaese, NomeCat, CStr(lat), CStr(lon), CStr(alt), Tx, Ty, Tz, Rx, Ry, Rz, FacSt, Asseminore, e2, AsseMaggiore, ExDatum, ExED50, ExGeoide, Gridind, IndCatasto, parEst, ParNord, ParQuota)

                    PostProcessPoint(i - 1).NewCoordinates.x = parEst
                    PostProcessPoint(i - 1).NewCoordinates.y = ParNord
                    PostProcessPoint(i - 1).NewCoordinates.z = ParQuota

                    DataGridViewCoordinates.Rows(i - 1).Cells(1).Value = MyOutFormat(parEst, "0.0000", 0)
                    DataGridViewCoordinates.Rows(i - 1).Cells(2).Value = MyOutFormat(ParNord, "0.0000", 0)
                    DataGridViewCoordinates.Rows(i - 1).Cells(3).Value = MyOutFormat(ParQuota, "0.0000", 0)

                    ' Residuals are measured minus computed, e.g. measured 1000.0123 and computed
                    ' 1000.0100 give 0.0023.
                    DataGridViewRisultati.Rows(i - 1).Cells(12).Value = MyOutFormat(PostProcessPoint(i - 1).MeasCoord.x - parEst, "0.0000", 0)
                    DataGridViewRisultati.Rows(i - 1).Cells(13).Value = MyOutFormat(PostProcessPoint(i - 1).MeasCoord.y - ParNord, "0.0000", 0)
                    DataGridViewRisultati.Rows(i - 1).Cells(14).Value = MyOutFormat(PostProcessPoint(i - 1).MeasCoord.z - ParQuota, "0.0000", 0)

                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btn_sistemariferimento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_sistemariferimento.Click
        DefinireSistema()
    End Sub

    Private Sub btn_calcola_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_calcola.Click
        'Trasforma le coordinate se possibile
        Call TrasformaCoordinate()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    ''' <summary>
    ''' Restores the default processing options, copies them into the controls, and saves them so
    ''' they survive a restart.
    ''' </summary>
    Private Sub btn_ripristina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ripristina.Click
        ckbGPS = True
        ckbGlonas = True
        ckbGalileo = True
        ckbBeidou = True 'Se true processo i dati Beidou
        ckbQzs = True  'Se true processo i dati QZSS
        ckbSbas = True
        ckbCode = True
        ckbBase = True
        ckbPrecise = False
        ckbL1 = True
        ckbL2 = True
        ckbL5 = True 'Se true processo la L5
        MinElevation = 15 'Angolo di elevazione minimo 
        MinRatio = 3 'minimo ratio di Q che considero sicuro per l'ambiguita'
        MinNoise = 0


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
        ' Int(x + 0.5) rounds non-negative values to the nearest integer, e.g. 15 shows as "15".
        txt_elevation.Text = Int(MinElevation + 0.5).ToString
        txt_ambiguità.Text = MyOutFormat(MinRatio, "0.0", 0)
        txt_rumore.Text = Int(MinNoise + 0.5).ToString


        TipoCalcolo = "Stop&Go"
        TipoSoluzione = 0

        ' Selects the first entry of each combo, which needs at least one item in each.
        cmb_process.Text = cmb_process.Items(0)
        cmb_tipo.Text = cmb_tipo.Items(0)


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

        ' Without Save the defaults would only last for the current session.
        My.Settings.Save()

    End Sub

End Class
