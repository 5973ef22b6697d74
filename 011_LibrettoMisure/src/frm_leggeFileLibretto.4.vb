' Loads a field-book text file into the shared FieldBook station array and the form's header
' fields, then fills DataGridViewMisure from that array. LeggeLibretto reads header, station and
' measurement records line by line in a fixed order. It splits each line on Chr(1) through estrai
' and reads the pieces back from StrEstr, copying out what it still needs before the next estrai
' call refills that array. It ends by calling MetteLibrettoInGriglia. The two grid methods walk
' FieldBook the same way and differ only in which points they keep; both rebuild IndGriglia so
' each grid row maps back to its 1-based station and point numbers.
Partial Public Class frm_leggeFileLibretto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expected layout: an optional name line (only when TipoOperazione is "fromfieldbook"), the
    ''' "[filedbook]" tag, a header line, and a "dm" station-count line. Then, per station, a
    ''' "[misurefieldbook]" tag, a "dm" point-count line, a "ds" station line, that many "mi" lines,
    ''' and one closing line. If the tag line differs, nothing is parsed and the grid is rebuilt
    ''' from whatever FieldBook already holds.
    ''' </summary>
    Public Sub LeggeLibretto(ByVal filep As String)
        Dim line As String
        Dim numdm As Integer
        Dim numdms As Integer
        Dim r As Integer
        Dim s As Integer
        ' Chr(1) separates the fields of a record line; "|" is used further down as a second-level
        ' separator inside single header fields.
        Dim separat As Char = Chr(&H1)
        Dim i, j As Integer

        ' Lists, counters and the averaging flag are reset so that values from a previously loaded
        ' book do not carry over into this one.
        cmb_stazioni.Items.Clear()
        contaFt = 0
        ListBoxStazioniDaMediare.Items.Clear()
        ListBoxElencoFuoritolleranza.Items.Clear()
        ContaUndo = 0
        EsistonoMedie = False

        Cursor = Cursors.WaitCursor
        PanelParametri.Visible = False
        DataGridViewMisure.Visible = True
        DataGridViewMisure.BringToFront()

        Dim objReader As New System.IO.StreamReader(filep, System.Text.Encoding.Default)
        txt_file.Text = filep
        Dim ricreport As String = ""
        Dim ricstrum As String = ""
        Dim ricotherinfo As String = ""
        ' In "fromfieldbook" mode the first line holds the book name and is consumed before the
        ' tag check, so the tag must be on the second line.
        If TipoOperazione = "fromfieldbook" Then
            NomeLibretto = objReader.ReadLine
        End If

        cmb_stazioni.Items.Clear()
        line = objReader.ReadLine()
        If line = "[filedbook]" Then
            line = objReader.ReadLine()
            estrai(separat, line)
            ' Defaults are set before the Try, so a failure while reading the header leaves
            ' ComeRappresento and ContaReport at 0.
            ComeRappresento = 0 ' default
            ContaReport = 0
            ' Any exception while reading fields 0 to 13, for example a header with too few
            ' fields, jumps to the end of this Try. That skips the report, angle and detail
            ' settings, but the values already assigned are kept.
            Try
                txt_NomeLibretto.Text = StrEstr(0)
                txt_dataStampa.Text = StrEstr(1)
                txt_località.Text = StrEstr(2)
                Località = StrEstr(2)
                txt_operatore.Text = StrEstr(3)
                Operatore = StrEstr(3)
                txt_strumento.Text = StrEstr(4)
                Strumento = StrEstr(4)
                txt_serialnumber.Text = StrEstr(5)
                SerialNumber = StrEstr(5)
                txt_descrizione.Text = StrEstr(6)
                Descrizione = StrEstr(6)
                txt_Nota1.Text = StrEstr(7)
                Nota1 = StrEstr(7)
                txt_nota2.Text = StrEstr(8)
                Nota2 = StrEstr(8)
                txt_nota3.Text = StrEstr(9)
                Nota3 = StrEstr(9)
                txt_nota4.Text = StrEstr(10)
                Nota4 = StrEstr(10)
                txt_nota5.Text = StrEstr(11)
                Nota5 = StrEstr(11)
                txt_nota6.Text = StrEstr(12)
                Nota6 = StrEstr(12)
                txt_nota7.Text = StrEstr(13)
                Nota7 = StrEstr(13)
                ' Fields 14 to 17 are optional and each has its own Try, so a short header leaves
                ' the local at "" (or TipoLibretto at 3) instead of aborting. They are copied into
                ' locals because the estrai calls on "|" below refill StrEstr.
                Try
                    ricreport = StrEstr(14)
                Catch ex As Exception
                End Try
                Try
                    ' The number from Val is stored back as text, so " 2" becomes "2". A missing
                    ' field leaves "", which later selects the default 0.
                    ricstrum = Val(StrEstr(15))
                Catch ex As Exception
                End Try
                Try
                    ricotherinfo = StrEstr(16)
                Catch ex As Exception
                End Try
                Try
                    TipoLibretto = Val(StrEstr(17))
                Catch ex As Exception
                    TipoLibretto = 3
                End Try

                ' Field 14 is a "|" list of report entries; "A|B" gives ContaReport 2 and
                ' ListaReport {"A", "B"}. A count of 0 is raised to 1, so ListaReport always gets
                ' at least one slot, filled from StrEstr(0).
                If ricreport <> "" Then
                    AllReport = ricreport.Trim
                    ContaReport = estrai("|", ricreport)
                    If ContaReport = 0 Then
                        ContaReport = 1
                    End If
                    ReDim ListaReport(ContaReport - 1)
                    For i = 1 To ContaReport
                        ListaReport(i - 1) = StrEstr(i - 1)
                    Next
                Else
                    ContaReport = 0
                End If

                If ricstrum <> "" Then
                    ComeRappresento = Val(ricstrum.Trim)
                Else
                    ComeRappresento = 0 ' default
                End If

                ' Field 16 holds up to four "|" values applied in order: station, point, type and
                ' azimut. With fewer values only the leading ones are set, and values beyond the
                ' fourth are ignored.
                If ricotherinfo <> "" Then
                    Try
                        For r = 1 To estrai("|", ricotherinfo)
                            Select Case r
                                Case 1
                                    StartDetailStation = Val(StrEstr(0).Trim)
                                Case 2
                                    StartDetailPoint = Val(StrEstr(1).Trim)
                                Case 3
                                    StartDetailType = Val(StrEstr(2).Trim)
                                Case 4
                                    ' The comma is swapped for a point because Val only accepts
                                    ' "." as the decimal separator.
                                    StartDetailAzimut = Val(Replace(StrEstr(3), ",", "."))
                            End Select
                        Next r
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            End Try
            ' This line sits outside the Try, so it runs even when the header failed. It takes the
            ' item at position ComeRappresento of listRappresentazioneAngolare.
            RappresentazioneAngolare = listRappresentazioneAngolare.Items(ComeRappresento)

            line = objReader.ReadLine()
            ' The count line must split into exactly two pieces, "dm" and the number. Otherwise no
            ' stations are read and FieldBook keeps its earlier contents.
            If estrai(separat, line) = 2 Then
                If StrEstr(0) = "dm" Then
                    numdm = Val(StrEstr(1))
                    ' ReDim without Preserve drops any earlier stations; "dm" Chr(1) "3" gives
                    ' FieldBook(0) to FieldBook(2), and ContaStazioni becomes 3.
                    ReDim FieldBook(numdm - 1)
                    ContaStazioni = numdm
                    ' Each pass reads one station block. The tag checks only decide whether values
                    ' are stored: on an unexpected tag the slot keeps default values, and later
                    ' reads continue from wherever the reader stands.
                    For s = 1 To numdm
                        line = objReader.ReadLine()
                        If line = "[misurefieldbook]" Then
                            line = objReader.ReadLine()
                            estrai(separat, line)
                            If StrEstr(0) = "dm" Then
                                numdms = Val(StrEstr(1))
                                line = objReader.ReadLine()
                                estrai(separat, line)
                                If StrEstr(0) = "ds" Then
                                    FieldBook(s - 1).NomeStazione = StrEstr(1)
                                    cmb_stazioni.Items.Add(StrEstr(1))
                                    ' Val ignores the culture and stops at a comma, so "1,55"
                                    ' would read as 1. After the swap it reads as 1.55; the same
                                    ' swap is used on every decimal field below.
                                    FieldBook(s - 1).HsStazione = Val(StrEstr(2).Replace(",", "."))
                                    FieldBook(s - 1).InfoStazione = StrEstr(3)
                                    FieldBook(s - 1).CodiceStazione = StrEstr(4)
                                    FieldBook(s - 1).TipoStazione = StrEstr(5)
                                    FieldBook(s - 1).CoordinateStazione.x = Val(StrEstr(6).Replace(",", "."))
                                    FieldBook(s - 1).CoordinateStazione.y = Val(StrEstr(7).Replace(",", "."))
                                    FieldBook(s - 1).CoordinateStazione.z = Val(StrEstr(8).Replace(",", "."))
                                    FieldBook(s - 1).GeograficheStazione.Lat = Val(StrEstr(9).Replace(",", "."))
                                    FieldBook(s - 1).GeograficheStazione.Lon = Val(StrEstr(10).Replace(",", "."))
                                    FieldBook(s - 1).GeograficheStazione.Alt = Val(StrEstr(11).Replace(",", "."))
                                    ' Fields without the comma swap (flags, layer, colours,
                                    ' symbol) are read by Val as whole numbers.
                                    FieldBook(s - 1).AttivoStazione = Val(StrEstr(12))
                                    FieldBook(s - 1).LayerStazione = Val(StrEstr(13))
                                    FieldBook(s - 1).ColoreSimbStazione = Val(StrEstr(14))
                                    FieldBook(s - 1).ColoreTxtStazione = Val(StrEstr(15))
                                    FieldBook(s - 1).DimSimbStazione = Val(StrEstr(16).Replace(",", "."))
                                    FieldBook(s - 1).RotSimbStazione = Val(StrEstr(17).Replace(",", "."))
                                    FieldBook(s - 1).HFontStazione = Val(StrEstr(18).Replace(",", "."))
                                    FieldBook(s - 1).NomeFontStazione = StrEstr(19)
                                    FieldBook(s - 1).OffsetStazione.x = Val(StrEstr(20).Replace(",", "."))
                                    FieldBook(s - 1).OffsetStazione.y = Val(StrEstr(21).Replace(",", "."))
                                    FieldBook(s - 1).SimboloStazione = Val(StrEstr(22))
                                    ' Ridimensiona gets the 1-based station number s and the point
                                    ' count before the point arrays of FieldBook(s - 1) are
                                    ' written at indices 0 to numdms - 1.
                                    Ridimensiona(s, numdms)
                                    For j = 1 To numdms
                                        line = objReader.ReadLine()
                                        estrai(separat, line)
                                        ' An "mi" line carries 49 pieces, the tag plus fields 1 to
                                        ' 48. A line with another tag is consumed but leaves that
                                        ' point's values unset.
                                        If StrEstr(0) = "mi" Then
                                            FieldBook(s - 1).NomePunto(j - 1) = StrEstr(1)
                                            FieldBook(s - 1).HpPunto(j - 1) = Val(StrEstr(2).Replace(",", "."))
                                            FieldBook(s - 1).InfoPunto(j - 1) = StrEstr(3)
                                            FieldBook(s - 1).CodicePunto(j - 1) = StrEstr(4)
                                            FieldBook(s - 1).LOdiritta(j - 1) = Val(StrEstr(5).Replace(",", "."))
                                            FieldBook(s - 1).LOrovescia(j - 1) = Val(StrEstr(6).Replace(",", "."))
                                            FieldBook(s - 1).LOmedia(j - 1) = Val(StrEstr(7).Replace(",", "."))
                                            FieldBook(s - 1).LOcorretta(j - 1) = Val(StrEstr(8).Replace(",", "."))
                                            FieldBook(s - 1).LOcalcolo(j - 1) = Val(StrEstr(9).Replace(",", "."))
                                            FieldBook(s - 1).LVdiritta(j - 1) = Val(StrEstr(10).Replace(",", "."))
                                            FieldBook(s - 1).LVrovescia(j - 1) = Val(StrEstr(11).Replace(",", "."))
                                            FieldBook(s - 1).LVmedia(j - 1) = Val(StrEstr(12).Replace(",", "."))
                                            FieldBook(s - 1).LVcorretta(j - 1) = Val(StrEstr(13).Replace(",", "."))
                                            FieldBook(s - 1).LVcalcolo(j - 1) = Val(StrEstr(14).Replace(",", "."))
                                            FieldBook(s - 1).DTdiritta(j - 1) = Val(StrEstr(15).Replace(",", "."))
                                            FieldBook(s - 1).DTrovescia(j - 1) = Val(StrEstr(16).Replace(",", "."))
                                            FieldBook(s - 1).DTmedia(j - 1) = Val(StrEstr(17).Replace(",", "."))
                                            FieldBook(s - 1).DTcorretta(j - 1) = Val(StrEstr(18).Replace(",", "."))
                                            FieldBook(s - 1).DTcalcolo(j - 1) = Val(StrEstr(19).Replace(",", "."))
                                            FieldBook(s - 1).DTorizzontale(j - 1) = Val(StrEstr(20).Replace(",", "."))
                                            FieldBook(s - 1).Dislivello(j - 1) = Val(StrEstr(21).Replace(",", "."))
                                            FieldBook(s - 1).Temperatura(j - 1) = Val(StrEstr(22).Replace(",", "."))
                                            FieldBook(s - 1).Pressione(j - 1) = Val(StrEstr(23).Replace(",", "."))
                                            FieldBook(s - 1).ECCtrasversale(j - 1) = Val(StrEstr(24).Replace(",", "."))
                                            FieldBook(s - 1).ECCorizzontale(j - 1) = Val(StrEstr(25).Replace(",", "."))
                                            FieldBook(s - 1).CostantePrisma(j - 1) = Val(StrEstr(26).Replace(",", "."))
                                            FieldBook(s - 1).TipoPunto(j - 1) = Val(StrEstr(27))
                                            FieldBook(s - 1).CoordinatePunto(j - 1).x = Val(StrEstr(28).Replace(",", "."))
                                            FieldBook(s - 1).CoordinatePunto(j - 1).y = Val(StrEstr(29).Replace(",", "."))
                                            FieldBook(s - 1).CoordinatePunto(j - 1).z = Val(StrEstr(30).Replace(",", "."))
                                            FieldBook(s - 1).GeografichePunto(j - 1).Lat = Val(StrEstr(31).Replace(",", "."))
                                            FieldBook(s - 1).GeografichePunto(j - 1).Lon = Val(StrEstr(32).Replace(",", "."))
                                            FieldBook(s - 1).GeografichePunto(j - 1).Alt = Val(StrEstr(33).Replace(",", "."))
                                            FieldBook(s - 1).SchedaPunto(j - 1) = Val(StrEstr(34))
                                            FieldBook(s - 1).PhotoPunto(j - 1) = Val(StrEstr(35))
                                            FieldBook(s - 1).StratoPunto(j - 1) = Val(StrEstr(36))
                                            FieldBook(s - 1).AttivoPunto(j - 1) = Val(StrEstr(37))
                                            ' A negative field 37 (AttivoPunto) passes the point
                                            ' to IncreContaf with 1-based s and j. It also adds
                                            ' the station name to ListBoxStazioniDaMediare once
                                            ' per such point, so a station can be listed more than
                                            ' once. EsistonoMedie records that at least one was
                                            ' found.
                                            If Val(StrEstr(37)) < 0 Then
                                                IncreContaf(FieldBook(s - 1).NomeStazione, StrEstr(1), s, j, 0)
                                                ListBoxStazioniDaMediare.Items.Add(FieldBook(s - 1).NomeStazione)
                                                EsistonoMedie = True
                                            End If
                                            FieldBook(s - 1).LayerPunto(j - 1) = Val(StrEstr(38))
                                            FieldBook(s - 1).ColoreSimbPunto(j - 1) = Val(StrEstr(39))
                                            FieldBook(s - 1).ColoreTxtPunto(j - 1) = Val(StrEstr(40))
                                            FieldBook(s - 1).DimSimbPunto(j - 1) = Val(StrEstr(41).Replace(",", "."))
                                            FieldBook(s - 1).RotSimbPunto(j - 1) = Val(StrEstr(42).Replace(",", "."))
                                            FieldBook(s - 1).HFontPunto(j - 1) = Val(StrEstr(43).Replace(",", "."))
                                            FieldBook(s - 1).NomeFontPunto(j - 1) = StrEstr(44)
                                            FieldBook(s - 1).OffsetPunto(j - 1).x = Val(StrEstr(45).Replace(",", "."))
                                            FieldBook(s - 1).OffsetPunto(j - 1).y = Val(StrEstr(46).Replace(",", "."))
                                            FieldBook(s - 1).SimboloPunto(j - 1) = Val(StrEstr(47))
                                            FieldBook(s - 1).TempoMisura(j - 1) = StrEstr(48)
                                        End If
                                    Next
                                    ' This consumes the line that closes the station block, so the
                                    ' next pass starts at its "[misurefieldbook]" tag.
                                    line = objReader.ReadLine()
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End If

        ' The reader is released before the grid is built, because the grid reads only FieldBook.
        objReader.Close()
        objReader.Dispose()

        MetteLibrettoInGriglia()

        Cursor = Cursors.Default
        PanelStampa.Visible = True
        PanelStampa.BringToFront()

        ' OperazioneMenu is set to "input" before MessaggiReport is called.
        OperazioneMenu = "input"
        MessaggiReport()

    End Sub
    ''' <summary>
    ''' Rebuilds DataGridViewMisure from FieldBook. It shows one row per point whose AttivoPunto is
    ''' above -10 and whose name is not empty, inside stations whose AttivoStazione is above -10 and
    ''' whose name is not empty.
    ''' </summary>
    Public Sub MetteLibrettoInGriglia()
        Dim k As Integer
        Dim mis As Integer
        Dim count As Integer = 0
        Dim nummis As Integer
        Dim i As Integer

        ' Length on a FieldBook that was never dimensioned throws, so the loop runs zero times and
        ' the grid is left empty.
        Try
            nummis = FieldBook.Length
        Catch ex As Exception
            nummis = 0
        End Try

        Bianco = False
        DataGridViewMisure.Rows.Clear()
        For i = 1 To nummis
            If FieldBook(i - 1).AttivoStazione > -10 And FieldBook(i - 1).NomeStazione <> "" Then
                Try
                    ' A station whose point arrays were never allocated gives k = 0 and
                    ' contributes no rows.
                    k = FieldBook(i - 1).NomePunto.Length
                Catch ex As Exception
                    k = 0
                End Try
                For mis = 1 To k
                    If FieldBook(i - 1).AttivoPunto(mis - 1) > -10 And FieldBook(i - 1).NomePunto(mis - 1) <> "" Then
                        ' The row is added first and count then becomes its 1-based number.
                        ' ScriveInGriglia receives that number, and Rows(count - 1) is the row
                        ' just added.
                        DataGridViewMisure.Rows.Add()
                        count = count + 1
                        ScriveInGriglia(count, Bianco, FieldBook(i - 1).NomeStazione, FieldBook(i - 1).HsStazione, FieldBook(i - 1).NomePunto(mis - 1), FieldBook(i - 1).HpPunto(mis - 1), FieldBook(i - 1).LOmedia(mis - 1), FieldBook(i - 1).LVmedia(mis - 1), FieldBook(i - 1).DTmedia(mis - 1), FieldBook(i - 1).InfoPunto(mis - 1))
                        ' AttivoPunto -1 colours the row with coloreErrori and -2 with cyan; any
                        ' other value keeps the style ScriveInGriglia gave it.
                        If FieldBook(i - 1).AttivoPunto(mis - 1) = -1 Then
                            DataGridViewMisure.Rows(count - 1).DefaultCellStyle.BackColor = coloreErrori
                        End If
                        If FieldBook(i - 1).AttivoPunto(mis - 1) = -2 Then
                            DataGridViewMisure.Rows(count - 1).DefaultCellStyle.BackColor = Color.Cyan
                        End If
                        ' IndGriglia grows by one entry per row and holds 1-based numbers. For
                        ' example, the third row coming from station 2, point 5 stores
                        ' IndGriglia(2) = (2, 5), and FieldBook(1) entry 4 is that point.
                        ReDim Preserve IndGriglia(count - 1)
                        IndGriglia(count - 1).stazione = i
                        IndGriglia(count - 1).punto = mis

                    End If

                Next
                ' Bianco flips once for every station that passes the filter, even one with no
                ' visible rows, so consecutive station bands alternate the Bianco value passed to
                ' ScriveInGriglia.
                If Bianco Then
                    Bianco = False
                Else
                    Bianco = True
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same walk as MetteLibrettoInGriglia except for the point filter. A point is left out only
    ''' when AttivoPunto equals 1 or its name is empty, so points at -10 or lower are shown; the
    ''' station filter is unchanged.
    ''' </summary>
    Public Sub MetteTuttoLibrettoInGriglia()
        Dim k As Integer
        Dim mis As Integer
        Dim count As Integer = 0
        Dim nummis As Integer
        Dim i As Integer

        Try
            nummis = FieldBook.Length
        Catch ex As Exception
            nummis = 0
        End Try

        Bianco = False
        DataGridViewMisure.Rows.Clear()
        For i = 1 To nummis
            If FieldBook(i - 1).AttivoStazione > -10 And FieldBook(i - 1).NomeStazione <> "" Then
                Try
                    k = FieldBook(i - 1).NomePunto.Length
                Catch ex As Exception
                    k = 0
                End Try
                For mis = 1 To k
                    ' AndAlso stops at the first false test, so the name is compared only for
                    ' points whose AttivoPunto is not 1.
                    If FieldBook(i - 1).AttivoPunto(mis - 1) <> 1 AndAlso FieldBook(i - 1).NomePunto(mis - 1) <> "" Then
                        DataGridViewMisure.Rows.Add()
                        count = count + 1
                        ScriveInGriglia(count, Bianco, FieldBook(i - 1).NomeStazione, FieldBook(i - 1).HsStazione, FieldBook(i - 1).NomePunto(mis - 1), FieldBook(i - 1).HpPunto(mis - 1), FieldBook(i - 1).LOmedia(mis - 1), FieldBook(i - 1).LVmedia(mis - 1), FieldBook(i - 1).DTmedia(mis - 1), FieldBook(i - 1).InfoPunto(mis - 1))
                        If FieldBook(i - 1).AttivoPunto(mis - 1) = -1 Then
                            DataGridViewMisure.Rows(count - 1).DefaultCellStyle.BackColor = coloreErrori
                        End If
                        If FieldBook(i - 1).AttivoPunto(mis - 1) = -2 Then
                            DataGridViewMisure.Rows(count - 1).DefaultCellStyle.BackColor = Color.Cyan
                        End If
                        ' Row numbering and the IndGriglia mapping follow the same 1-based scheme
                        ' as in MetteLibrettoInGriglia, so code reading IndGriglia works after
                        ' either method.
                        ReDim Preserve IndGriglia(count - 1)
                        IndGriglia(count - 1).stazione = i
                        IndGriglia(count - 1).punto = mis

                    End If

                Next
                If Bianco Then
                    Bianco = False
                Else
                    Bianco = True
                End If
            End If
        Next
    End Sub


End Class
