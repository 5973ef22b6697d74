' Reads a comma-separated survey field-book file line by line and turns its records into stations
' and measured or known points for this form. Each line's fields are parsed into shared form state
' (point name, angles, distances, heights, coordinates), and ComponeElementoLibretto is called
' once per parsed line with flags saying what that line produced. A station record (OC) only
' becomes a station when the following LS line supplies its instrument height. After the file
' ends, the average working elevation is computed. The data then goes either to the measurement
' grid, with means, a station table and report files, or to the points grid.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SQLite
Imports System.IO
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

#Region "Proprieta"


    ' variabili dati di stazione
    ' dati misura

    Public Sub LeggeLibrettoFocus()
        ' AngCG starts at 0 and keeps the last value read from an MO line. While it is 0, every
        ' angle read from the file is passed through TraAngCG.
        Dim lettura As StreamReader
        Dim AngCG As Short
        Dim idElemento As Integer
        TipoLibretto = 3
        SistemaDiRiferimento = 1
        lettura = New System.IO.StreamReader(txt_file.Text, GetFileEncoding(txt_file.Text))
        Me.Cursor = Cursors.WaitCursor
        NomeLibretto = txt_file.Text
        Dim i As Integer
        ' Scans backwards for the last directory separator or drive colon and keeps only what
        ' follows. For example, "C:\lav\rilievo.txt" becomes "rilievo.txt". A JB line with an NM
        ' field later replaces this name.
        For i = Len(NomeLibretto) To 1 Step -1
            If Mid(NomeLibretto, i, 1) = IO.Path.DirectorySeparatorChar Or Mid(NomeLibretto, i, 1) = ":" Then
                NomeLibretto = Mid(NomeLibretto, i + 1)
                Exit For
            End If
        Next i
        Dim RigaLibretto As String
        Dim Eseguito, MedieByDigitale, StazioneInAttesa As Boolean
        Dim est, nord, quota As Double
        Dim id As Integer
        ContaRigheG = 0
        AttivoStazione = 0
        AttivoPunto = 0
        SchedaPunto = 0
        PhotoPunto = 0
        TipoPunto = CompDoc.opPuntoMis.TP_Misurato
        AttivoPunto = 0
        CodiceStazione = ""
        CodicePunto = ""
        ' Temperature and pressure are reset for each read, and no record handled here changes
        ' them.
        Temperatura = 20
        Pressione = 760
        ' The grid and report choice uses the value of TrasferisceInLibretto held on entry. The
        ' point coordinate counter is reset only in points mode.
        If TrasferisceInLibretto Then
            DataGridViewMisure.Visible = True
            DataGridViewMisure.BringToFront()
            ScriveReport = True
        Else
            DataGridViewPunti.Visible = True
            DataGridViewPunti.BringToFront()
            btn_fuoriTolleranza.Visible = False
            ScriveReport = False
            ContaPuntiCoord = 0
        End If

        Try
            If ScriveReport Then
                ' A failure to create the report file turns report writing off for this read.
                myStream = New StreamWriter(ThpTempDir & "\reportlib_2.prt")
            End If
        Catch ex As Exception
            ScriveReport = False
        End Try

        RigheTab = 3
        ContaStazioni = 0
        ' The mode is read from the radio button again here. The caller (btnAvanti) read it just
        ' before this call, so the grid and report choice above and the branch after the loop agree.
        TrasferisceInLibretto = rbt_Libretto.Checked
        My.Settings.TrasferisceInLibretto = TrasferisceInLibretto
        My.Settings.Save()
        EsistonoMedie = False
        ContaUndo = 0
        cmb_stazioni.Items.Clear()
        contaFt = 0

        ListBoxStazioniDaMediare.Items.Clear()

        QuotaMediaLavoro = 0
        Dim count As Integer = 0
        Do While Not lettura.EndOfStream
            RigaLibretto = lettura.ReadLine()

            ' Blank lines are skipped before the per-line flags are reset, so they never reach
            ' ComponeElementoLibretto.
            If RigaLibretto.Trim = "" Then Continue Do

            ' These three flags are cleared for every line, so only the current record decides
            ' what ComponeElementoLibretto builds from it.
            Eseguito = False
            MedieByDigitale = False
            PuntoValido = False
            ' id is used as the number of fields in StrEstr. The loops run up to id - 1, and lines
            ' yielding 0 are ignored entirely.
            id = estrai(",", RigaLibretto)

            If id > 0 Then
                Select Case StrEstr(0)
                    ' Only fields 1 to 3 are examined; the Try absorbs lines with fewer fields. DT
                    ' sets the time string and TM appends to it, so a TM field that comes before
                    ' DT is overwritten.
                    Case "JB"  ' riga nome del libretto e nome ditta produttrice strumento geodetico
                        TempoMisura = ""
                        Try
                            For i = 1 To 3
                                If StrEstr(i).StartsWith("NM") Then
                                    NomeLibretto = Mid(StrEstr(i), 3)
                                End If
                                If StrEstr(i).StartsWith("DT") Then
                                    TempoMisura = Mid(StrEstr(i), 3)
                                End If
                                If StrEstr(i).StartsWith("TM") Then
                                    TempoMisura &= " " & Mid(StrEstr(i), 3)
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                    ' Of all the MO keys, only AU has an effect here. Its single digit after the
                    ' prefix sets AngCG, which controls angle conversion for all later lines.
                    Case "MO" ' riga modo di misura
                        Try
                            For i = 1 To id - 1
                                If StrEstr(i).StartsWith("AD") Then
                                End If
                                If StrEstr(i).StartsWith("UN") Then
                                    If Mid(StrEstr(i), 3, 1) = "0" Then
                                    ElseIf Mid(StrEstr(i), 3, 1) = "1" Then
                                    End If
                                End If
                                If StrEstr(i).StartsWith("SF") Then
                                End If
                                If StrEstr(i).StartsWith("EC") Then
                                End If
                                If StrEstr(i).StartsWith("EO") Then
                                End If
                                If StrEstr(i).StartsWith("AU") Then
                                    AngCG = CShort(Val(Mid(StrEstr(i), 3, 1)))
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                    ' Heights are zeroed first, so a missing HI or HR field leaves 0 rather than
                    ' the previous station's value.
                    Case "LS" ' riga battuta di stazione
                        Hstaz = 0
                        Hprisma = 0
                        Try
                            For i = 1 To 2
                                If StrEstr(i).StartsWith("HI") Then Hstaz = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                If StrEstr(i).StartsWith("HR") Then Hprisma = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                            Next
                        Catch ex As Exception
                        End Try
                        ' If an OC line is pending, this LS line completes it. The Eseguito flag
                        ' together with the heights just read lets ComponeElementoLibretto form
                        ' the station, and the pending flag is cleared so a second LS does not
                        ' form it again.
                        If StazioneInAttesa Then Eseguito = True : MedieByDigitale = True : PuntoValido = True : StazioneInAttesa = False
                    Case "OC" ' riga dati di stazione
                        Try

                            PuntoLibretto = ""
                            If StrEstr(1).StartsWith("OP") Then
                                PuntoLibretto = Mid(StrEstr(1), 3)
                            End If

                            If PuntoLibretto <> "" Then

                                ' The coordinate prefixes are removed before Val is applied.
                                ' Because Replace removes every "N" or "E" in the field, only the
                                ' numeric text should remain. For example, "N 5012,345" becomes
                                ' "5012,345", then "5012.345" after the comma swap, which gives
                                ' 5012.345.
                                StrEstr(2) = (Replace(StrEstr(2), "N", "")).Trim
                                StrEstr(3) = (Replace(StrEstr(3), "E", "")).Trim
                                StrEstr(4) = (Replace(StrEstr(4), "EL", "")).Trim

                                ' LtestoMax keeps the length of the longest point name seen,
                                ' shared with the other readers of this form.
                                If Len(PuntoLibretto) > LtestoMax Then
                                    LtestoMax = Len(PuntoLibretto)
                                End If
                                NordStaz = Val(Replace(StrEstr(2), ",", "."))
                                EstStaz = Val(Replace(StrEstr(3), ",", "."))
                                QuotaStaz = Val(Replace(StrEstr(4), ",", "."))
                                ' The numeric elevation is tested as a Boolean, so a station with
                                ' elevation 0 is left out of the working-elevation average.
                                If QuotaStaz Then
                                    ' Media dei Capisaldi della rete/Media delle stazioni punti cardine
                                    QuotaMediaLavoro = QuotaMediaLavoro + QuotaStaz
                                    count = count + 1
                                End If

                                Info = Replace(StrEstr(5), "--", "")
                                ' La stazione si forma alla riga LS che segue, quando arriva la sua altezza strumentale.
                                StazioneInAttesa = True
                            End If
                        Catch ex As Exception
                        End Try
                    ' Readings start at -1 so that a missing angle can be detected afterwards. The
                    ' distance starts at 0. DtOrizzontale is not reset and keeps its last value
                    ' when HD is absent.
                    Case "SS", "TR", "OB", "BD", "BR", "FD", "FR" ' dati topografici limbo
                        PuntoLibretto = ""
                        LetturaOrizzontale = -1
                        LetturaVerticale = -1
                        DistanzaInclinata = 0
                        Try
                            For i = 1 To id - 1
                                If StrEstr(i).StartsWith("OP") Then
                                End If
                                If StrEstr(i).StartsWith("FP") Then PuntoLibretto = Mid(StrEstr(i), 3)
                                If StrEstr(i).StartsWith("BP") Then
                                End If
                                Try
                                    If StrEstr(i).StartsWith("AR") Then
                                        LetturaOrizzontale = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                        ' The AR and AZ fields both write the horizontal reading.
                                        ' Whichever appears later in the line wins.
                                        If AngCG = 0 Then TraAngCG(LetturaOrizzontale)
                                    End If
                                Catch ex As Exception
                                End Try
                                Try
                                    If StrEstr(i).StartsWith("AZ") Then
                                        LetturaOrizzontale = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                        If AngCG = 0 Then TraAngCG(LetturaOrizzontale)
                                    End If
                                Catch ex As Exception
                                End Try
                                Try
                                    If StrEstr(i).StartsWith("ZE") Then
                                        LetturaVerticale = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                        If AngCG = 0 Then TraAngCG(LetturaVerticale)
                                    End If
                                Catch ex As Exception
                                    ' If parsing the zenith reading fails, it returns to the -1
                                    ' marker so the line is not taken with a wrong vertical angle.
                                    LetturaVerticale = -1
                                End Try
                                If StrEstr(i).StartsWith("SD") Then
                                    DistanzaInclinata = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                End If
                                If StrEstr(i).StartsWith("HD") Then
                                    DtOrizzontale = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                End If
                                If StrEstr(i).StartsWith("--") Then
                                    Info = Mid(StrEstr(i), 3)
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                        ' A line counts as a measurement only when it has both a target name (FP)
                        ' and a horizontal reading. The vertical reading may still be -1 and is
                        ' copied as it is.
                        If Not PuntoLibretto = "" And Not LetturaOrizzontale = -1 Then  ' misure per media
                            LetturaOmedia = LetturaOrizzontale
                            LetturaVmedia = LetturaVerticale
                            DistanzaMedia = DistanzaInclinata
                            MedieByDigitale = True
                            PuntoValido = True
                        End If

                    ' Only fields 1 to 4 are examined. A BP field gives the name and a horizontal
                    ' reading of 0, and a BC value replaces that reading. The vertical reading
                    ' stays -1 and the distance stays 0 for this record.
                    Case "BK" ' dati topografici dell'oggetto
                        LetturaOrizzontale = -1
                        LetturaVerticale = -1
                        DistanzaInclinata = 0
                        PuntoLibretto = ""
                        Dim angHzB, angHzC As Double
                        angHzB = 0
                        angHzC = 0
                        For i = 1 To 4
                            Try
                                If StrEstr(i).StartsWith("OP") Then
                                End If
                                If StrEstr(i).StartsWith("BP") Then
                                    PuntoLibretto = Mid(StrEstr(i), 3)
                                    LetturaOrizzontale = 0
                                End If
                                If StrEstr(i).StartsWith("BS") Then
                                    angHzB = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                    If AngCG = 0 Then TraAngCG(angHzB)
                                End If
                                If StrEstr(i).StartsWith("BC") Then
                                    angHzC = Val(Replace(Mid(StrEstr(i), 3), ",", "."))
                                    If AngCG = 0 Then TraAngCG(angHzC)
                                    LetturaOrizzontale = angHzC
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                        If Not PuntoLibretto = "" And Not LetturaOrizzontale = -1 Then  ' misure per media
                            LetturaOmedia = LetturaOrizzontale
                            LetturaVmedia = LetturaVerticale
                            DistanzaMedia = DistanzaInclinata
                            MedieByDigitale = True
                            PuntoValido = True
                        End If

                    ' These heights use a colon after the key, so the number starts at character
                    ' 4. They overwrite the values from LS without resetting them first.
                    Case "--" ' dati prisma e riflet
                        For i = 1 To 2
                            Try
                                If StrEstr(i).StartsWith("HI:") Then
                                    Hstaz = Val(Replace(Mid(StrEstr(i), 4), ",", "."))
                                End If
                                If StrEstr(i).StartsWith("HR:") Then
                                    Hprisma = Val(Replace(Mid(StrEstr(i), 4), ",", "."))
                                End If
                            Catch ex As Exception
                            End Try
                        Next

                    ' A known point's coordinates are kept in local variables that are not cleared
                    ' between lines. Every later call to ComponeElementoLibretto receives the last
                    ' values read here. Unlike OC, an elevation of 0 is also counted in the
                    ' average.
                    Case "SP" ' dati limbo cardine
                        Try
                            PuntoLibretto = ""
                            If StrEstr(1).StartsWith("PN") Then
                                PuntoLibretto = Mid(StrEstr(1), 3)
                            End If

                            If PuntoLibretto <> "" Then

                                StrEstr(2) = (Replace(StrEstr(2), "N", "")).Trim
                                StrEstr(3) = (Replace(StrEstr(3), "E", "")).Trim
                                StrEstr(4) = (Replace(StrEstr(4), "EL", "")).Trim

                                If Len(PuntoLibretto) > LtestoMax Then
                                    LtestoMax = Len(PuntoLibretto)
                                End If
                                nord = Val(Replace(StrEstr(2), ",", "."))
                                est = Val(Replace(StrEstr(3), ",", "."))
                                quota = Val(Replace(StrEstr(4), ",", "."))
                                QuotaMediaLavoro = QuotaMediaLavoro + quota
                                count = count + 1
                                Info = Replace(StrEstr(5), "--", "")
                                PuntoValido = True
                            End If
                        Catch ex As Exception
                        End Try
                End Select

                ' This is called for every line with fields, including JB and MO lines, which
                ' arrive with all flags false. The current station name is passed along with the
                ' coordinates from the last SP line.
                ComponeElementoLibretto(MedieByDigitale, Eseguito, est, nord, quota, idElemento, NomeStazione)
            End If
        Loop

        ' The reader is closed before any grid or report work, so the file is not left open during
        ' that processing.
        lettura.Close()
        lettura.Dispose()

        ' For example, elevations 120 and 130 give 125. When no elevation was counted, 100 is used
        ' instead.
        If count > 0 Then QuotaMediaLavoro = QuotaMediaLavoro / count Else QuotaMediaLavoro = 100

        Me.TextBoxQuotaMedia.Text = MyOutFormat(QuotaMediaLavoro, Dec_Quota, 0)

        ' In field-book mode, means and the station table are built only if at least one station
        ' was formed.
        If TrasferisceInLibretto Then
            If ContaStazioni > 0 Then
                ComponeMediaMisure(ContaStazioni, ContaPunti)
                ScriveTabellaStazione(True, Bianco, ContaStazioni, ContaPunti, idElemento)
                If ScriveReport Then
                    AggiungeTabellaPunti(ContaStazioni, ContaPunti)
                End If
            End If

            ' reportlib_2 is closed first so its content is flushed. The table header is then
            ' written to reportlib_1 before FormaFileTabella runs.
            If ScriveReport Then
                myStream.Close()
                myStream.Dispose()
                myStream = New StreamWriter(ThpTempDir & "\reportlib_1.prt")
                TestaTabella()
                myStream.Close()
                myStream.Dispose()
                FormaFileTabella()
            End If

            Me.Cursor = Cursors.Default
            LabelMessaggio.Visible = False
            ' The measurement grid is scrolled back to its first row after loading, but only if it
            ' has rows.
            If DataGridViewMisure.Rows.Count > 0 Then DataGridViewMisure.FirstDisplayedScrollingRowIndex = 0
            MessaggiReport()
        Else

            ' In points mode, the points read are averaged and then written to the points grid.
            MediaPunti()
            ScriveInGrigliaPunti()
            Me.Cursor = Cursors.Default

        End If

        Noclick = False

    End Sub

#End Region

End Class
