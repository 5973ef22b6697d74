Imports System.IO
Imports System.Math
Imports System.Runtime.InteropServices
Imports AppShared

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

#Region " Controlli "

    ''' <summary>
    ''' Copies every current setting into its P counterpart. These copies keep the values as they
    ''' stood when recalculation was requested, unless a run is already pending and they were
    ''' saved before.
    ''' </summary>
    Private Sub ToolStripMenuItemRicalcolaND_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemRicalcolaND.Click

        'guarda se ha fatto delle modifiche nella seconda parte
        If AzioneCalcolo = 0 Then
            TipoSoluzioneP = TipoSoluzione
            TipoCalcoloP = TipoCalcolo
            ckbGPSP = ckbGPS
            ckbGlonasP = ckbGlonas
            ckbGalileoP = ckbGalileo
            ckbBeidouP = ckbBeidou
            ckbQzsP = ckbQzs
            ckbSbasP = ckbSbas
            ckbCodeP = ckbCode
            ckbBaseP = ckbBase
            ckbPreciseP = ckbPrecise
            ckbL1P = ckbL1
            ckbL2P = ckbL2
            ckbL5P = ckbL5
            MinElevationP = MinElevation
            MinRatioP = MinRatio
            MinNoiseP = MinNoise
        End If

        'visualizza solo la tab analisi dati
        TabProcessing.TabIndex = 2
        ' SelectTab(2) opens the third page, counting from zero. The TabIndex line above only sets
        ' keyboard tab order and selects no page.
        TabProcessing.SelectTab(2)

        'prepara il programma per il calcolo
        btn_calcolo.Text = MsgLoader.GetMsg(63060) 'Processa e lancia il calcolo
        ' The button text and AzioneCalcolo are set together, so the label shown matches the
        ' action value.
        AzioneCalcolo = 2

    End Sub

    Private Sub TabPageParametri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPageParametri.Click

    End Sub

    ''' <summary>
    ''' Both boxes are read on every change because either one may have fired. The noise controls
    ''' stay enabled while at least one box is checked.
    ''' </summary>
    Private Sub ckb_rover_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckb_rover.CheckedChanged
        lbl_rumore.Enabled = True
        txt_rumore.Enabled = True

        ckbBaseSN = ckb_base.Checked
        ckbRoverSN = ckb_rover.Checked

        'guarda se almeno uno dei due è spuntato
        If ckbBaseSN = False And ckbRoverSN = False Then
            lbl_rumore.Enabled = False
            txt_rumore.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the rover handler. The noise controls are disabled only when base and rover are
    ''' both unchecked.
    ''' </summary>
    Private Sub ckb_base_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckb_base.CheckedChanged
        lbl_rumore.Enabled = True
        txt_rumore.Enabled = True

        ckbBaseSN = ckb_base.Checked
        ckbRoverSN = ckb_rover.Checked

        'guarda se almeno uno dei due è spuntato
        If ckbBaseSN = False And ckbRoverSN = False Then
            lbl_rumore.Enabled = False
            txt_rumore.Enabled = False
        End If
    End Sub

    Private Sub cmb_punti_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_punti.SelectedIndexChanged
        'effettua la conversione in rinex
        Dim TipoLog As String = ""
        Dim HeaderSpecifico As String = ""
        Dim NomeFileDaConvertire As String = ""

        If NumeroFileLog <> 0 Then
            ' Conversion runs only while CtRinex is zero. Once any file has been added to
            ' RinexOutput, later selection changes in cmb_punti skip this whole block.
            If CtRinex = 0 Then 'vuol dire che ancora non ha creato il file Rinex

                ' Rows 1 to NumeroFileLog map to grid rows 0 to NumeroFileLog-1, so the grid must
                ' hold at least NumeroFileLog rows.
                For i = 1 To NumeroFileLog
                    'converte solo quelli selezionati
                    Dim SelCheckBox As Boolean = CType(DataGridViewLog.Rows(i - 1).Cells(0).Value, Boolean)
                    If SelCheckBox Then
                        NomeFileDaConvertire = CType(DataGridViewLog.Rows(i - 1).Cells(1).Value, String)
                        TipoLog = CType(DataGridViewLog.Rows(i - 1).Cells(2).Value, String)

                        ' Rinex logs are used in place. Their own path goes into RinexOutput and
                        ' no file is written.
                        If TipoLog = "Rinex" Then 'non va convertito, mantiene il nome
                            CtRinex += 1
                            ' The array grows by one slot per selected file, so RinexOutput keeps
                            ' the grid order of the selected rows.
                            ReDim Preserve RinexOutput(CtRinex - 1)
                            RinexOutput(CtRinex - 1) = NomeFileDaConvertire
                        Else

                            ' Ublox and NovAtel map to the convbin format names ubx and nov.
                            If TipoLog = "Ublox" Then
                                HeaderSpecifico = "ubx"
                            Else
                                If TipoLog = "NovAtel" Then
                                    HeaderSpecifico = "nov"
                                Else
                                    HeaderSpecifico = ""
                                End If
                            End If

                            Dim NumeroRicevitore As Integer = i
                            Dim TipoRicevitore As String = TipoLog
                            Dim VersioneRicevitore As String = ""
                            CtRinex += 1
                            ReDim Preserve RinexOutput(CtRinex - 1)
                            ' The output name uses the grid row number i, not CtRinex, so row 3
                            ' always gives ThpTempDir\RinexOut_3.obs. Rows that are unselected or
                            ' already Rinex leave gaps in the numbering but never share a name.
                            RinexOutput(CtRinex - 1) += Path.Combine(ThpTempDir, "RinexOut_" & i.ToString & ".obs")

                            'cancella il file di output se gia esiste
                            If File.Exists(RinexOutput(CtRinex - 1)) = True Then
                                File.Delete(RinexOutput(CtRinex - 1))
                            End If

                            ' Shell is called with Wait set to True, so this line blocks until
                            ' convbin exits and the output check below sees the finished file. For
                            ' grid row 3 of type Ublox the header options read -hr 3/Ublox/ -ha
                            ' 3/Ublox, with an empty version part because VersioneRicevitore is empty.
                            Shell("convbin " & """" & NomeFileDaConvertire & """" & " " & "-r " & HeaderSpecifico & " " & "-hr " & NumeroRicevitore.ToString & "/" & TipoRicevitore & "/" & VersioneRicevitore & " " & "-ha " & NumeroRicevitore & "/" & TipoRicevitore & " " & "-hp 0/0/0 -hd 0/0/0" & " -v 3.02 -od -os -ol " & "-o " & """" & RinexOutput(CtRinex - 1) & """", AppWinStyle.Hide, True)

                            If File.Exists(RinexOutput(CtRinex - 1)) = False Then
                                MessageBox.Show(MsgLoader.GetMsg(63006) + " " + NomeFileDaConvertire, MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ' Leaves at the first failed conversion. Files added before it
                                ' stay in RinexOutput and CtRinex stays above zero, so the block
                                ' above does not run again for this log set.
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        End If

    End Sub

#End Region

#Region "Subroutine"

    ''' <summary>
    ''' Applica i messaggi nella lingua scelta
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplicaMessaggi()

        '*** TabImporta
        ColonnaStazione.HeaderText = MsgLoader.GetMsg(63061) '"Stazione"
        ColonnaHstazione.HeaderText = MsgLoader.GetMsg(63035) '"H stazione"
        Column6.HeaderText = MsgLoader.GetMsg(63062) '"Altezza Iniziale"
        Column1.HeaderText = MsgLoader.GetMsg(63063) '"Fase Iniziale asta"
        Column2.HeaderText = MsgLoader.GetMsg(63064) '"Fase Finale asta"
        Column3.HeaderText = MsgLoader.GetMsg(63038) '"Altezza Finale"
        btnAnnulla.Text = MsgLoader.GetMsg(63065) '"Annulla"
        btnAvanti.Text = MsgLoader.GetMsg(63066) '"Avanti >>"

        '*** TabProcessing
        TabPageProcessing.Text = MsgLoader.GetMsg(63067) '"Importa Dati GPS"
        TabPageDatiGrezzi.Text = MsgLoader.GetMsg(63068) '"Dati Grezzi"
        chk_unfileperpunto.Text = MsgLoader.GetMsg(63069) '"Un file GPS per punto"
        lbl_nav.Text = MsgLoader.GetMsg(63070) '"Navigatore:"
        DataGridViewTextBoxColumn2.HeaderText = MsgLoader.GetMsg(63071) '"Checkbox"
        Column4.HeaderText = MsgLoader.GetMsg(63072) '"Nome"
        DataGridViewTextBoxColumn5.HeaderText = MsgLoader.GetMsg(63042) '"Inizio"
        DataGridViewTextBoxColumn6.HeaderText = MsgLoader.GetMsg(63043) '"Fine"
        lbl_base.Text = MsgLoader.GetMsg(63073) '"Base:"
        DataGridViewTextBoxColumn1.HeaderText = MsgLoader.GetMsg(63074) '"Checkbox"
        Column5.HeaderText = MsgLoader.GetMsg(63075) '"Nome"
        DataGridViewTextBoxColumn3.HeaderText = MsgLoader.GetMsg(63042) '"Inizio"
        DataGridViewTextBoxColumn4.HeaderText = MsgLoader.GetMsg(63043) '"Fine"
        lbl_filegrezzi.Text = MsgLoader.GetMsg(63076) '"File grezzi:"
        lbl_datigrezzi.Text = MsgLoader.GetMsg(63077) '"'Dati grezzi"

        '*** TabPageParametri
        TabPageParametri.Text = MsgLoader.GetMsg(63078) '"Parametri Calcolo"
        ckb_base.Text = MsgLoader.GetMsg(63033) '"Base"
        ckb_rover.Text = MsgLoader.GetMsg(63079) '"Rover"
        cmb_beidou_ambiguity.Text = MsgLoader.GetMsg(63080) '"Corretto"
        lbl_Beidou_ambiguity.Text = MsgLoader.GetMsg(63081) '"Risoluzione ambiguità Beidou:"
        cmb_glonas_ambiguity.Text = MsgLoader.GetMsg(63080) '"Corretto"
        lbl_Glonas_ambiguity.Text = MsgLoader.GetMsg(63082) '"Rosoluzione ambiguità Glonass:"
        btn_calcolo.Text = MsgLoader.GetMsg(63004) '"Entra nel libretto e ricalcola gli stazionamenti"
        btn_ripristina.Text = MsgLoader.GetMsg(63083) '"Ripristina Valori Predefiniti"
        lbl_rumore.Text = MsgLoader.GetMsg(63084) '"Rapporto segnale/rumore minimo:"
        ckb_effemeridiBase.Text = MsgLoader.GetMsg(63085) '"Effemeridi Base:"
        lbl_minratio.Text = MsgLoader.GetMsg(63086) '"Minimo rapporto degli ambiguità fisse:"
        lbl_elevazione.Text = MsgLoader.GetMsg(63087) '"Elevazione minima:"
        ckb_codice.Text = MsgLoader.GetMsg(63088) '"Codice"
        lbl_frequenze.Text = MsgLoader.GetMsg(63089) '"Frequenze:"
        lbl_satelliti.Text = MsgLoader.GetMsg(63090) '"Satelliti:"
        ckb_sbas.Text = MsgLoader.GetMsg(63091) '"Sbas"
        ckb_qzs.Text = MsgLoader.GetMsg(63092) '"Qzs"
        ckb_beidou.Text = MsgLoader.GetMsg(63093) '"Beidou"
        ckb_galileo.Text = MsgLoader.GetMsg(63094) '"Galileo"
        ckb_glonas.Text = MsgLoader.GetMsg(63095) '"Glonass"
        ckb_gps.Text = MsgLoader.GetMsg(63096) '"Gps"

        '*** Tab processing
        cmb_tipo.Items(0) = MsgLoader.GetMsg(63097) '"Attuale"
        cmb_tipo.Items(1) = MsgLoader.GetMsg(63098) '"Stabilizzate"
        cmb_tipo.Items(2) = MsgLoader.GetMsg(63099) '"Fisse"
        ' Text is set after the items are replaced, so the box shows the translated first entry.
        cmb_tipo.Text = MsgLoader.GetMsg(63097) '"Attuale"
        cmb_process.Text = MsgLoader.GetMsg(63100) '"Statico"

        '*** Tab processing
        TabPageSistemaRiferimento.Text = MsgLoader.GetMsg(63101) '"Sistema Riferimento"
        btn_calcola.Text = MsgLoader.GetMsg(63102) '"Calcola da stazionamenti"
        btn_sistemariferimento.Text = MsgLoader.GetMsg(63103) '"Riferisce gli stazionamenti al sistema e calcola le coordinate"
        lbl_geoide.Text = MsgLoader.GetMsg(63104) '"Geoide:"
        lbl_proiezione.Text = MsgLoader.GetMsg(63016) '"Proiezione:"
        lbl_datum.Text = MsgLoader.GetMsg(63105) '"Datum:"
        lbl_zona.Text = MsgLoader.GetMsg(63106) '"Zona:"
        DataGridViewTextBoxColumn12.HeaderText = MsgLoader.GetMsg(63035) '"Hs"
        DataGridViewTextBoxColumn18.HeaderText = MsgLoader.GetMsg(63107) '"H inizio"
        DataGridViewTextBoxColumn19.HeaderText = MsgLoader.GetMsg(63108) '"H media"
        DataGridViewTextBoxColumn20.HeaderText = MsgLoader.GetMsg(63109) '"H fine"

        '*** TabPageAnalisi
        TabPageRisultati.Text = MsgLoader.GetMsg(63110) '"Risultati"
        DataGridViewTextBoxColumn21.HeaderText = MsgLoader.GetMsg(63111) '"Libretto"
        DataGridViewTextBoxColumn22.HeaderText = MsgLoader.GetMsg(63038) '"H stazione"
        btn_report.Text = MsgLoader.GetMsg(63112) '"Report"
        DataGridViewTextBoxColumn13.HeaderText = MsgLoader.GetMsg(63035) '"Hs"
        DataGridViewTextBoxColumn14.HeaderText = MsgLoader.GetMsg(63048) '"Nord"
        DataGridViewTextBoxColumn15.HeaderText = MsgLoader.GetMsg(63049) '"Est"
        DataGridViewTextBoxColumn16.HeaderText = MsgLoader.GetMsg(63050) '"QuotaSm"
        Column12.HeaderText = MsgLoader.GetMsg(63038) '"Hp"
        Column16.HeaderText = MsgLoader.GetMsg(63039) '"quota GPS"
        DataGridViewTextBoxColumn17.HeaderText = MsgLoader.GetMsg(63114) '"Id"
        Column7.HeaderText = MsgLoader.GetMsg(63113) '"Valido"
        Column8.HeaderText = MsgLoader.GetMsg(63115) '"Stat. riferimento"
        Column13.HeaderText = MsgLoader.GetMsg(63054) '"Std Dev Nord"
        Column14.HeaderText = MsgLoader.GetMsg(63055) '"Std Dev Est"
        Column15.HeaderText = MsgLoader.GetMsg(63056) '"Std Dev Quota"
        Column9.HeaderText = MsgLoader.GetMsg(63116) '"Std Nord Est"
        Column10.HeaderText = MsgLoader.GetMsg(63117) '"Std Est Quota"
        Column11.HeaderText = MsgLoader.GetMsg(63118) '"Std Quota Nord"


        '*** TabPageAnalisi
        TabPageAnalisi.Text = MsgLoader.GetMsg(63119) '"Analisi dati"
        ToolTip.SetToolTip(pct_eliminatutteconfigurazioni, MsgLoader.GetMsg(63120)) '"Elimina tutte le configurazioni create"
        ToolTip.SetToolTip(pct_eliminaconfigurazione, MsgLoader.GetMsg(63121)) '"Elimina configurazione selezionata"
        lbl_satelliteselezionato.Text = MsgLoader.GetMsg(63122) '"Satellite selezionato:"
        btn_disabilita.Text = MsgLoader.GetMsg(63123) '"Cancella"
        btn_abilita.Text = MsgLoader.GetMsg(63124) '"Aggiungi"
        lst_satelliti.Text = MsgLoader.GetMsg(63125) '"Satellite selezionato"
        btn_salvaconfigurazione.Text = MsgLoader.GetMsg(63126) '"Salva configurazione"
        lbl_nuoveconfigurazioni.Text = MsgLoader.GetMsg(63127) '"Nuove configurazioni sat. da processare"
        lbl_listapunti.Text = MsgLoader.GetMsg(63128) '"Elenco punti da processare"
        lbl_nomepunto.Text = MsgLoader.GetMsg(63129) '"Nome punto processato"
        DataGridViewTextBoxColumn23.HeaderText = MsgLoader.GetMsg(63130) '"Valido"
        DataGridViewTextBoxColumn24.HeaderText = MsgLoader.GetMsg(63131) '"Config. Sat."
        DataGridViewTextBoxColumn27.HeaderText = MsgLoader.GetMsg(63040) '"H Stazione"
        DataGridViewTextBoxColumn28.HeaderText = MsgLoader.GetMsg(63132) '"Quota GPS"

        btnInterrompe.Text = MsgLoader.GetMsg(63133) ' Interrompe

        ToolStripMenuItemProcessamento.Text = MsgLoader.GetMsg(63134) ' Processamento
        ToolStripMenuItemRicalcolaND.Text = MsgLoader.GetMsg(63135) ' Rilancia Processamento
        ToolStripMenuItem12.Text = MsgLoader.GetMsg(63136)

        Me.Text = MsgLoader.GetMsg(63137) ' Postprocessing
        DataGridViewTextBoxColumn9.HeaderText = MsgLoader.GetMsg(63139) ' Checkbox
        ckb_effemeridiPrecise.Text = MsgLoader.GetMsg(63140) ' Effemeridi precise:

    End Sub

#End Region

#Region "Funzioni"

#Region "Strutture dati"

    ''' <summary>
    ''' coordinate ellissoidiche.
    ''' Lat (Latitudine)
    ''' lon (Longitudine)
    ''' Alt (Altezza ellissoidica)
    ''' </summary>     
    ''' <remarks></remarks>
    Structure co3g

        Dim Lat As Double
        Dim Lon As Double
        Dim Alt As Double

    End Structure 'co3g

    ''' <summary>
    ''' coordinate cartesiane geocentriche
    ''' </summary>
    ''' <remarks></remarks>
    Structure co3d 'Coordinate cartesiane 3D Geocentriche
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure 'co3d 

    ''' <summary>
    ''' struttura principale che contiene tutti i dati relativi ad un punto processato.
    ''' Libretto = Nome del libretto GPS.
    ''' </summary>
    ''' <remarks></remarks>
    Structure pp
        Dim Libretto As String 'Nome del libretto GPS
        Dim Nome As String 'Nome del punto
        Dim StartWeek As Short, StartSeconds As Double, EndWeek As Short, EndSeconds As Double
        Dim Geocentrica As co3d 'Coordinate cartesiane 3D Geocentriche
        Dim Measured As co3g 'Coordinate geografiche 3G Misurate
        Dim MeasCoord As co3d 'coordinate geocentriche rispetto centro fase
        Dim Corrected As co3g 'Coordinate geografiche 3G corrette per il Rinex (media base e fisse rover)
        Dim NewCoordinates As co3d 'Coordinate Cartesiane geocentriche (trasformazioni)
        Dim Hp, CentroFase As Double 'Altezza Palina e posizione centro fase)
        Dim Stato, NuovoStato As String 'Stato della configurazione
        Dim NuoviSat As Integer 'indica il nuovo numero di configurazione processata
        Dim StDevN, StDevE, StDevQ, StDevNE, StDevEQ, StDevNQ As Double 'Matrice varianza covarianza
        ''' <summary>
        ''' Only the values 0, 1 and 2 are described. Code that tests Valido should keep to them.
        ''' </summary>
        Dim Valido As Short 'indica se può essere inserito nel calcolo degli stazionamenti (0 in cancellazione, 1 solo coordinate, 2 coordinate e quota)
    End Structure 'pp

#End Region

#End Region

End Class
