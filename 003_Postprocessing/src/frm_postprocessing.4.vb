' Reads a base receiver's RINEX observation header and fills the form's base grid, navigation grid
' and reference-system fields for post-processing. LeggeTestaRinex scans header lines for the
' version, marker name, approximate XYZ, antenna offsets and first and last observation times. It
' turns each time into a week and seconds through TrasformaTOC. When the header lacks either time,
' it walks the version 2 epoch records instead. The base-file button passes those results into the
' grid, converts the XYZ to geographic degrees, marks times outside SecMin/SecMax in red and
' registers navigation files that share the observation file's name. DefinireSistema uses the
' first PostProcessPoint to pick a reference system in a dialog, then prepares datum and
' projection parameters and checks every point against a loaded grid before setting
' AccessoSistema.
Imports CubeDoc
Imports RefSystemDatum
Imports RefSystemDatum.Geodesia
Imports AppShared
Imports System.Math

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

    ' Funzione che legge il test del file RINEX di osservazione '
    Public Sub LeggeTestaRinex(ByVal FileP As String,
                               ByRef StartTime As String,
                               ByRef EndTime As String,
                               ByRef NomeBase As String,
                               ByRef Startweek As Integer,
                               ByRef StartSeconds As Double,
                               ByRef EndWeek As Integer,
                               ByRef EndSeconds As Double,
                               ByRef GxBase As Double,
                               ByRef GyBase As Double,
                               ByRef GzBase As Double,
                               ByRef dHBase As Double,
                               ByRef dEBase As Double,
                               ByRef dNBase As Double)

        ' FileP is opened before the wait cursor is set, so a failure to open reaches the caller
        ' before any ByRef output or the cursor has changed.
        Dim strm As New System.IO.StreamReader(FileP)
        Dim RigaAppRi, StrNum As String
        Dim ir As Integer
        Dim ix As Integer
        Dim ni, nf As Integer
        Dim ai, mi, gi, ai2, mi2, gi2, ti, ti2, mni, mni2 As Integer
        Dim tsi, tsi2 As Double
        ' AnnoScans is only used to complete two-digit years in version 2 epoch records; it starts
        ' at 2000 and the PGM / RUN BY / DATE line can overwrite it.
        Dim AnnoScans As Integer = 2000
        Dim Versione As Integer
        ' nobs is the number of observation types and sto the number of lines one satellite's
        ' observations fill in an epoch record; both are needed only when the epoch records are
        ' walked.
        Dim sto, nobs, ito As Integer

        ' The wait cursor covers the whole scan and is put back at the end, after the loop.
        Me.Cursor = Cursors.WaitCursor

        While strm.EndOfStream = False

            ' Labels are found with InStr anywhere in the line, but the line is trimmed first, so
            ' the Mid column positions below count from the first non-blank character.
            RigaAppRi = strm.ReadLine.Trim

            ' Ricerca della versione del RINEX ' 
            If InStr(RigaAppRi, "RINEX VERSION / TYPE") Then
                Dim ss As String
                ' The version comes from the first nine characters: any text there containing "3."
                ' gives 3, anything else gives 2; for example "3.04" gives 3 and "2.11" gives 2.
                ss = Mid(RigaAppRi, 1, 9).Trim
                Versione = 2
                If InStr(ss, "3.") <> 0 Then
                    Versione = 3
                End If
            End If

            ' Verifica se esiste l'anno della sessione "DATE ==>" '
            If InStr(RigaAppRi, "PGM / RUN BY / DATE ") Then
                ' Characters 40 to 43 are read as the year; a result under 100, including a blank
                ' field that Val turns into 0, is replaced by the current year.
                AnnoScans = Val(Mid(RigaAppRi, 40, 4).Trim)
                If AnnoScans < 100 Then
                    AnnoScans = Now.Year
                End If
            End If


            ' Se RINEX v3 conta quanti SatType ci sono (ogni osserv deve essere scritta su una linea a parte) ' 
            ' A version 2 continuation line of the types leaves the count field blank, so it keeps
            ' the count of the first line.
            If InStr(RigaAppRi, "TYPES OF OBSERV") <> 0 AndAlso Val(Mid(RigaAppRi, 1, 6).Trim) > 0 Then
                ' The count in the first six characters sets nobs; the condition above keeps a
                ' blank count from overwriting it.
                nobs = Val(Mid(RigaAppRi, 1, 6).Trim)
                sto = 1
                ' Version 2 records hold five observations per line, so sto is nobs / 5 rounded
                ' up: 7 types give Int(1.4) = 1 plus 1 for the remainder, so 2 lines, and 10 types
                ' give exactly 2; version 3 keeps sto = 1.
                If Versione = 2 Then
                    sto = Int(nobs / 5)
                    If nobs - Int(nobs / 5) * 5 > 0 Then
                        sto = sto + 1
                    End If
                End If
            End If

            ' Ricerca nome base '
            If InStr(RigaAppRi, "MARKER NAME") Then
                ' NomeBase is taken as entry 0 of StrEstr after estrai runs on the line with a
                ' space separator.
                ir = estrai(" ", RigaAppRi)
                NomeBase = StrEstr(0).Trim
            End If

            ' Ricerca coordinate geocentriche STIMATE della base '
            If InStr(RigaAppRi, "APPROX POSITION XYZ") Then
                ' The three coordinates are fixed 14-character fields; commas become dots because
                ' Val only takes a dot as the decimal separator.
                GxBase = Val(Mid(RigaAppRi, 1, 14).Replace(",", "."))
                GyBase = Val(Mid(RigaAppRi, 15, 14).Replace(",", "."))
                GzBase = Val(Mid(RigaAppRi, 29, 14).Replace(",", "."))
            End If

            ' Ricerca coordinate chiocciola base '
            If InStr(RigaAppRi, "ANTENNA: DELTA H/E/N") Then
                ' The antenna height, east and north offsets use the same fixed fields and comma
                ' handling as the position line.
                dHBase = Val(Mid(RigaAppRi, 1, 14).Replace(",", "."))
                dEBase = Val(Mid(RigaAppRi, 15, 14).Replace(",", "."))
                dNBase = Val(Mid(RigaAppRi, 29, 14).Replace(",", "."))
            End If


            ' Ricerca ora inizio STIMATA della base '
            If InStr(RigaAppRi, "TIME OF FIRST OBS") Then
                ' The loop walks StrEstr from index 0 up to ir and counts only non-blank entries;
                ' the first six are year, month, day, hour, minute and seconds, and it leaves as
                ' soon as the sixth is read.
                ir = estrai(" ", RigaAppRi)
                ix = 0
                ni = 0

                While ix <= ir
                    ix = ix + 1
                    If StrEstr(ix - 1).Trim <> "" Then
                        ni = ni + 1
                        Select Case ni
                            Case 1
                                ai = Val(StrEstr(ix - 1))

                                ' A two-digit year becomes 20yy, or 19yy if 20yy would be later
                                ' than the current year; for example 05 gives 2005 and 98 gives
                                ' 1998.
                                If ai < 100 Then
                                    ai = ai + 2000
                                    If ai > Now.Year Then
                                        ai = ai - 100
                                    End If
                                End If
                            Case 2 : mi = Val(StrEstr(ix - 1))
                            Case 3 : gi = Val(StrEstr(ix - 1))
                            Case 4 : ti = Val(StrEstr(ix - 1))
                            Case 5 : mni = Val(StrEstr(ix - 1))
                            Case 6 : tsi = Val(StrEstr(ix - 1))
                                Exit While
                        End Select
                    End If
                End While

                ' After the loop, ix - 1 still points at the seconds entry; it is read again with
                ' commas turned to dots and passed both into the text and into TrasformaTOC.
                ni = Val(StrEstr(ix - 1).Replace(",", "."))
                ' The text is day-month-year/hour:minute:seconds, with day, month, hour and minute
                ' padded to two digits and the formatted seconds padded with leading zeros to ten
                ' characters.
                StartTime = gi.ToString.PadLeft(2, "0") & "-" & mi.ToString.PadLeft(2, "0") & "-" & ai.ToString _
                    & "/" & ti.ToString.PadLeft(2, "0") & ":" & mni.ToString.PadLeft(2, "0") & ":" _
                    & MyOutFormat(ni, "0.0000000", 0).PadLeft(10, "0")

                ' TrasformaTOC fills Startweek and StartSeconds, which the caller compares with
                ' SecMax and combines with the end week.
                TrasformaTOC(ai, mi, gi, ti, mni, ni, Startweek, StartSeconds)
            End If

            ' Ricerca ora fine STIMATA della base '
            If InStr(RigaAppRi, "TIME OF LAST OBS") Then
                ' This parse is the same as for the first observation, but it fills the second set
                ' of date variables, EndTime, EndWeek and EndSeconds.
                ir = estrai(" ", RigaAppRi)
                ix = 0
                ni = 0

                While ix <= ir
                    ix = ix + 1
                    If StrEstr(ix - 1).Trim <> "" Then
                        ni = ni + 1
                        Select Case ni
                            Case 1
                                ai2 = Val(StrEstr(ix - 1))

                                If ai2 < 100 Then
                                    ai2 = ai2 + 2000
                                    If ai2 > Now.Year Then
                                        ai2 = ai2 - 100
                                    End If
                                End If
                            Case 2 : mi2 = Val(StrEstr(ix - 1))
                            Case 3 : gi2 = Val(StrEstr(ix - 1))
                            Case 4 : ti2 = Val(StrEstr(ix - 1))
                            Case 5 : mni2 = Val(StrEstr(ix - 1))
                            Case 6 : tsi2 = Val(StrEstr(ix - 1))
                                Exit While
                        End Select
                    End If
                End While

                ni = Val(StrEstr(ix - 1).Replace(",", "."))
                EndTime = gi2.ToString.PadLeft(2, "0") & "-" & mi2.ToString.PadLeft(2, "0") & "-" & ai2.ToString _
                    & "/" & ti2.ToString.PadLeft(2, "0") & ":" & mni2.ToString.PadLeft(2, "0") & ":" _
                    & MyOutFormat(ni, "0.0000000", 0).PadLeft(10, "0")

                TrasformaTOC(ai2, mi2, gi2, ti2, mni2, ni, EndWeek, EndSeconds)
            End If

            ' The header scan ends here. Finding both times depends on the caller passing empty
            ' StartTime and EndTime, since any non-empty value counts as already found.
            If InStr(RigaAppRi, "END OF HEADER") Then
                If StartTime <> "" And EndTime <> "" Then
                    Exit While
                Else
                    ' Otherwise the rest of the file is read. For version 2, every epoch header
                    ' overwrites EndTime, so after the last epoch it holds the last epoch time.
                    ' The first epoch also fills StartTime if it is still empty.
                    While strm.EndOfStream = False
                        RigaAppRi = strm.ReadLine
                        Select Case Versione
                            Case 2
                                ' Epoch line columns here are untrimmed: year 1-3, month 4-6, day
                                ' 7-9, hour 10-12, minute 13-15, seconds 16-26 and satellite count
                                ' 30-32. A two-digit year adds AnnoScans, so 21 with AnnoScans
                                ' 2000 gives 2021.
                                ai = Val(Mid(RigaAppRi, 1, 3).Trim)
                                If ai < 100 Then
                                    ai = ai + AnnoScans
                                End If
                                mi = Val(Mid(RigaAppRi, 4, 3))
                                gi = Val(Mid(RigaAppRi, 7, 3))
                                ti = Val(Mid(RigaAppRi, 10, 3))
                                mni = Val(Mid(RigaAppRi, 13, 3))
                                tsi = Val(Mid(RigaAppRi, 16, 11))
                                nf = Val(Mid(RigaAppRi, 30, 3))
                                EndTime = gi.ToString.PadLeft(2, "0") & "-" & mi.ToString.PadLeft(2, "0") & "-" & ai.ToString _
                                 & "/" & ti.ToString.PadLeft(2, "0") & ":" & mni.ToString.PadLeft(2, "0") & ":" _
                                 & MyOutFormat(tsi, "0.0000000", 0).PadLeft(10, "0")
                                TrasformaTOC(ai, mi, gi, ti, mni, tsi, EndWeek, EndSeconds)
                                If StartTime = "" Then
                                    StartTime = EndTime
                                    Startweek = EndWeek
                                    StartSeconds = EndSeconds
                                End If
                                ' Each epoch is followed by one block per satellite, and each
                                ' block takes sto lines. Satellites past the first 12 go on
                                ' continuation lines of the epoch, one for every 12 more, so
                                ' those lines and nf * sto lines are skipped to reach the next
                                ' epoch header.
                                StrNum = nf * sto + Int((nf - 1) / 12)

                                ' For example, 14 satellites with 7 types (sto = 2) skip 14 * 2 +
                                ' Int(13 / 12) = 29 lines, landing on the next epoch line.
                                For ir = 1 To StrNum
                                    RigaAppRi = strm.ReadLine
                                Next

                            Case 3

                        End Select

                    End While

                End If
                ' Whether or not the epochs were walked, the outer loop stops at the header end,
                ' so no header label after END OF HEADER is matched.
                Exit While
            End If
        End While
        ' The cursor and stream are restored and released only when the loop finishes normally.
        Me.Cursor = Cursors.Default
        strm.Close()
        strm.Dispose()
    End Sub

    Private Sub btnselfilerinexbase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselfilerinexbase.Click
        Dim Risultato As String
        Dim StrNum As String
        Dim SettInizio As Integer
        Dim SecInizio As Double
        Dim sps As String
        Dim GeoLatBase As Double
        Dim GeoLonBase As Double
        Dim AltBase As Double
        Dim SettFine As Integer
        Dim SecFine As Double
        Dim StartT, EndT As String

        ' The first filter entry uses the project's EstensioneRinex, the second .obs files and the
        ' last all files; the dialog opens in CartellaLavoroAttuale.
        Dim OBSfd As New OpenFileDialog
        StrNum = MsgLoader.GetMsg(63011)
        OBSfd.FileName = ""
        OBSfd.Filter = StrNum & " (*" & EstensioneRinex.ToUpper & ")|*" & EstensioneRinex.ToLower & "|" &
                   StrNum & " (*.OBS)|*.obs|" &
                   MsgLoader.GetMsg(63012) & " (*.*)|*.*"

        OBSfd.InitialDirectory = CartellaLavoroAttuale

        If OBSfd.ShowDialog() = DialogResult.OK Then
            txt_filerinexbase.Text = OBSfd.FileName
            ' Row 0 of DataGridViewBase holds the single base: column 1 the path, 2 the marker
            ' name, 3 the start time, 4 the end time, and column 0 is cleared.
            DataGridViewBase.Rows.Item(0).Cells(1).Value = txt_filerinexbase.Text
            ' Legge l'orario di inizio e fine campagna sulla base '
            StartT = ""
            ' Both texts must be empty before the call, because LeggeTestaRinex treats a non-empty
            ' value as a time already found and may then skip the epoch scan.
            EndT = ""
            ' The week and seconds outputs land in SettInizio, SecInizio (start) and SettFine, SecFine (end).
            LeggeTestaRinex(txt_filerinexbase.Text, StartT, EndT, NomeBase, SettInizio, SecInizio, SettFine, SecFine,
                            BGeocentricaX, BGeocentricaY, BGeocentricaZ, DhB, DeB, DnB)
            ' The base's approximate XYZ is turned into latitude, longitude and height with the
            ' eWGS, AsseMinoreWGS and AsseMaggioreWGS parameters; the angles come back in radians.
            Da_Geocentriche_a_Geografiche(BGeocentricaX, BGeocentricaY, BGeocentricaZ, _
                                            GeoLatBase, GeoLonBase, AltBase, _
                                            eWGS, AsseMinoreWGS, AsseMaggioreWGS)
            ' The shared base fields BGeoLat and BGeoLon hold degrees, hence the 180 / PI factor.
            BGeoLat = GeoLatBase * 180 / PI
            BGeoLon = GeoLonBase * 180 / PI
            BGeoAlt = AltBase

            Dim secoB As Double
            secoB = SecInizio
            Dim secoBF As Double
            ' SettInizio and SettFine hold the start and end GPS weeks, so the end seconds are moved onto the
            ' start week's scale by adding 604800 seconds per week. For example, start week 2300
            ' and end week 2301 at 10000 s give secoBF = 614800.
            secoBF = SecFine + (SettFine - SettInizio) * 7 * 24 * 3600
            DataGridViewBase.Rows.Item(0).Cells(0).Value = ""
            DataGridViewBase.Rows.Item(0).Cells(2).Value = NomeBase
            DataGridViewBase.Rows.Item(0).Cells(3).Value = StartT
            ' A base that starts after SecMax or ends before SecMin cannot cover that window, so
            ' the matching time cell is coloured red; the file is still accepted.
            If secoB > SecMax Then
                DataGridViewBase.Rows.Item(0).Cells(3).Style.BackColor = Color.Red
            End If
            DataGridViewBase.Rows.Item(0).Cells(4).Value = EndT
            If secoBF < SecMin Then
                DataGridViewBase.Rows.Item(0).Cells(4).Style.BackColor = Color.Red
            End If
            ' Legge tutti i file di navigazione corrispondenti alla base '
            RinexBaseObs = txt_filerinexbase.Text.Trim
            RinexBaseRadice = RinexBaseObs

            Dim i1 As Integer
            ' The loop searches backward for the last dot and keeps what is before it, so
            ' "base0650.21o" gives "base0650"; a path with no dot keeps the full text.
            For i1 = Len(RinexBaseObs) To 1 Step -1
                If Mid(RinexBaseObs, i1, 1) = "." Then
                    RinexBaseRadice = Mid(RinexBaseObs, 1, i1 - 1)
                    Exit For
                End If
            Next
            Dim idr As Integer
            Dim fe As Boolean
            Dim nomefen As String

            idr = 0
            nomefen = ""
            fe = False

            ' Four candidate navigation files replace the last character of the observation name
            ' with n, g, l and c, so "base0650.21o" gives "base0650.21n", ".21g", ".21l" and
            ' ".21c". Only those that exist on disk are registered.
            For in1 = 1 To 4

                If in1 = 1 Then
                    nomefen = Mid(RinexBaseObs, 1, Len(RinexBaseObs) - 1) & "n"
                End If
                If in1 = 2 Then
                    nomefen = Mid(RinexBaseObs, 1, Len(RinexBaseObs) - 1) & "g"
                End If
                If in1 = 3 Then
                    nomefen = Mid(RinexBaseObs, 1, Len(RinexBaseObs) - 1) & "l"
                End If
                If in1 = 4 Then
                    nomefen = Mid(RinexBaseObs, 1, Len(RinexBaseObs) - 1) & "c"
                End If

                idr = 0
                fe = False

                If System.IO.File.Exists(nomefen) = True Then

                    ' Rows are scanned in order. A row already holding this name stops the scan.
                    ' Otherwise, the first row that is unchecked in column 0 or has a blank path
                    ' is reused, checked and given the name.
                    For ir = 1 To DataGridViewNavigazione.Rows.Count

                        idr = idr + 1
                        If DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = nomefen Then
                            'Aggiunto anche il solo confronto di stringa '
                            fe = DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = nomefen
                            Exit For
                        Else
                            If DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = False Then
                                DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = True
                                DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = (nomefen)
                                fe = True
                                Exit For
                            Else
                                If Trim(DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value) = "" Then
                                    DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = True
                                    DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = (nomefen)
                                    fe = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    ' idr counts the rows scanned, so with no match it equals the old row count;
                    ' after the increment, idr - 1 addresses the position just past them, where
                    ' the added row is written and checked.
                    If fe = False Then
                        DataGridViewNavigazione.Rows.Add()
                        idr = idr + 1
                        DataGridViewNavigazione.Rows(idr - 1).Cells(1).Value = (nomefen)
                        DataGridViewNavigazione.Rows(idr - 1).Cells(0).Value = True
                    End If
                End If

            Next
        End If
        ' The dialog is released whether or not a file was chosen.
        OBSfd.Dispose()

    End Sub

    Private Sub btnselfilerinexnavigazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnselfilerinexnavigazione.Click

        Dim NFD As New OpenFileDialog
        Dim StrNum, stringa As String
        StrNum = MsgLoader.GetMsg(63013)
        Dim Estensione As String = "."
        Dim anne As Integer
        Dim appo As DateTime
        appo = Now
        Dim anno As Integer
        anne = appo.Year
        anno = anne
        ' The extension uses the current year's last digits, so 2024 gives ".24". The year 2000
        ' gives ".00", and years before 2000 use the year minus 1900.
        If anno > 2000 Then
            anno = anno - 2000
            If anno > 0 Then
                Estensione = Estensione + anno.ToString.Trim
            Else
                Estensione = Estensione + "00"
            End If
        Else
            anno = anno - 1900
            Estensione = Estensione + anno.ToString.Trim
        End If
        NFD.FileName = ""
        Dim est1 As String
        ' The filter offers GPS (n), Glonass (g), Galileo (l) and any type for this year's
        ' extension; labels show it in upper case and patterns in lower case.
        est1 = Estensione + "n"
        stringa = "GPS (*" & est1.ToUpper & ")|*" & est1.ToLower & "|"

        est1 = Estensione + "g"

        stringa = stringa + "Glonass (*" & est1.ToUpper & ")|*" & est1.ToLower & "|"

        est1 = Estensione + "l"
        stringa = stringa + "Galileo (*" & est1.ToUpper & ")|*" & est1.ToLower & "|"

        est1 = Estensione + "*"
        stringa = stringa + MsgLoader.GetMsg(63014) & " (*" & est1.ToUpper & ")|*" & est1.ToLower

        NFD.Filter = stringa

        NFD.InitialDirectory = CartellaLavoroAttuale
        If NFD.ShowDialog() = DialogResult.OK Then
            txt_filerinexnavigazione.Text = NFD.FileName
            Dim idr As Integer
            Dim fe As Boolean
            idr = 0
            fe = False
            ' The chosen path is registered with the same rule as the base's navigation files:
            ' reuse an existing row with the same path, else the first unchecked or blank row,
            ' else a new row.
            For ir = 1 To DataGridViewNavigazione.Rows.Count

                idr = idr + 1
                If DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = txt_filerinexnavigazione.Text Then
                    'Aggiunto anche il solo confronto di stringa '
                    fe = DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = txt_filerinexnavigazione.Text
                    Exit For
                Else
                    If DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = False Then
                        DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = True
                        DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = (txt_filerinexnavigazione.Text)
                        fe = True
                        Exit For
                    Else

                        If Trim(DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value) = "" Then
                            DataGridViewNavigazione.Rows(ir - 1).Cells(0).Value = True
                            DataGridViewNavigazione.Rows(ir - 1).Cells(1).Value = (txt_filerinexnavigazione.Text)
                            fe = True
                            Exit For
                        End If
                    End If
                End If
            Next
            If fe = False Then
                DataGridViewNavigazione.Rows.Add()
                idr = idr + 1
                DataGridViewNavigazione.Rows(idr - 1).Cells(1).Value = (txt_filerinexnavigazione.Text)
                DataGridViewNavigazione.Rows(idr - 1).Cells(0).Value = True
            End If
        End If

    End Sub

    Private Sub btnInterrompe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInterrompe.Click
        ' Any answer other than No sets the shared InterrompeCalcolo flag; nothing here clears it
        ' again.
        If MessageBox.Show(MsgLoader.GetMsg(63015), MsgLoader.GetMsg(458), MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
            InterrompeCalcolo = True
        End If

    End Sub

    ''' <summary>
    ''' Checks the measured latitude and longitude of the first Numero points against the bounds of
    ''' grid Indg in GrigliatoItaliano. The first point outside shows a warning and returns False. A
    ''' Numero of 0 returns True. The bounds and the points are compared directly, so they must
    ''' share units.
    ''' </summary>
    Public Function AnalisiPreventivaGrigliato(ByVal Numero As Integer, ByVal Indg As Integer) As Boolean

        Dim Lat As Double
        Dim Lon As Double
        Dim Alt As Double
        Dim LatMin As Double
        Dim LonMin As Double
        Dim LatMax As Double
        Dim LonMax As Double

        LatMin = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LatMinAlt
        LonMin = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LonMinAlt
        LatMax = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LatMaxAlt
        LonMax = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LonMaxAlt

        LatMin = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LatMinAlt
        LonMin = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LonMinAlt
        LatMax = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LatMaxAlt
        LonMax = RefSystemDatum.Geodesia.GrigliatoItaliano(Indg).LonMaxAlt

        For I = 1 To Numero
            Lat = PostProcessPoint(I - 1).Measured.Lat
            Lon = PostProcessPoint(I - 1).Measured.Lon
            Alt = PostProcessPoint(I - 1).Measured.Alt

            If Lon < LonMin Or Lon > LonMax Or Lat < LatMin Or Lat > LatMax Or
           Lon < LonMin Or Lon > LonMax Or Lat < LatMin Or Lat > LatMax Then
                MessageBox.Show(MsgLoader.GetMsg(2456), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next
        Return True

    End Function

    Public Sub DefinireSistema()

        Dim namegri As String
        Dim asm As Double
        Dim asm0 As Double
        Dim lt As Double
        Dim ln As Double
        Dim ht As Double
        Dim dtx As Double
        Dim dty As Double
        Dim dtz As Double
        Dim dr11 As Double
        Dim dr22 As Double
        Dim dr33 As Double
        Dim scl As Double
        Dim ind As Integer
        Dim paeseA As String = ""
        Dim grigliatoA As String = ""
        Dim nomeorigineA As String = ""
        Dim proiezioneA As String = ""
        Dim geoideA As String = ""
        Dim Lat As Double
        Dim Lon As Double
        Dim Alt As Double

        ' The first point's geocentric coordinates go in. PostProcessPoint must
        ' hold at least one element here. The outputs come back in radians and are turned into
        ' degrees for VerificaSistemaRiferimento.
        RefSystemDatum.Geodesia.Da_Geocentriche_a_Geografiche(PostProcessPoint(0).Geocentrica.x, _
                                                      PostProcessPoint(0).Geocentrica.y, _
                                                      PostProcessPoint(0).Geocentrica.z, _
                                                      Lat, Lon, Alt, _
                                                      eWGS, _
                                                      AsseMinoreWGS, _
                                                      AsseMaggioreWGS)

        ' The default system is checked against the first point's position in degrees before the
        ' user sees the dialog.
        VerificaSistemaRiferimento(mRefSysParams.gps_predef, Lat * 180 / PI, Lon * 180 / PI)

        Dim dlgParams As New Frm_refDatum.RefDatumDlgParams
        dlgParams.SistemaRiferimento = mRefSysParams.gps_predef
        ' The dialog is built on dlgParams, and the chosen system is read back from
        ' dlgParams.SistemaRiferimento below, only when the user did not cancel.
        Dim dlg As New Frm_refDatum(dlgParams)
        dlg.DaDoveViene = "Postprocess"
        dlg.ShowDialog()

        Dim Annulla As Boolean
        ' Annulla is read before the dialog is closed and disposed.
        Annulla = dlg.Annulla
        dlg.Close()
        dlg.Dispose()
        ' Mono leaves this form disabled after a dialog that ends with Hide.
        Enabled = True


        If Annulla = False Then

            mRefSysParams.gps_predef = dlgParams.SistemaRiferimento
            ' The new system is stored in mRefSysParams and handed to mRefSys before the labels
            ' are filled from it.
            mRefSys.SetRefSysParams(mRefSysParams)
            lbl_proiezione.Text = MsgLoader.GetMsg(63016)
            txt_zona.Text = mRefSysParams.gps_predef.NomePaese
            txt_datum.Text = mRefSysParams.gps_predef.Datum
            txt_proiezione.Text = mRefSysParams.gps_predef.Proiezione

            dtx = RefSystemDatum.Geodesia.DatumR.Tx
            dty = RefSystemDatum.Geodesia.DatumR.Ty
            dtz = RefSystemDatum.Geodesia.DatumR.Tz
            ' Rotations arrive in arc seconds: dividing by 3600 gives degrees and PI / 180 gives
            ' radians, so 1 second becomes about 4.848e-6 rad. Fs is parts per million, so 2 gives
            ' a scale of 1.000002.
            dr11 = RefSystemDatum.Geodesia.DatumR.Rx / 3600 * PI / 180
            dr22 = RefSystemDatum.Geodesia.DatumR.Ry / 3600 * PI / 180
            dr33 = RefSystemDatum.Geodesia.DatumR.Rz / 3600 * PI / 180
            scl = 1 + (RefSystemDatum.Geodesia.DatumR.Fs / 1000000)

            Dim appo As Double

            appo = 1 / scl


            ' ''Trasformo i valori di lat0 e long0 della proiezione da sessadecimali a radianti '''

            RefSystemDatum.Geodesia.ProiezioneRL.Lat0 = RefSystemDatum.Geodesia.ProiezioneR.Lat0 * PI / 180
            ' Both origins of the projection are stored in radians in ProiezioneRL, alongside the
            ' degree values kept in ProiezioneR.
            RefSystemDatum.Geodesia.ProiezioneRL.Long0 = RefSystemDatum.Geodesia.ProiezioneR.Long0 * PI / 180


            ' UTM needs only Psud in radians; every other projection also converts Pnord, Az and
            ' RectG.
            If RefSystemDatum.Geodesia.ProiezioneR.Proiezione = "UTM" Then
                RefSystemDatum.Geodesia.ProiezioneRL.Psud = RefSystemDatum.Geodesia.ProiezioneR.Psud * PI / 180
            Else
                RefSystemDatum.Geodesia.ProiezioneRL.Psud = RefSystemDatum.Geodesia.ProiezioneR.Psud * PI / 180
                RefSystemDatum.Geodesia.ProiezioneRL.Pnord = RefSystemDatum.Geodesia.ProiezioneR.Pnord * PI / 180
                RefSystemDatum.Geodesia.ProiezioneRL.Az = RefSystemDatum.Geodesia.ProiezioneR.Az * PI / 180
                RefSystemDatum.Geodesia.ProiezioneRL.RectG = RefSystemDatum.Geodesia.ProiezioneR.RectG * PI / 180
            End If
            grigliatoA = mRefSysParams.gps_predef.GrigliatoPaese
            proiezioneA = mRefSysParams.gps_predef.ProiezioneCatastoItaliano
            paeseA = mRefSysParams.gps_predef.NomePaese
            geoideA = mRefSysParams.gps_predef.NomeGeoide

            If grigliatoA <> "" Then
                ' CaricaGrigliatoItaliano loads the grid named by the system and returns its index
                ' in ind and a name in namegri; ind is then used to read the grid bounds.
                Call RefSystemDatum.Geodesia.CaricaGrigliatoItaliano(grigliatoA, ind, namegri)
                Dim nump As Integer
                Try
                    ' If PostProcessPoint is Nothing, Length throws; the exception is swallowed
                    ' and nump stays 0, which makes the grid check pass.
                    nump = PostProcessPoint.Length
                Catch ex As Exception
                End Try

                ' A point outside the grid ends the method before AccessoSistema is set, leaving
                ' the form's system text as just filled above.
                If AnalisiPreventivaGrigliato(nump, ind) = False Then
                    dlg.Close()
                    dlg.Dispose()
                    Exit Sub
                End If
                lbl_proiezione.Text = "Nome grigliato"
                txt_proiezione.Text = grigliatoA
            End If

            If proiezioneA <> "" Then
                Dim iC As Integer
                Try
                    ' GetUpperBound throws when CatastoItaliano is Nothing; then iC is 0, the name
                    ' is cleared and the search below does not run.
                    iC = CatastoItaliano.GetUpperBound(0)
                Catch ex As Exception
                    iC = 0
                    proiezioneA = ""
                End Try
                ' The search for the cadastral origin starts at index 1, not 0.
                For i = 1 To iC
                    If CatastoItaliano(i).Nomeorigine = proiezioneA Then
                        Exit For
                    End If
                Next
                lbl_proiezione.Text = "Nome origine catastale"
                txt_proiezione.Text = proiezioneA
            End If

            ' A Netherlands system with RDNAPTRANS2008 returns here, before SceltaProiezione runs
            ' and before AccessoSistema is set.
            If paeseA = "Netherlands" And proiezioneA = "RDNAPTRANS2008" Then
                Exit Sub
            End If

            ' SceltaProiezione runs first, then the ellipsoid axes and eccentricity are read from
            ' Geodesia into locals.
            RefSystemDatum.Geodesia.SceltaProiezione()
            Dim asmaggiore As Double
            asmaggiore = RefSystemDatum.Geodesia.AsseMaggiore
            Dim asminore As Double
            asminore = RefSystemDatum.Geodesia.AsseMinore
            Dim ecc As Double
            ecc = RefSystemDatum.Geodesia.eNinCorso

            Dim info As String

            ' Only systems whose Ellissoide is exactly "WGS 84" go on to the geoid and
            ' AccessoSistema; any other ellipsoid returns with the earlier settings applied.
            If mRefSysParams.gps_predef.Ellissoide <> "WGS 84" Then
                Exit Sub
            End If

            ' The text "Null" means no geoid, so SetGeoide and the geoid field are skipped.
            If geoideA <> "Null" Then
                RefSystemDatum.GeoidesOffice.SetGeoide(geoideA)
                txt_geoide.Text = geoideA
            End If
            ' AccessoSistema becomes True only after every earlier exit has been passed: the
            ' dialog was not cancelled, the grid check passed, the system was not the Netherlands
            ' case and the ellipsoid matched.
            AccessoSistema = True

        End If
    End Sub


End Class
