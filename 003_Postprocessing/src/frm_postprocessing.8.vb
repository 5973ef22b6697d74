' Builds a printable report of the postprocessing results and opens it in an editor. The click
' handler works in two passes. First it counts how many table rows the report will need from the
' navigation grid, the solution counters and the results grid. Then it writes a line-based command
' file into the temp directory: page setup, one table, and format and cell-text commands for each
' row. For every processed point it also reads the header of that point's Result_<name>.txt file
' for extra details. The row count written after ADDTABLE must match the rows later emitted
' through NumRow, so the counting pass and the writing pass have to be changed together.
Imports CubeDoc
Imports AppShared.Utility_DB
Imports RefSystemDatum
Imports AppShared
Imports System.IO

Partial Public Class frm_postprocessing
    Inherits System.Windows.Forms.Form

#Region "Gestione progressbar"

    ''' <summary>
    ''' Every table row written below increments NumRow exactly once, and the pre-count in cont
    ''' predicts that total. Adding or removing a row in any block means updating both the matching
    ''' cont increment and the block itself. Otherwise the declared table size and the emitted rows
    ''' no longer agree.
    ''' </summary>
    Private Sub btn_report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_report.Click

        'Gestione Errore Button con testo vuoto
        If (Me.DataGridViewRisultati.Rows.Count = 0) Then
            ' With no result rows there is nothing to print, so the handler warns with localized
            ' messages and returns before any file is created or the cursor is changed.
            MessageBox.Show(MsgLoader.GetMsg(63032), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' cont collects the expected number of table rows and is written once, as the first
        ' ADDTABLE argument, before any row is emitted.
        Dim cont As Integer = 0
        Dim NomePunto As String
        ' ContaPunti starts at 1 and is never changed in this handler, so the third ADDTABLE value
        ' is always 11.
        Dim ContaPunti As Short = 1
        ' The wait cursor is restored on both exits that follow: the early abort when a point is
        ' not found, and the normal end before the editor opens.
        Me.Cursor = Cursors.WaitCursor

        Dim objFileWriter As StreamWriter

        ' These are the four fixed header rows: the title with the first point's Libretto, a
        ' spacer, the base name row and the base coordinates row.
        cont = cont + 4
        Dim i As Integer
        ' One row is counted for each checked navigation entry. Scanning stops at the first row
        ' whose second cell is empty, the same rule the writing loop uses. For example, checked A,
        ' unchecked B, checked C, then an empty row gives 2 rows.
        For i = 1 To Me.DataGridViewNavigazione.Rows.Count
            ' A cell that was never filled compares equal to "" under VB's late-bound string
            ' comparison, so an unset cell also ends the scan.
            If Me.DataGridViewNavigazione.Rows(i - 1).Cells(1).Value = "" Then
                Exit For
            End If
            ' The first cell's value is converted implicitly to Boolean, so only rows whose first
            ' cell is true add a report row.
            If Me.DataGridViewNavigazione.Rows(i - 1).Cells(0).Value Then
                cont = cont + 1
            End If
        Next

        ' One summary row is counted for each solution counter above zero. These seven tests must
        ' match the seven blocks that write the counters further down.
        If Me.ContaFixed > 0 Then cont = cont + 1
        If Me.ContaFloat > 0 Then cont = cont + 1
        If Me.ContaSbas > 0 Then cont = cont + 1
        If Me.ContaDgps > 0 Then cont = cont + 1
        If Me.ContaSingle > 0 Then cont = cont + 1
        If Me.Contappp > 0 Then cont = cont + 1
        If Me.ContaND > 0 Then cont = cont + 1

        ' Spacer rows after the navigation rows and after the solution-type summary.
        cont = cont + 2
        ' Marker rows whose second cell holds localized message 63022 produce a 3-row block, and
        ' every other row produces a 15-row point block. Two points plus one marker give 15 + 15 +
        ' 3 = 33 rows. This loop stops at the grid's new-row placeholder.
        For i = 1 To Me.DataGridViewRisultati.Rows.Count
            If Me.DataGridViewRisultati.Rows(i - 1).IsNewRow Then Exit For
            ' The same comparison with message 63022 picks the branch in the writing loop, so both
            ' passes classify each row identically.
            If Me.DataGridViewRisultati.Rows(i - 1).Cells(1).Value = MsgLoader.GetMsg(63022) Then
                cont = cont + 3
            Else
                cont = cont + 15
            End If
        Next

        ' The file has a fixed name in ThpTempDir. The StreamWriter constructor creates it or
        ' overwrites it, so each report replaces the previous one.
        objFileWriter = New StreamWriter(ThpTempDir & "\" & "postprocessing.prt")
        ' Each command keyword is followed by its arguments, one per line. PAGESIZE takes two
        ' values and PAGEMARGIN takes four, here 210 by 297 with every margin at 10.
        objFileWriter.WriteLine("PAGESIZE")
        objFileWriter.WriteLine("210")
        objFileWriter.WriteLine("297")
        objFileWriter.WriteLine("PAGEMARGIN")
        objFileWriter.WriteLine("10")
        objFileWriter.WriteLine("10")
        objFileWriter.WriteLine("10")
        objFileWriter.WriteLine("10")
        ' ADDTABLE declares the row count from the first pass, 6 columns and the value derived
        ' from ContaPunti. The widest rows of a point block fill cells 1 through 6.
        objFileWriter.WriteLine("ADDTABLE")
        objFileWriter.WriteLine(cont.ToString.Trim)
        objFileWriter.WriteLine("6")
        objFileWriter.WriteLine((ContaPunti + 10).ToString.Trim)

        Dim font_size As String
        Dim NumRow As Integer = 0
        ' font_size is shared by all blocks. The point and marker blocks switch it between "200"
        ' and "160" and reset it to "200" at the start of each block.
        font_size = "200"

        ' -----------------------------------------------INTESTAZIONE-----------------------------------------------
        ' riga 1
        NumRow = NumRow + 1
        ' Highlighted rows follow one pattern: ROWMERGE for the row, then ROWFORMAT with font
        ' name, size, the colour &HFF0000FF, the flags 1, 0, 0 and "sx", then CELLTEXT with row,
        ' column 1 and the text.
        objFileWriter.WriteLine("ROWMERGE")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF0000FF")
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        ' This reads PostProcessPoint(0), so at least one processed point must be loaded. The
        ' title shows that first point's Libretto.
        objFileWriter.WriteLine(MsgLoader.GetMsg(1395) & ": " & PostProcessPoint(0).Libretto)

        ' riga 2
        NumRow = NumRow + 1
        ' Spacer rows use the &HFF000000 colour with flags 0, 0, 0, get no ROWMERGE, and carry an
        ' empty text in column 1.
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF000000")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("")

        ' riga 3
        NumRow = NumRow + 1
        objFileWriter.WriteLine("ROWMERGE")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF0000FF")
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        ' This reads the first row of DataGridViewBase, so the base grid must contain at least one
        ' row when the report is requested.
        objFileWriter.WriteLine(MsgLoader.GetMsg(63033) & ": " & Me.DataGridViewBase.Rows(0).Cells(1).Value)

        ' riga 4
        NumRow = NumRow + 1
        Dim BGeoLat As String = ""
        Dim BGeoLon As String = ""
        ' The local strings deliberately share names with the form's fields. Me.BGeoLat and
        ' Me.BGeoLon are the inputs, and the locals receive the text that is printed.
        Geodesia.EstraeStringheLatLong(Me.BGeoLat, BGeoLat, Me.BGeoLon, BGeoLon)

        objFileWriter.WriteLine("ROWMERGE")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF0000FF")
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        ' The base altitude field BGeoAlt is formatted with the pattern "0.0000" and appended
        ' after the latitude and longitude text.
        objFileWriter.WriteLine(MsgLoader.GetMsg(63033) & ": " & BGeoLat & " " & BGeoLon & " " & MyOutFormat(BGeoAlt, "0.0000", 0))

        'Contatore navigazione
        For i = 1 To DataGridViewNavigazione.Rows.Count
            ' This mirrors the counting loop near the top. A change to which navigation rows are
            ' printed must be made in both places, or the ADDTABLE count will be wrong.
            If Me.DataGridViewNavigazione.Rows(i - 1).Cells(1).Value = "" Then
                Exit For
            Else
                If Me.DataGridViewNavigazione.Rows(i - 1).Cells(0).Value Then
                    NumRow = NumRow + 1
                    objFileWriter.WriteLine("ROWMERGE")
                    objFileWriter.WriteLine(NumRow.ToString())
                    objFileWriter.WriteLine("ROWFORMAT")
                    objFileWriter.WriteLine(NumRow.ToString())
                    objFileWriter.WriteLine("Verdana")
                    objFileWriter.WriteLine(font_size)
                    objFileWriter.WriteLine("&HFF0000FF")
                    objFileWriter.WriteLine("1")
                    objFileWriter.WriteLine("0")
                    objFileWriter.WriteLine("0")
                    objFileWriter.WriteLine("sx")
                    objFileWriter.WriteLine("CELLTEXT")
                    objFileWriter.WriteLine(NumRow.ToString())
                    objFileWriter.WriteLine("1")
                    objFileWriter.WriteLine(MsgLoader.GetMsg(63034) & ": " & Me.DataGridViewNavigazione.Rows(i - 1).Cells(1).Value.trim)
                End If
            End If
        Next

        ' This spacer after the navigation rows is the first of the two rows counted by the "+ 2".
        NumRow = NumRow + 1
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF000000")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("")


        ' Each counter block is written only when its count is above zero. Present counters appear
        ' in the fixed order ContaFixed, ContaFloat, ContaSbas, ContaDgps, ContaSingle, Contappp,
        ' ContaND, each labelled with its own localized message.
        If Me.ContaFixed > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63023) & ": " & Me.ContaFixed.ToString)
        End If
        If Me.ContaFloat > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63024) & ": " & Me.ContaFloat.ToString)
        End If
        If Me.ContaSbas > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63025) & ": " & Me.ContaSbas.ToString)
        End If
        If Me.ContaDgps > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63026) & ": " & Me.ContaDgps.ToString)
        End If
        If Me.ContaSingle > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63027) & ": " & Me.ContaSingle.ToString)
        End If
        If Me.Contappp > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63028) & ": " & Me.Contappp.ToString)
        End If

        If Me.ContaND > 0 Then
            NumRow = NumRow + 1
            objFileWriter.WriteLine("ROWMERGE")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("ROWFORMAT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("Verdana")
            objFileWriter.WriteLine(font_size)
            objFileWriter.WriteLine("&HFF0000FF")
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("0")
            objFileWriter.WriteLine("sx")
            objFileWriter.WriteLine("CELLTEXT")
            objFileWriter.WriteLine(NumRow.ToString())
            objFileWriter.WriteLine("1")
            objFileWriter.WriteLine(MsgLoader.GetMsg(63029) & ": " & Me.ContaND.ToString)
        End If

        ' This spacer after the counter rows is the second of the two rows counted by the "+ 2".
        NumRow = NumRow + 1
        objFileWriter.WriteLine("ROWFORMAT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("Verdana")
        objFileWriter.WriteLine(font_size)
        objFileWriter.WriteLine("&HFF000000")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("0")
        objFileWriter.WriteLine("sx")
        objFileWriter.WriteLine("CELLTEXT")
        objFileWriter.WriteLine(NumRow.ToString())
        objFileWriter.WriteLine("1")
        objFileWriter.WriteLine("")


        ' -----------------------------------------------PUNTI RISULTATO-----------------------------------------------
        For i = 1 To Me.DataGridViewRisultati.Rows.Count

            ' Writing stops at the first result row whose second cell is empty. This differs from
            ' the counting loop, which stops at the new-row placeholder.
            If Me.DataGridViewRisultati.Rows(i - 1).Cells(1).Value = "" Then
                Exit For
            End If


            ' A marker row produces three rows: a title line, the row's first cell beside message
            ' 63036, and a spacer. These are the 3 rows counted for it.
            If Me.DataGridViewRisultati.Rows(i - 1).Cells(1).Value = MsgLoader.GetMsg(63022) Then
                'scrive testo
                ' riga 1
                NumRow = NumRow + 1
                font_size = "200"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF0000FF")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63035))
                ' riga 2
                NumRow = NumRow + 1
                ' The second row uses size 160 and fills columns 1 and 2, so it has no ROWMERGE.
                font_size = "160"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF0000FF")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(0).Value)
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63036))
                ' riga 3
                NumRow = NumRow + 1
                ' This third row carries only an empty cell and no ROWFORMAT, so it is formatted
                ' however the command file's reader treats unformatted rows.
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine("")
            Else

                ' The point name in the first cell serves two purposes: it finds the matching
                ' PostProcessPoint and it builds the name of the result file read below.
                NomePunto = Me.DataGridViewRisultati.Rows(i - 1).Cells(0).Value
                ' determina numero punto del libretto
                Dim ContaPunto As Integer = 0
                Dim j As Integer = 0
                ' This is a linear search by Nome. ContaPunto holds the 1-based position of the
                ' first match and stays 0 when nothing matches. Only that found or not-found
                ' distinction is used afterwards.
                For j = 1 To Me.PostProcessPoint.Length
                    If Me.PostProcessPoint(j - 1).Nome = NomePunto Then
                        ContaPunto = j
                        Exit For
                    End If
                Next j

                ' When a name has no matching point, the whole report is abandoned. The writer is
                ' closed, the cursor is restored and the editor never opens, leaving a partly
                ' written file whose declared row count exceeds the rows written.
                If (ContaPunto = 0) Then
                    'Errore caricamento punto, interrompo estrazione dei dati
                    objFileWriter.Close()
                    objFileWriter.Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If


                'lettura file result per trovare
                Dim fileNameResult As String = ThpTempDir & "\Result_" & NomePunto & ".txt"
                ' The result file for this point must already exist in ThpTempDir. If it is
                ' missing, the StreamReader constructor throws and the handler ends without
                ' reaching the closing code.
                Dim objFileReader As New StreamReader(fileNameResult)


                Dim rowFile As String
                Dim navSys As String = ""
                Dim freqs As String = ""


                Dim obsStart As String = ""
                Dim obsEnd As String = ""
                Dim elev_mask As Double
                Dim val_thres As Double
                ' Only the leading block of lines that start with "%" is scanned. Each key is
                ' recognised by its exact 14-character prefix, including its padding spaces.
                Do Until objFileReader.EndOfStream

                    rowFile = objFileReader.ReadLine.Trim
                    ' A blank line yields "" from Mid, which is not "%", so a blank line also ends
                    ' the header scan.
                    If Mid(rowFile, 1, 1) <> "%" Then Exit Do
                    ' Mid(rowFile, 15) returns everything after the 14-character prefix. For
                    ' example, "% freqs     : X" gives "X".
                    If rowFile.StartsWith("% freqs     : ") Then freqs = Mid(rowFile, 15)
                    If rowFile.StartsWith("% navi sys  : ") Then navSys = Mid(rowFile, 15)
                    ' elevation mask
                    If rowFile.StartsWith("% elev mask : ") Then
                        ' The unit text "deg" is removed before conversion. For example, "% elev
                        ' mask : 15,0 deg" becomes "15,0", then "15.0", then 15.
                        rowFile = Mid(rowFile, 15).Replace("deg", "").Trim
                        'Mi serve per forzare la Val con il . dalal , 
                        elev_mask = Val(rowFile.Replace(",", "."))
                    End If
                    ' validation threshold
                    If rowFile.StartsWith("% val thres : ") Then
                        ' If the threshold line is absent, val_thres keeps the Double default of 0
                        ' and the report prints it formatted with "0.0".
                        val_thres = Val(Mid(rowFile, 15).Replace(",", "."))
                    End If
                    ' observation start
                    If rowFile.StartsWith("% obs start : ") Then
                        obsStart = Mid(rowFile, 15).Trim
                        ' InStr is 1-based and returns 0 when "GPST" is absent. Requiring a value
                        ' above 1 means there must be text before the marker. For example,
                        ' "12:00:00.0 GPST" finds it at 12 and keeps "12:00:00.0".
                        Dim iPosGPST As Integer = InStr(obsStart, "GPST")
                        If iPosGPST > 1 Then
                            obsStart = Mid(obsStart, 1, iPosGPST - 1).Trim
                        End If
                    End If

                    ' observation end
                    If rowFile.StartsWith("% obs end   : ") Then
                        ' The end time is trimmed the same way as the start time. If it has no
                        ' GPST marker, the whole text after the prefix is kept.
                        obsEnd = Mid(rowFile, 15).Trim
                        Dim iPosGPST As Integer = InStr(obsEnd, "GPST")
                        If iPosGPST > 1 Then
                            obsEnd = Mid(obsEnd, 1, iPosGPST - 1).Trim
                        End If
                    End If

                Loop
                objFileReader.Close()
                objFileReader.Dispose()
                ' These defaults apply when the header lacks the navigation system or frequency
                ' lines, so the report never prints an empty value for them.
                If navSys = "" Then navSys = "GPS"
                If freqs = "" Then freqs = MsgLoader.GetMsg(63037)

                ' riga 1
                NumRow = NumRow + 1
                ' A full point block begins here. It emits exactly 15 rows, rows 1 to 15 below, to
                ' match the 15 counted for it in the first pass.
                font_size = "200"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF0000FF")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                ' Rows 1 and 2 form a five-column mini table: localized labels on row 1 and the
                ' matching values on row 2.
                objFileWriter.WriteLine(MsgLoader.GetMsg(63035))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63038))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63039))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63040))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63041))

                ' riga 2
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF0000FF")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                ' The values are the point name, grid cells 4 and 5, then the elevation mask and
                ' validation threshold parsed from the result header, each formatted with the
                ' pattern "0.0".
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(0).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(4).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(5).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(MyOutFormat(elev_mask, "0.0", 0))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(MyOutFormat(val_thres, "0.0", 0))

                ' riga 3
                NumRow = NumRow + 1
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine("")

                ' riga 4
                NumRow = NumRow + 1
                ' Rows 4 to 8 are merged single-text lines in size 160. Each label is padded to 20
                ' characters before ": ", so the labels share a common width in characters.
                objFileWriter.WriteLine("ROWMERGE")
                objFileWriter.WriteLine(NumRow.ToString())
                font_size = "160"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                ' String.Concat builds the same label, padding and value pattern that the
                ' following rows build with &.
                objFileWriter.WriteLine(String.Concat(MsgLoader.GetMsg(63042).PadRight(20), ": ", obsStart))

                ' riga 5
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWMERGE")
                objFileWriter.WriteLine(NumRow.ToString())
                font_size = "160"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63043).PadRight(20) & ": " & obsEnd)

                ' riga 6
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWMERGE")
                objFileWriter.WriteLine(NumRow.ToString())
                font_size = "160"
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63044).PadRight(20) & ": " & navSys)

                ' riga 7
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWMERGE")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63045).PadRight(20) & ": " & freqs)
                ' riga 8
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWMERGE")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                Dim sPrecise As String = ""
                ' ckbPrecise is evaluated as a Boolean. When it is true, the processing line
                ' becomes message 63033 followed by "+" and message 63046.
                If Me.ckbPrecise Then sPrecise = "+" & MsgLoader.GetMsg(63046)
                objFileWriter.WriteLine(MsgLoader.GetMsg(63047).PadRight(20) & ": " & MsgLoader.GetMsg(63033) & sPrecise)

                ' riga 9
                NumRow = NumRow + 1
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine("")

                ' riga 10
                NumRow = NumRow + 1
                ' Rows 10 and 11 are a six-column label and value pair, and rows 13 and 14 repeat
                ' that layout for the next six grid cells.
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63048))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63049))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63050))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63051))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63052))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("6")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63053))

                ' riga 11
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                ' Row 11 takes grid cells 1, 2, 3, 6, 7 and 8. Cells 4 and 5 were already printed
                ' in row 2, and cell 0 appeared as the point name.
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(1).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(2).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(3).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(6).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(7).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("6")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(8).Value)

                ' riga 12
                NumRow = NumRow + 1
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine("")

                ' riga 13
                NumRow = NumRow + 1
                ' Size 160 still applies here because font_size was last set in row 6 of this
                ' block.
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63054))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63055))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63056))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63057))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63058))

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("6")
                objFileWriter.WriteLine(MsgLoader.GetMsg(63059))

                ' riga 14
                NumRow = NumRow + 1
                objFileWriter.WriteLine("ROWFORMAT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("Verdana")
                objFileWriter.WriteLine(font_size)
                objFileWriter.WriteLine("&HFF000000")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("0")
                objFileWriter.WriteLine("sx")
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                ' Row 14 reads cells 9 through 14, so the results grid must have at least 15
                ' columns for every point row.
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(9).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("2")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(10).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("3")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(11).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("4")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(12).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("5")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(13).Value)

                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("6")
                objFileWriter.WriteLine(Me.DataGridViewRisultati.Rows(i - 1).Cells(14).Value)

                ' riga 15
                NumRow = NumRow + 1
                ' The closing spacer is the fifteenth row of the point block and keeps consecutive
                ' point blocks visually separated.
                objFileWriter.WriteLine("CELLTEXT")
                objFileWriter.WriteLine(NumRow.ToString())
                objFileWriter.WriteLine("1")
                objFileWriter.WriteLine("")
            End If
        Next

        ' Closing the writer flushes everything to disk before the editor reads the file.
        objFileWriter.Close()
        objFileWriter.Dispose()
        Me.Cursor = Cursors.Default

        ' The editor opens the file just written, passing the fixed arguments 2, Nothing, 0 and 0
        ' along with the path.
        Dim editPrt As New ThEditor.ShowEditor
        editPrt.VisualizzaEditor(ThpTempDir & "\" & "postprocessing.prt", 2, Nothing, 0, 0)

    End Sub

#End Region

End Class
