' Prepares GNSS post-processing input for frm_postprocessing. It scans raw binary receiver logs,
' told apart by their sync bytes, or RINEX observation files to find their first and last epoch.
' It converts the logs to RINEX observation files with the external convbin command, and it writes
' per-point processing configuration files from template lines. The file-selection handler drives
' the path: each new file goes into DataGridViewLog and is timed by LeggeTestaRinex or by
' LeggeFileLog, which passes each block to LeggeBloccoUblox or LeggeBloccoNovatel through the
' shared binary_r reader. Trasforma_LogToRinex then appends the resulting path to RinexOutput and
' counts it in CtRinex. Epochs are compared with the shared window SecMin..SecMax, counted in
' seconds from week WeekMin, and out-of-window times are shown red in the grid.
Imports System.IO
Imports AppShared
Imports RefSystemDatum.Geodesia

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the configuration file at ConfPoint, overwriting it, from the template lines in
    ''' ListaStaticConf or ListaKinematicConf, chosen by TipoCalcolo; any other TipoCalcolo leaves
    ''' an empty file. Each template line that starts with a known key is replaced inside the shared
    ''' list itself, then every line is written in order. The templates therefore keep the last
    ''' values, and later calls still match them by key. IndPoint is 1-based into PostProcessPoint.
    ''' </summary>
    Public Sub PreparaConfigurazioni(ByVal ConfPoint As String, ByVal IndPoint As Integer, ByVal LatGrezza As Double, ByVal LonGrezza As Double, ByVal AltGrezza As Double, ByVal AntennaType As String, ByVal MinRT As Double)
        Dim sr As New System.IO.StreamWriter(ConfPoint, False)
        Select Case TipoCalcolo
            Case "Stop&Go", "Static"
                For t As Integer = 1 To RigheStaticConf
                    ' Values are padded to 11 characters so the trailing "#" note starts in the
                    ' same column on every line.
                    If ListaStaticConf(t - 1).StartsWith("pos1-posmode") Then ListaStaticConf(t - 1) = "pos1-posmode       =" & ConfiguraCalcolo.PadRight(11, " ") & "# (0:single,1:dgps,2:kinematic,3:static,4:movingbase,5:fixed,6:ppp-kine,7:ppp-static,8:ppp-fixed)"
                    If ListaStaticConf(t - 1).StartsWith("pos1-frequency") Then ListaStaticConf(t - 1) = "pos1-frequency     =" & ConfiguraFrequenze.PadRight(11, " ") & "# (1:l1,2:l1+l2,3:l1+l2+l5,4:l1+l5)"
                    ' The three SNR mask lines are kept from the template when
                    ' ConfiguraSegnaleRumore is empty; otherwise all three get the same value.
                    If ListaStaticConf(t - 1).StartsWith("pos1-snrmask_L1") And ConfiguraSegnaleRumore <> "" Then ListaStaticConf(t - 1) = "pos1-snrmask_L1    =" & ConfiguraSegnaleRumore
                    If ListaStaticConf(t - 1).StartsWith("pos1-snrmask_L2") And ConfiguraSegnaleRumore <> "" Then ListaStaticConf(t - 1) = "pos1-snrmask_L2    =" & ConfiguraSegnaleRumore
                    If ListaStaticConf(t - 1).StartsWith("pos1-snrmask_L5") And ConfiguraSegnaleRumore <> "" Then ListaStaticConf(t - 1) = "pos1-snrmask_L5    =" & ConfiguraSegnaleRumore
                    If ListaStaticConf(t - 1).StartsWith("pos1-elmask") Then ListaStaticConf(t - 1) = "pos1-elmask        =" & MinElevation.ToString.PadRight(11, " ") & "# (deg)"
                    ' ckbRoverSN and ckbBaseSN only switch the rover and base SNR masks on or off;
                    ' these keys are matched with their padding and "=" included.
                    If ListaStaticConf(t - 1).StartsWith("pos1-snrmask_r     =") Then
                        If ckbRoverSN = True Then
                            ListaStaticConf(t - 1) = "pos1-snrmask_r     =on         # (0:off,1:on)"
                        Else
                            ListaStaticConf(t - 1) = "pos1-snrmask_r     =off        # (0:off,1:on)"
                        End If
                    End If
                    If ListaStaticConf(t - 1).StartsWith("pos1-snrmask_b     =") Then
                        If ckbBaseSN = True Then
                            ListaStaticConf(t - 1) = "pos1-snrmask_b     =on         # (0:off,1:on)"
                        Else
                            ListaStaticConf(t - 1) = "pos1-snrmask_b     =off        # (0:off,1:on)"
                        End If
                    End If
                    ' MinRT is formatted with the pattern "0.0" and padded, with no trailing note.
                    If ListaStaticConf(t - 1).StartsWith("pos2-arthres       =") Then ListaStaticConf(t - 1) = "pos2-arthres       =" & (MyOutFormat(MinRT, "0.0", 0)).PadRight(11, " ")
                    ' SatVal is written as one number; the note lists bit values that are summed,
                    ' e.g. gps plus gal is 1 + 8 = 9.
                    If ListaStaticConf(t - 1).StartsWith("pos1-navsys") Then ListaStaticConf(t - 1) = "pos1-navsys        =" & SatVal.ToString.PadRight(11, " ") & "# (1:gps+2:sbas+4:glo+8:gal+16:qzs+32:comp)"
                    ' The ant1 lines carry the rover's raw position passed in: 13 decimals for
                    ' degrees, 4 for metres.
                    If ListaStaticConf(t - 1).StartsWith("ant1-pos1") Then ListaStaticConf(t - 1) = "ant1-pos1          =" & MyOutFormat(LatGrezza, "0.0000000000000", 0) & " # (deg)"
                    If ListaStaticConf(t - 1).StartsWith("ant1-pos2") Then ListaStaticConf(t - 1) = "ant1-pos2          =" & MyOutFormat(LonGrezza, "0.0000000000000", 0) & " # (deg)"
                    If ListaStaticConf(t - 1).StartsWith("ant1-pos3") Then ListaStaticConf(t - 1) = "ant1-pos3          =" & MyOutFormat(AltGrezza, "0.0000", 0) & " # (m)"
                    If ListaStaticConf(t - 1).StartsWith("ant1-anttype") Then ListaStaticConf(t - 1) = "ant1-anttype       =" & AntennaType & " # (m)"
                    ' The antenna up offset is the point's Hp plus its CentroFase: Hp 1.500 and
                    ' CentroFase 0.0700 give "1.5700".
                    If ListaStaticConf(t - 1).StartsWith("ant1-antdelu") Then ListaStaticConf(t - 1) = "ant1-antdelu       =" & MyOutFormat(PostProcessPoint(IndPoint - 1).Hp + PostProcessPoint(IndPoint - 1).CentroFase, "0.0000", 0) & " # (m)"
                    If ListaStaticConf(t - 1).StartsWith("pos2-gloarmode     =") Then ListaStaticConf(t - 1) = "pos2-gloarmode     =" & cmbGlonasAmb.PadRight(11, " ") & "# (0:off,1:on,2:autocal)"
                    If ListaStaticConf(t - 1).StartsWith("pos2-bdsarmode     =") Then ListaStaticConf(t - 1) = "pos2-bdsarmode     =" & cmbBeidouAmb.PadRight(11, " ") & "# (0:off,1:on)"
                    ' The ant2 lines take the base position from the shared BGeoLat, BGeoLon and
                    ' BGeoAlt, so those must be set before this call.
                    If ListaStaticConf(t - 1).StartsWith("ant2-pos1") Then ListaStaticConf(t - 1) = "ant2-pos1          =" & MyOutFormat(BGeoLat, "0.0000000000000", 0) & " # (deg)"
                    If ListaStaticConf(t - 1).StartsWith("ant2-pos2") Then ListaStaticConf(t - 1) = "ant2-pos2          =" & MyOutFormat(BGeoLon, "0.0000000000000", 0) & " # (deg)"
                    If ListaStaticConf(t - 1).StartsWith("ant2-pos3") Then ListaStaticConf(t - 1) = "ant2-pos3          =" & MyOutFormat(BGeoAlt, "0.0000", 0) & " # (m)"
                    sr.WriteLine(ListaStaticConf(t - 1))
                Next
            ' The kinematic template only receives rover and base positions and antenna data; its
            ' other settings stay as loaded.
            Case "Kinematic"
                For t As Integer = 1 To RigheKinematicConf
                    If ListaKinematicConf(t - 1).StartsWith("ant1-pos1") Then ListaKinematicConf(t - 1) = "ant1-pos1          =" & MyOutFormat(LatGrezza, "0.0000000000000", 0) & " # (deg)"
                    If ListaKinematicConf(t - 1).StartsWith("ant1-pos2") Then ListaKinematicConf(t - 1) = "ant1-pos2          =" & MyOutFormat(LonGrezza, "0.0000000000000", 0) & " # (deg)"
                    If ListaKinematicConf(t - 1).StartsWith("ant1-pos3") Then ListaKinematicConf(t - 1) = "ant1-pos3          =" & MyOutFormat(AltGrezza, "0.0000", 0) & " # (m)"
                    If ListaKinematicConf(t - 1).StartsWith("ant1-anttype") Then ListaKinematicConf(t - 1) = "ant1-anttype       =" & AntennaType & " # (m)"
                    If ListaKinematicConf(t - 1).StartsWith("ant1-antdelu") Then ListaKinematicConf(t - 1) = "ant1-antdelu       =" & MyOutFormat(PostProcessPoint(IndPoint - 1).Hp + PostProcessPoint(IndPoint - 1).CentroFase, "0.0000", 0) & " # (m)"
                    If ListaKinematicConf(t - 1).StartsWith("ant2-pos1") Then ListaKinematicConf(t - 1) = "ant2-pos1          =" & MyOutFormat(BGeoLat, "0.0000000000000", 0) & " # (deg)"
                    If ListaKinematicConf(t - 1).StartsWith("ant2-pos2") Then ListaKinematicConf(t - 1) = "ant2-pos2          =" & MyOutFormat(BGeoLon, "0.0000000000000", 0) & " # (deg)"
                    If ListaKinematicConf(t - 1).StartsWith("ant2-pos3") Then ListaKinematicConf(t - 1) = "ant2-pos3          =" & MyOutFormat(BGeoAlt, "0.0000", 0) & " # (m)"
                    sr.WriteLine(ListaKinematicConf(t - 1))
                Next
        End Select
        ' Closing flushes the buffered lines to ConfPoint.
        sr.Close()
        sr.Dispose()
    End Sub


    ''' <summary>
    ''' Proceeds only when ProceduraTerminata is set and the results grid has rows; otherwise a
    ''' warning is shown.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        If ProceduraTerminata = True And DataGridViewRisultati.Rows.Count > 0 Then
            Dim FormProsegue As New frm_prosegue
            Try
                ' Copies NomiLibretti into the dialog, growing its array one slot per item. A
                ' failure here, such as NomiLibretti being Nothing, is swallowed, and the dialog
                ' opens with whatever was copied.
                For i As Integer = 1 To NomiLibretti.Length
                    ReDim Preserve FormProsegue.NomiLibretti(i - 1)
                    FormProsegue.NomiLibretti(i - 1) = NomiLibretti(i - 1)
                Next
            Catch ex As Exception
            End Try
            FormProsegue.ShowDialog()
            ' On cancel the first tab is shown again and this form stays open.
            If FormProsegue.Annulla = True Then
                TabProcessing.TabIndex = 0
                TabProcessing.SelectTab(0)
                FormProsegue.Close()
                FormProsegue.Dispose()
                Exit Sub
            End If
            ' The three choices are read before the dialog is disposed. The form is then hidden
            ' rather than closed, so its instance and fields remain available.
            SostituirePuntiGPS = FormProsegue.SostituirepuntiGPS
            NuovoLibrettoGPS = FormProsegue.NuovoLibrettoGPS
            EstensioneNomi = FormProsegue.EstensioneNomi
            FormProsegue.Close()
            FormProsegue.Dispose()
            Me.Hide()
        Else
            MessageBox.Show(MsgLoader.GetMsg(63003), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub


    Private Sub TabProcessing_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabProcessing.SelectedIndexChanged
        ' Leaving tab index 2 resets the calculation button caption and clears PuntoSelezionato.
        If TabProcessing.SelectedIndex <> 2 Then
            btn_calcolo.Text = MsgLoader.GetMsg(63004)
            PuntoSelezionato = 0
        End If
    End Sub
    Private Sub lbl_filegrezzi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_filegrezzi.Click

    End Sub
    Private Sub lst_fileGrezzi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Called right after LeggeFileLog has consumed the two sync bytes. It reads class, id and a
    ''' 16-bit payload length, then the payload and a 2-byte checksum, which is read but not
    ''' checked, leaving the stream at the next block. Only class 2 id 21 blocks are timed: their
    ''' payload starts with a double of seconds in the week and a 16-bit week number.
    ''' </summary>
    Public Sub LeggeBloccoUblox(ByRef StartTime As String, ByRef EndTime As String, ByRef StartOut As Boolean, ByRef EndOut As Boolean)
        Dim ClasseMsg As Byte = binary_r.ReadByte
        Dim rg1 As Integer
        Dim BloccoLetto As Boolean
        Dim IdMsg As Byte = binary_r.ReadByte
        Dim LungPayload As Short = binary_r.ReadUInt16
        Dim Y, M, D, H, M2 As Integer
        Dim S As Double
        Const SecSett As Integer = 604800
        BloccoLetto = False
        If ClasseMsg = 2 And IdMsg = 21 Then
            Try
                Dim Sec As Double = binary_r.ReadDouble
                Dim Settimana As Short = binary_r.ReadUInt16
                CalcolaData(Integer.Parse(Settimana), Sec, Y, M, D, H, M2, S)
                ' Each timed block overwrites EndTime, so after the scan it holds the last epoch,
                ' as "dd-MM-yyyy/HH:mm:" plus seconds padded to 10 characters.
                EndTime = D.ToString.PadLeft(2, "0") & "-" & M.ToString.PadLeft(2, "0") & "-" & Y.ToString & "/" & H.ToString.PadLeft(2, "0") & ":" & M2.ToString.PadLeft(2, "0") & ":" & MyOutFormat(S, "0.0000000", 0).PadLeft(10, "0")
                ' DbSec counts seconds from the start of week WeekMin: week WeekMin + 1 at 3600 s
                ' gives 3600 + 604800 = 608400.
                Dim DbSec As Double = Sec + SecSett * (Settimana - WeekMin)
                ' Only the first timed block sets StartTime. Only then is EndOut set, when that
                ' first epoch already lies after SecMax.
                If StartTime = "" Then
                    StartTime = EndTime
                    If DbSec > SecMax Then EndOut = True
                End If
                ' StartOut follows every timed block, so its final value comes from the last
                ' epoch; an epoch exactly equal to SecMin leaves it unchanged.
                If DbSec < SecMin Then StartOut = True
                If DbSec > SecMin Then StartOut = False
                ' The time fields just read take 10 bytes (8 for seconds, 2 for week), so LungPayload - 10
                ' payload bytes remain; with LungPayload = 16, six bytes are skipped.
                Dim ByteRestanti As Integer = LungPayload - 10
                For i As Integer = 1 To ByteRestanti
                    Dim xx As Byte = binary_r.ReadByte
                Next
                BloccoLetto = True
            Catch ex As Exception
            End Try
        End If
        ' For other messages, or when reading the time failed, the full payload length is skipped.
        If BloccoLetto = False Then
            For i As Integer = 1 To LungPayload
                Dim xx As Byte = binary_r.ReadByte
            Next
        End If
        Dim Cksum As Short = binary_r.ReadInt16
    End Sub
    ''' <summary>
    ''' Called after the first two sync bytes; the third sync byte is read but not checked. It reads
    ''' the fixed header field by field, with time as a week number and milliseconds in the week.
    ''' Only message ids 140, 1273 and 43 update the times, using the same rules as
    ''' LeggeBloccoUblox. Every block then has its body and a 4-byte CRC skipped.
    ''' </summary>
    Public Sub LeggeBloccoNovatel(ByRef StartTime As String, ByRef EndTime As String, ByRef StartOut As Boolean, ByRef EndOut As Boolean)
        Dim Y, M, D, H, M2 As Integer
        Dim S As Double
        Const SecSett As Integer = 604800
        Dim Sync3 As Byte = binary_r.ReadByte
        Dim HeaderLeng As Byte = binary_r.ReadByte
        Dim IdMsg As Short = binary_r.ReadUInt16 'Tipo di Messaggio Rilevato
        Dim TipoMsg As Byte = binary_r.ReadByte
        Dim PortAddress As Byte = binary_r.ReadByte
        Dim LungMsg As Short = binary_r.ReadUInt16 'Message Leght
        Dim Sequenza As Short = binary_r.ReadUInt16
        Dim TempoIdle As Byte = binary_r.ReadByte
        Dim StatoTempo As Byte = binary_r.ReadByte
        Dim Settimana As Short = binary_r.ReadUInt16
        ' Milliseconds become seconds: 345600500 gives 345600.5.
        Dim Sec As Double = binary_r.ReadInt32 / 1000
        Dim StatoRicevitore As Integer = binary_r.ReadInt32
        Dim Riservato As Short = binary_r.ReadInt16
        Dim VersioneSw As Short = binary_r.ReadInt16
        If IdMsg = 140 Or IdMsg = 1273 Or IdMsg = 43 Then
            CalcolaData(Integer.Parse(Settimana), Sec, Y, M, D, H, M2, S)
            EndTime = D.ToString.PadLeft(2, "0") & "-" & M.ToString.PadLeft(2, "0") & "-" & Y.ToString & "/" & H.ToString.PadLeft(2, "0") & ":" & M2.ToString.PadLeft(2, "0") & ":" & MyOutFormat(S, "0.0000000", 0).PadLeft(10, "0")
            Dim DbSec As Double = Sec + SecSett * (Settimana - WeekMin)
            If StartTime = "" Then
                StartTime = EndTime
                If DbSec > SecMax Then EndOut = True
            End If
            If DbSec < SecMin Then StartOut = True
            If DbSec > SecMin Then StartOut = False
        End If
        ' The fixed reads above take 28 bytes counting the three sync bytes, and the body of LungMsg
        ' bytes is skipped from there; HeaderLeng is not used to position the stream.
        For i As Integer = 1 To LungMsg
            Dim xx As Byte = binary_r.ReadByte
        Next
        Dim cksum As UInt32 = binary_r.ReadUInt32
    End Sub
    ''' <summary>
    ''' Opens FileP and scans it byte by byte through the shared Rw and binary_r. A B5 62 pair hands
    ''' the block to LeggeBloccoUblox, an AA 44 pair to LeggeBloccoNovatel, and any other byte is
    ''' passed over. SchedaGPS ends as the type of the last recognised block and stays unchanged
    ''' when none is found.
    ''' </summary>
    Public Sub LeggeFileLog(ByVal FileP As String, ByRef StartTime As String, ByRef EndTime As String, ByRef StartOut As Boolean, ByRef EndOut As Boolean, ByRef SchedaGPS As String)
        ' The encoding only matters for character reads; every read here is numeric.
        Dim codifica As System.Text.Encoding = System.Text.Encoding.Default
        Try
            Rw = New FileStream(FileP, FileMode.Open)
            binary_r = New BinaryReader(Rw, codifica)
        Catch ex As Exception

        End Try
        Dim NumBlocchi As Integer = 0
        Try
            ' The scan ends when the position reaches the file length. A block cut short at the
            ' end makes a read throw, which shows a warning and returns.
            Do Until Rw.Position >= FileLen(FileP)
                Dim sync As Byte = binary_r.ReadByte
                NumBlocchi = NumBlocchi + 1
                If sync = &HB5 Then
                    Dim Sync2 As Byte = binary_r.ReadByte
                    If Sync2 = 98 Then
                        SchedaGPS = "Ublox"
                        LeggeBloccoUblox(StartTime, EndTime, StartOut, EndOut)
                    End If
                End If
                If sync = &HAA Then
                    Dim Sync2 As Byte = binary_r.ReadByte
                    If Sync2 = &H44 Then
                        SchedaGPS = "NovAtel"
                        LeggeBloccoNovatel(StartTime, EndTime, StartOut, EndOut)
                    End If
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(63005), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        Rw.Close()
        Rw.Dispose()
        binary_r.Close()
        binary_r.Dispose()
    End Sub
    ''' <summary>
    ''' Returns True when a RINEX observation file for NomeLog is available, and adds its path to
    ''' RinexOutput, with CtRinex as the count. RINEX input is listed as is; raw logs are converted
    ''' by convbin into ThpTempDir as RinexOut_&lt;NumLog&gt;.obs. If the conversion fails, a
    ''' message is shown, the count is taken back so the slot is reused, and False is returned.
    ''' </summary>
    Public Function Trasforma_LogToRinex(ByVal NomeLog As String, ByVal SchedaGps As String, ByVal NumLog As Integer) As Boolean
        If SchedaGps = "Rinex" Then
            CtRinex += 1
            ReDim Preserve RinexOutput(CtRinex - 1)
            RinexOutput(CtRinex - 1) = NomeLog
        Else
            Dim CommandFile As String = ""
            Select Case SchedaGps
                Case "Ublox"
                    ' "ubx" and "nov" name the input format for convbin's -r option; any other
                    ' SchedaGps leaves it empty.
                    CommandFile = "ubx"
                Case "NovAtel"
                    CommandFile = "nov"
            End Select
            Dim NumeroRicevitore As Integer = NumLog
            Dim TipoRicevitore As String = SchedaGps
            Dim VersioneRicevitore As String = ""
            CtRinex += 1
            ReDim Preserve RinexOutput(CtRinex - 1)
            ' The new slot is Nothing, so "&=" stores just the path.
            RinexOutput(CtRinex - 1) &= Path.Combine(ThpTempDir, "RinexOut_" & NumLog.ToString & ".obs")
            ' Any old output is deleted first so the existence check after the conversion only
            ' sees a file made by this run.
            If File.Exists(RinexOutput(CtRinex - 1)) Then File.Delete(RinexOutput(CtRinex - 1))

            ' Shell waits for convbin to finish with its window hidden, so the check below runs
            ' after the conversion; -v 3.02 asks for RINEX 3.02 output.
            Shell("convbin """ & NomeLog & """ -r " & CommandFile & " -hr " & NumeroRicevitore.ToString & "/" & TipoRicevitore & "/" & VersioneRicevitore & " -ha " & NumeroRicevitore & "/" & TipoRicevitore & " -hp 0/0/0 -hd 0/0/0 -v 3.02 -od -os -ol -o """ & RinexOutput(CtRinex - 1) & """", AppWinStyle.Hide, True)
            If Not File.Exists(RinexOutput(CtRinex - 1)) Then
                MessageBox.Show(MsgLoader.GetMsg(63006) & " " & NomeLog, MsgLoader.GetMsg(452), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CtRinex -= 1
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Adds the selected files to DataGridViewLog, skipping any path already among the first
    ''' NumeroFileLog rows. Each new file has its time span read and is then converted. The row is
    ''' filled on success; on failure it is blanked and the count is taken back. Afterwards
    ''' CartellaLavoroAttuale becomes the folder of the path in txt_filedatigrezzi.
    ''' </summary>
    Private Sub btnSelFileDatiGrezzi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFileDatiGrezzi.Click
        Dim openFileDialog1 As New OpenFileDialog()
        Dim LogFiles As String = MsgLoader.GetMsg(63007)
        openFileDialog1.FileName = ""
        Dim RinexFiles As String = MsgLoader.GetMsg(63008)
        ' The RINEX filter uses EstensioneRinex, shown in upper case and matched in lower case.
        openFileDialog1.Filter = LogFiles & " (*.LOG)|*.log|" & LogFiles & " (*.DAT)|*.dat|" & RinexFiles & " (*" & EstensioneRinex.ToUpper & ")|*" & EstensioneRinex.ToLower & "|" & RinexFiles & " (*.OBS)|*.obs|" & MsgLoader.GetMsg(63009) & "(* .*)|*.*"
        openFileDialog1.Multiselect = True
        openFileDialog1.InitialDirectory = CartellaLavoroAttuale
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ListaLog = openFileDialog1.FileNames
            txt_filedatigrezzi.Text = ""
            Dim FormAvanzamento As New ThEditor.frm_prog
            FormAvanzamento.Label5.Text = "  " & MsgLoader.GetMsg(63010) & " "
            FormAvanzamento.Show(Me)
            FormAvanzamento.Refresh()
            FormAvanzamento.Focus()
            Application.DoEvents()
            FormAvanzamento.ProgBar.Minimum = 0
            FormAvanzamento.ProgBar.Maximum = ListaLog.Length
            Try
                For w As Integer = 1 To ListaLog.Length
                    Dim nonpresente As Boolean = True
                    For z As Integer = 1 To NumeroFileLog '(Verifica se Presente)
                        If ListaLog(w - 1) = DataGridViewLog.Rows(z - 1).Cells(1).Value Then
                            nonpresente = False
                            Exit For
                        End If
                    Next
                    If nonpresente = True Then
                        FormAvanzamento.Label5.Text = ListaLog(w - 1)
                        FormAvanzamento.ProgBar.Value = w
                        FormAvanzamento.Focus()
                        FormAvanzamento.Refresh()
                        Application.DoEvents()
                        Dim ElaboraObs As Boolean = False
                        ' A file counts as RINEX by its extension, EstensioneRinex or ".obs", in
                        ' any letter case; everything else is scanned as a binary log.
                        If ListaLog(w - 1).ToLower.EndsWith(EstensioneRinex.ToLower) Or ListaLog(w - 1).ToLower.EndsWith(".obs") Then ElaboraObs = True
                        NumeroFileLog += 1
                        ' The grid's first 20 rows are used as they stand; a row is added only
                        ' from the 21st file on.
                        If NumeroFileLog > 20 Then DataGridViewLog.Rows.Add()
                        DataGridViewLog.Rows(NumeroFileLog - 1).Cells(0).Value = True
                        DataGridViewLog.Rows(NumeroFileLog - 1).Cells(1).Value = ListaLog(w - 1)
                        Dim StartTime As String = ""
                        Dim EndTime As String = ""
                        Dim StartOut As Boolean = False
                        Dim EndOut As Boolean = False
                        Dim SchedaGPS As String = ""
                        Dim GxBase, GyBase As Double
                        Dim GzBase, dNBase, dHBase, dEBase As Double
                        Dim EndWeek As Integer
                        Dim EndSeconds As Double
                        Dim StartWeek As Integer
                        Dim StartSeconds As Double
                        If ElaboraObs Then
                            ' LeggeTestaRinex also fills the shared NomeBase; the base coordinates
                            ' and week and second values it returns are not used here.
                            LeggeTestaRinex(ListaLog(w - 1), StartTime, EndTime, NomeBase, StartWeek, StartSeconds, EndWeek, EndSeconds, GxBase, GyBase, GzBase, dHBase, dEBase, dNBase)
                            SchedaGPS = "Rinex"
                        Else
                            LeggeFileLog(ListaLog(w - 1), StartTime, EndTime, StartOut, EndOut, SchedaGPS)
                        End If
                        ' w, the file's position in this selection, numbers the converted output
                        ' file.
                        Dim MantieniFileLog As Boolean = Trasforma_LogToRinex(ListaLog(w - 1), SchedaGPS, w)
                        If MantieniFileLog = True Then
                            DataGridViewLog.Rows(NumeroFileLog - 1).Cells(2).Value = SchedaGPS
                            DataGridViewLog.Rows(NumeroFileLog - 1).Cells(3).Value = StartTime
                            ' Red cells come from the flags set by the block readers; RINEX files
                            ' never get red cells here because StartOut and EndOut stay False for
                            ' them.
                            If StartOut = True Then DataGridViewLog.Rows(NumeroFileLog - 1).Cells(3).Style.BackColor = Color.Red
                            DataGridViewLog.Rows(NumeroFileLog - 1).Cells(4).Value = EndTime
                            If EndOut = True Then DataGridViewLog.Rows(NumeroFileLog - 1).Cells(4).Style.BackColor = Color.Red
                            ' The text box is set once, to the first selected file ListaLog(0),
                            ' whichever file succeeded.
                            If txt_filedatigrezzi.Text = "" Then txt_filedatigrezzi.Text = ListaLog(0)
                        Else
                            DataGridViewLog.Rows(NumeroFileLog - 1).Cells(0).Value = False
                            DataGridViewLog.Rows(NumeroFileLog - 1).Cells(1).Value = ""
                            NumeroFileLog -= 1
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try
            ' Any exception in the loop ends it silently and keeps the rows added so far; the
            ' progress form is closed either way.
            FormAvanzamento.Close()
            FormAvanzamento.Dispose()
        End If
        openFileDialog1.Dispose()
        If txt_filedatigrezzi.Text.Trim <> "" Then
            txt_filedatigrezzi.Text.Trim()
            ' Scans back to the last path separator or ":" and keeps the path up to it, separator
            ' included; "C:\Lavori\a.log" gives "C:\Lavori\".
            For w As Integer = Len(txt_filedatigrezzi.Text.Trim) To 1 Step -1
                If Mid(txt_filedatigrezzi.Text.Trim, w, 1) = Path.DirectorySeparatorChar Or Mid(txt_filedatigrezzi.Text.Trim, w, 1) = ":" Then
                    CartellaLavoroAttuale = Mid(txt_filedatigrezzi.Text.Trim, 1, w)
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
