' Saves the field book held in VarGlobal.FieldBook to a text file, and writes numbered undo
' snapshots of either the point grid or the whole field book. Records are single lines whose
' fields are separated by Chr(1). Every number has its decimal comma swapped for a dot, so the
' text does not depend on the locale's separator. MemorizzaLibretto writes a [filedbook] header
' and a station count. For each named station it then writes a [misurefieldbook] block made of a
' "dm" point count, a "ds" station line, "mi" point lines and an "eob" terminator, and it ends
' with [finefieldbook]. Before each record is written, symbol, colour, font and layer settings are
' copied from the form controls into the shared array, so saving also changes the in-memory
' entries. ScriveUndo picks its snapshot kind by whether DataGridViewPunti is visible, and raises
' ContaUndoPoint or ContaUndo to name each new temp file.
Imports System.IO
Imports AppShared.MsgLoader

Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

#Region "Leggi Salva Libretto nel File"

    ''' <summary>
    ''' Returns False after showing a warning if the file cannot be created, and returns False
    ''' without a message if any later write fails. It returns True only after the closing markers
    ''' are written and the writer is closed.
    ''' </summary>
    Public Function MemorizzaLibretto(ByVal FileLavoro As String) As Boolean
        Dim ns As Integer, n As Integer

        Dim sw As StreamWriter
        Try
            ' Passing False for append truncates any existing file at FileLavoro, and
            ' Encoding.Default writes the text in the system's ANSI code page.
            sw = New StreamWriter(FileLavoro, False, System.Text.Encoding.Default)
        Catch err As Exception
            MessageBox.Show(GetMsg(40096) + vbCrLf + err.Message, GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
        ' scrive tutti i dati del prospetto
        Try
            ' The section marker comes first, then one header line. That line joins the form's
            ' text fields, AllReport, ComeRappresento, a "|"-joined group of the four StartDetail
            ' values (azimuth with its comma turned into a dot) and the field book type.
            sw.WriteLine("[filedbook]")
            ' intestazione libretto
            sw.WriteLine(txt_NomeLibretto.Text + Chr(1) + txt_dataStampa.Text + Chr(1) + txt_località.Text + Chr(1) + _
                         txt_operatore.Text + Chr(1) + txt_strumento.Text + Chr(1) + txt_serialnumber.Text + Chr(1) + _
                         txt_descrizione.Text + Chr(1) + txt_Nota1.Text + Chr(1) + _
                         txt_nota2.Text + Chr(1) + txt_nota3.Text + Chr(1) + txt_nota4.Text + Chr(1) + txt_nota5.Text + Chr(1) + _
                         txt_nota6.Text + Chr(1) + txt_nota7.Text + Chr(1) + AllReport + Chr(1) + ComeRappresento.ToString + Chr(1) + _
                         StartDetailStation.ToString + "|" + StartDetailPoint.ToString + "|" + StartDetailType.ToString + "|" + Replace(StartDetailAzimut, ",", ".") + Chr(1) + VarGlobal.TipoLibretto.ToString)
            ' Counts only stations that have a non-empty name and an AttivoStazione above -10. For
            ' example, names "S1", "" and "S2" with AttivoStazione 0, 0 and -10 give ns = 1.
            ns = 0
            For i = 1 To VarGlobal.FieldBook.Length
                If VarGlobal.FieldBook(i - 1).NomeStazione <> "" And VarGlobal.FieldBook(i - 1).AttivoStazione > -10 Then ns += 1
            Next
            ' The "dm" count line must come before the first station block, since it follows the
            ' header directly.
            sw.WriteLine("dm" + Chr(1) + ns.ToString)
            ' scrive ogni stazione e i punti relativi
            For k = 1 To VarGlobal.FieldBook.Length
                ' Stations with an empty name are skipped completely, and no block is written for
                ' them.
                If VarGlobal.FieldBook(k - 1).NomeStazione <> "" Then
                    sw.WriteLine("[misurefieldbook]")
                    ' numero di punti
                    ns = 0
                    ' A station whose NomePunto array is Nothing throws on .Length; the Catch
                    ' turns that into n = 0, so the block gets a zero count and no "mi" lines.
                    Try
                        n = VarGlobal.FieldBook(k - 1).NomePunto.Length
                    Catch ex As Exception
                        n = 0
                    End Try
                    For i = 1 To n
                        ' Uses the same name and AttivoPunto > -10 test as the writing loop below,
                        ' so this "dm" count equals the number of "mi" lines in the block.
                        If VarGlobal.FieldBook(k - 1).NomePunto(i - 1) <> "" And VarGlobal.FieldBook(k - 1).AttivoPunto(i - 1) > -10 Then ns += 1
                    Next
                    ' ns is reused here as the per-station point count, after it served as the
                    ' station count above.
                    sw.WriteLine("dm" + Chr(1) + ns.ToString)
                    ' Types 0 and 1 take the station symbol list, the station colour and
                    ' VarGlobal.LayerStazione. Type 2 takes the known-point list, colour and
                    ' layer. Any other type keeps whatever symbol, colour and layer it already
                    ' holds.
                    Select Case VarGlobal.FieldBook(k - 1).TipoStazione
                        Case 0, 1
                            ' Val reads the leading number of the label text and yields 0 when the
                            ' text does not start with a number.
                            VarGlobal.FieldBook(k - 1).ColoreSimbStazione = Val(lbl_colore_puntistazione.Text)
                            VarGlobal.FieldBook(k - 1).SimboloStazione = listSimbStazionni.SelectedIndex
                            VarGlobal.FieldBook(k - 1).LayerStazione = VarGlobal.LayerStazione
                        Case 2
                            VarGlobal.FieldBook(k - 1).SimboloStazione = listSimbNoti.SelectedIndex
                            VarGlobal.FieldBook(k - 1).ColoreSimbStazione = Val(lbl_colore_puntinoti.Text)
                            VarGlobal.FieldBook(k - 1).LayerStazione = VarGlobal.LayerNoto
                    End Select
                    ' Val accepts only a dot as the decimal separator. Without the Replace, "1,5"
                    ' would parse as 1 instead of 1.5.
                    VarGlobal.FieldBook(k - 1).DimSimbStazione = Val(Replace(txtDimSimbolo.Text, ",", "."))
                    VarGlobal.FieldBook(k - 1).NomeFontStazione = lbl_font.Text
                    VarGlobal.FieldBook(k - 1).HFontStazione = Val(Replace(txtDimFont.Text, ",", "."))
                    VarGlobal.FieldBook(k - 1).ColoreTxtStazione = Val(lbl_colore_txt.Text)
                    ' Field order of the "ds" record: name, instrument height, info, code, type,
                    ' x/y/z, lat/lon/alt, active flag, layer, symbol colour, text colour, symbol
                    ' size, rotation, font height, font name, offset x/y and symbol index. A
                    ' reader must split on Chr(1) in this order.
                    sw.WriteLine("ds" + Chr(1) + VarGlobal.FieldBook(k - 1).NomeStazione + Chr(1) + VarGlobal.FieldBook(k - 1).HsStazione.ToString.Replace(",", ".") + _
                                 Chr(1) + VarGlobal.FieldBook(k - 1).InfoStazione + Chr(1) + VarGlobal.FieldBook(k - 1).CodiceStazione + Chr(1) + VarGlobal.FieldBook(k - 1).TipoStazione.ToString + _
                                 Chr(1) + VarGlobal.FieldBook(k - 1).CoordinateStazione.x.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).CoordinateStazione.y.ToString.Replace(",", ".") + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).CoordinateStazione.z.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).GeograficheStazione.Lat.ToString.Replace(",", ".") + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).GeograficheStazione.Lon.ToString.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).GeograficheStazione.Alt.ToString.ToString.Replace(",", ".") + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).AttivoStazione.ToString + Chr(1) + CStr(VarGlobal.FieldBook(k - 1).LayerStazione) + Chr(1) + VarGlobal.FieldBook(k - 1).ColoreSimbStazione.ToString + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).ColoreTxtStazione.ToString + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).DimSimbStazione.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).RotSimbStazione.ToString.Replace(",", ".") + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).HFontStazione.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).NomeFontStazione + Chr(1) + VarGlobal.FieldBook(k - 1).OffsetStazione.x.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).OffsetStazione.y.ToString.Replace(",", ".") + _
                        Chr(1) + CStr(VarGlobal.FieldBook(k - 1).SimboloStazione))
                    ' scrive i punti della stazione
                    For i = 1 To n
                        ' Points with an empty name or an AttivoPunto of -10 or below are left out
                        ' of the file but stay in memory.
                        If VarGlobal.FieldBook(k - 1).NomePunto(i - 1) <> "" And VarGlobal.FieldBook(k - 1).AttivoPunto(i - 1) > -10 Then
                            ' An AttivoPunto of 1 is rewritten to 0 in the shared array before
                            ' writing, so both the file and the in-memory entry carry 0
                            ' afterwards.
                            If VarGlobal.FieldBook(k - 1).AttivoPunto(i - 1) = 1 Then
                                VarGlobal.FieldBook(k - 1).AttivoPunto(i - 1) = 0
                            End If
                            ' Point types 0 and 1 take the detail-point symbol list, colour and
                            ' VarGlobal.LayerPunto. Type 2 takes the known-point settings. Other
                            ' types keep their stored symbol, colour and layer.
                            Select Case VarGlobal.FieldBook(k - 1).TipoPunto(i - 1)
                                Case 0, 1
                                    VarGlobal.FieldBook(k - 1).ColoreSimbPunto(i - 1) = Val(lbl_colore_puntidettaglio.Text)
                                    VarGlobal.FieldBook(k - 1).SimboloPunto(i - 1) = listSimbDett.SelectedIndex
                                    VarGlobal.FieldBook(k - 1).LayerPunto(i - 1) = VarGlobal.LayerPunto
                                Case 2
                                    VarGlobal.FieldBook(k - 1).ColoreSimbPunto(i - 1) = Val(lbl_colore_puntinoti.Text)
                                    VarGlobal.FieldBook(k - 1).SimboloPunto(i - 1) = listSimbNoti.SelectedIndex
                                    VarGlobal.FieldBook(k - 1).LayerPunto(i - 1) = VarGlobal.LayerNoto
                            End Select
                            ' Every written point gets the same symbol size, font name, font
                            ' height and text colour from the form, whatever its type.
                            VarGlobal.FieldBook(k - 1).DimSimbPunto(i - 1) = Val(Replace(txtDimSimbolo.Text, ",", "."))
                            VarGlobal.FieldBook(k - 1).NomeFontPunto(i - 1) = lbl_font.Text
                            VarGlobal.FieldBook(k - 1).HFontPunto(i - 1) = Val(Replace(txtDimFont.Text, ",", "."))
                            VarGlobal.FieldBook(k - 1).ColoreTxtPunto(i - 1) = Val(lbl_colore_txt.Text)
                            ' The "mi" record lists, in order: the name, target height, info and
                            ' code; the horizontal, vertical and distance readings (direct,
                            ' reverse, mean, corrected, computed); the horizontal distance and
                            ' height difference; temperature, pressure, both eccentricities and
                            ' the prism constant; the type; coordinates and geographic values;
                            ' sheet, photo and layer fields; the active flag, layer, colours,
                            ' symbol size and rotation, font, offset and symbol; and TempoMisura,
                            ' which is written unchanged.
                            sw.WriteLine("mi" + Chr(1) + VarGlobal.FieldBook(k - 1).NomePunto(i - 1) + Chr(1) + VarGlobal.FieldBook(k - 1).HpPunto(i - 1).ToString.Replace(",", ".") + _
                            Chr(1) + VarGlobal.FieldBook(k - 1).InfoPunto(i - 1) + Chr(1) + VarGlobal.FieldBook(k - 1).CodicePunto(i - 1) + Chr(1) + _
                               VarGlobal.FieldBook(k - 1).LOdiritta(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LOrovescia(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).LOmedia(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LOcorretta(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LOcalcolo(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).LVdiritta(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LVrovescia(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).LVmedia(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LVcorretta(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).LVcalcolo(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).DTdiritta(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).DTrovescia(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).DTmedia(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).DTcorretta(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).DTcalcolo(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).DTorizzontale(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).Dislivello(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).Temperatura(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).Pressione(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).ECCtrasversale(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).ECCorizzontale(i - 1).ToString.Replace(",", ".") + _
                               Chr(1) + VarGlobal.FieldBook(k - 1).CostantePrisma(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).TipoPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).CoordinatePunto(i - 1).x.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).CoordinatePunto(i - 1).y.ToString.Replace(",", ".") + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).CoordinatePunto(i - 1).z.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).GeografichePunto(i - 1).Lat.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).GeografichePunto(i - 1).Lon.ToString.Replace(",", ".") + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).GeografichePunto(i - 1).Alt.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).SchedaPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).PhotoPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).StratoPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).AttivoPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).LayerPunto(i - 1).ToString + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).ColoreSimbPunto(i - 1).ToString + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).ColoreTxtPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).DimSimbPunto(i - 1).ToString.Replace(",", ".") + Chr(1) + _
                        VarGlobal.FieldBook(k - 1).RotSimbPunto(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).HFontPunto(i - 1).ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).NomeFontPunto(i - 1) + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).OffsetPunto(i - 1).x.ToString.Replace(",", ".") + Chr(1) + VarGlobal.FieldBook(k - 1).OffsetPunto(i - 1).y.ToString.Replace(",", ".") + _
                        Chr(1) + VarGlobal.FieldBook(k - 1).SimboloPunto(i - 1).ToString + Chr(1) + VarGlobal.FieldBook(k - 1).TempoMisura(i - 1))
                        End If
                    Next
                    ' "eob" with 0 closes the station block, including blocks that hold no points.
                    sw.WriteLine("eob" + Chr(1) + "0")
                End If
            Next
            ' The end marker is followed by one more "eob" line, so the file finishes with a
            ' terminator after the last station block.
            sw.WriteLine("[finefieldbook]")
            sw.WriteLine("eob" + Chr(1) + "0")
            ' Close flushes the buffered text to disk before the success result is returned.
            sw.Close()
            sw.Dispose()
            Return True
        Catch ex As Exception
            ' When a write fails, the writer is disposed and False is returned. The partly written
            ' file stays at FileLavoro.
            Try
                sw.Dispose()
            Catch
            End Try
            Return False
        End Try
    End Function
#End Region

#Region "FileUndo"
    ''' <summary>
    ''' Each call writes a new snapshot file and never overwrites an earlier one, because the
    ''' counter rises first. For example, ContaUndo 2 becomes 3 and the file is
    ''' ThpTempDir\FieldBookUndo_3.tmp.
    ''' </summary>
    Public Sub ScriveUndo()
        Dim k As Integer
        Dim sw As StreamWriter = Nothing
        ' While the point grid is shown, only the CoordP point list is saved. Otherwise the whole
        ' field book is saved.
        If DataGridViewPunti.Visible Then
            ContaUndoPoint += 1
            FileUndo = ThpTempDir + "\FieldPointUndo_" + ContaUndoPoint.ToString + ".tmp"
            ' This open is outside the Try below, so an exception from it goes to the caller after
            ' ContaUndoPoint has already been incremented.
            sw = New StreamWriter(FileUndo, False, System.Text.Encoding.Default)
            Try
                ' The layout is a count line, then 11 lines per point in a fixed order (name, Cx,
                ' Cy, Cz, dx, dy, dz, info, IndS, IndP, type). With ContaPunti = 2 the file holds
                ' 1 + 22 = 23 lines.
                sw.WriteLine(ContaPunti.ToString)

                ' The loop runs to ContaPunti, not to the length of CoordP, so CoordP must hold at
                ' least ContaPunti entries. Write errors here are swallowed, and the shorter file
                ' is still closed below.
                For j = 1 To ContaPunti
                    sw.WriteLine(CoordP(j - 1).Nome)
                    sw.WriteLine(CoordP(j - 1).Cx.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).Cy.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).Cz.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).dx.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).dy.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).dz.ToString.Replace(",", "."))
                    sw.WriteLine(CoordP(j - 1).Info)
                    sw.WriteLine(CoordP(j - 1).IndS.ToString)
                    sw.WriteLine(CoordP(j - 1).IndP.ToString)
                    sw.WriteLine(CoordP(j - 1).Tipo.ToString)
                Next
            Catch ex As Exception
            End Try
        Else

            ' The counter is raised before the open and lowered again on each failure, so snapshot
            ' numbering has no gaps.
            ContaUndo += 1
            FileUndo = ThpTempDir + "\FieldBookUndo_" + ContaUndo.ToString + ".tmp"
            Try
                sw = New StreamWriter(FileUndo, False, System.Text.Encoding.Default)
            Catch err As Exception
                ContaUndo -= 1
                MessageBox.Show(GetMsg(40096) + vbCrLf + err.Message, GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
            Try
                ' The snapshot begins with the menu operation, the message label text and the
                ' EsistonoMedie flag. The header line that follows stops at AllReport, without the
                ' display and start-detail fields that MemorizzaLibretto adds.
                sw.WriteLine(OperazioneMenu)
                sw.WriteLine(LabelMessaggio.Text)
                sw.WriteLine(EsistonoMedie.ToString)
                sw.WriteLine(txt_NomeLibretto.Text + Chr(1) + txt_dataStampa.Text + Chr(1) + txt_località.Text + Chr(1) + _
                             txt_operatore.Text + Chr(1) + txt_strumento.Text + Chr(1) + txt_serialnumber.Text + Chr(1) + _
                             txt_descrizione.Text + Chr(1) + txt_Nota1.Text + Chr(1) + _
                             txt_nota2.Text + Chr(1) + txt_nota3.Text + Chr(1) + txt_nota4.Text + Chr(1) + txt_nota5.Text + Chr(1) + _
                             txt_nota6.Text + Chr(1) + txt_nota7.Text + Chr(1) + AllReport)
                ' lung fieldbook
                sw.WriteLine(FieldBook.Length.ToString)
                'scrittura di ogni misura
                For j = 1 To FieldBook.Length
                    ' Unlike the saved file, every station is written, including ones with empty
                    ' names or inactive flags. It uses the same field order as the "ds" record but
                    ' without the "ds" prefix, and takes no settings from the form, so the
                    ' snapshot keeps the in-memory values as they are.
                    sw.WriteLine(FieldBook(j - 1).NomeStazione + Chr(1) + FieldBook(j - 1).HsStazione.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).InfoStazione + Chr(1) + FieldBook(j - 1).CodiceStazione + Chr(1) + FieldBook(j - 1).TipoStazione.ToString + Chr(1) + FieldBook(j - 1).CoordinateStazione.x.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).CoordinateStazione.y.ToString.Replace(",", ".") + _
                    Chr(1) + FieldBook(j - 1).CoordinateStazione.z.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).GeograficheStazione.Lat.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).GeograficheStazione.Lon.ToString.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).GeograficheStazione.Alt.ToString.ToString.Replace(",", ".") + Chr(1) + _
                    FieldBook(j - 1).AttivoStazione.ToString + Chr(1) + CStr(FieldBook(j - 1).LayerStazione) + Chr(1) + FieldBook(j - 1).ColoreSimbStazione.ToString + _
                    Chr(1) + FieldBook(j - 1).ColoreTxtStazione.ToString + Chr(1) + FieldBook(j - 1).DimSimbStazione.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).RotSimbStazione.ToString.Replace(",", ".") + Chr(1) + _
                    FieldBook(j - 1).HFontStazione.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).NomeFontStazione + _
                    Chr(1) + FieldBook(j - 1).OffsetStazione.x.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).OffsetStazione.y.ToString.Replace(",", ".") + Chr(1) + CStr(FieldBook(j - 1).SimboloStazione))
                    ' Each station's point count comes before its points. A station whose
                    ' NomePunto is Nothing (no readings) is written with zero points.
                    sw.WriteLine(If(FieldBook(j - 1).NomePunto Is Nothing, 0, FieldBook(j - 1).NomePunto.Length).ToString)
                    ' Every point is written, whatever its name or AttivoPunto, and none is
                    ' rewritten to 0, so restoring this snapshot brings back the exact prior
                    ' state.
                    For k = 1 To If(FieldBook(j - 1).NomePunto Is Nothing, 0, FieldBook(j - 1).NomePunto.Length)
                        ' Uses the same field order as the "mi" record but without the "mi"
                        ' prefix, so one line splits into the same Chr(1)-separated fields.
                        sw.WriteLine(FieldBook(j - 1).NomePunto(k - 1) + Chr(1) + FieldBook(j - 1).HpPunto(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).InfoPunto(k - 1) + Chr(1) + FieldBook(j - 1).CodicePunto(k - 1) + Chr(1) + FieldBook(j - 1).LOdiritta(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LOrovescia(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).LOmedia(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LOcorretta(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LOcalcolo(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).LVdiritta(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LVrovescia(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).LVmedia(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LVcorretta(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).LVcalcolo(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).DTdiritta(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).DTrovescia(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).DTmedia(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).DTcorretta(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).DTcalcolo(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).DTorizzontale(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).Dislivello(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).Temperatura(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).Pressione(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).ECCtrasversale(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).ECCorizzontale(k - 1).ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).CostantePrisma(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).TipoPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).CoordinatePunto(k - 1).x.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).CoordinatePunto(k - 1).y.ToString.Replace(",", ".") + _
                        Chr(1) + FieldBook(j - 1).CoordinatePunto(k - 1).z.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).GeografichePunto(k - 1).Lat.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).GeografichePunto(k - 1).Lon.ToString.Replace(",", ".") + _
                       Chr(1) + FieldBook(j - 1).GeografichePunto(k - 1).Alt.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).SchedaPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).PhotoPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).StratoPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).AttivoPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).LayerPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).ColoreSimbPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).ColoreTxtPunto(k - 1).ToString + _
                       Chr(1) + FieldBook(j - 1).DimSimbPunto(k - 1).ToString.Replace(",", ".") + Chr(1) + _
                        FieldBook(j - 1).RotSimbPunto(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).HFontPunto(k - 1).ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).NomeFontPunto(k - 1) + Chr(1) + FieldBook(j - 1).OffsetPunto(k - 1).x.ToString.Replace(",", ".") + Chr(1) + FieldBook(j - 1).OffsetPunto(k - 1).y.ToString.Replace(",", ".") + _
                       Chr(1) + FieldBook(j - 1).SimboloPunto(k - 1).ToString + Chr(1) + FieldBook(j - 1).TempoMisura(k - 1))
                    Next
                Next
                ' RiempieBoxPoint runs inside the Try, so if it throws, the finished snapshot is
                ' deleted and the counter is lowered like any write failure.
                Call RiempieBoxPoint()
            Catch ex As Exception
                ' On failure the partial snapshot is disposed and deleted, and ContaUndo is
                ' restored, so the next call reuses the same file number.
                Try
                    sw.Dispose()
                Catch
                End Try
                File.Delete(FileUndo)
                ContaUndo -= 1
                MessageBox.Show(GetMsg(40096) + vbCrLf + ex.Message, GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End Try
        End If
        ' Both branches reach this point with an open writer, because the book branch exits early
        ' if the open or a write fails.
        sw.Close()
        sw.Dispose()
End Sub
#End Region

End Class
