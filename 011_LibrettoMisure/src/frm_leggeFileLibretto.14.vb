' Prints the field book of measurements from the shared FieldBook array of stations and points,
' and fills grid rows from that same array. PreparaStampaLibretto copies the stored heading values
' into the print panel's text boxes and shows that panel. StampaLibretto then reads the edited
' boxes back, writes the table as a line-based command script in ThpTempDir, and opens the merged
' script in the ThEditor viewer. ScriveTabellaStazione writes one station's active points into
' DataGridViewMisure and records in IndGriglia the station and point each grid row came from. The
' heading fields, RigheTab, myStream and the report list are fields these methods read and write
' in common.
Imports System.IO
Imports AppShared

Partial Public Class frm_leggeFileLibretto
    Inherits Form


    ''' <summary>
    ''' Meant to run before StampaLibretto. The boxes it fills are what StampaLibretto reads back,
    ''' so any edit the user makes on the panel replaces the stored value.
    ''' </summary>
    Public Sub PreparaStampaLibretto()
        txt_NomeLibretto.Text = NomeLibretto
        ' The print stamp is Now's day, month, year, hour and minute joined by single spaces, with
        ' no padding. A minute of 7 appears as "7", not "07". StampaLibretto later stores this
        ' text as DataStampa.
        txt_dataStampa.Text = Now.Day & " " & Now.Month & " " & Now.Year & " " & Now.Hour & " " & Now.Minute
        txt_località.Text = Località
        txt_operatore.Text = Operatore
        txt_strumento.Text = Strumento
        txt_serialnumber.Text = SerialNumber
        txt_descrizione.Text = Descrizione

        txt_Nota1.Text = Nota1
        txt_nota2.Text = Nota2
        txt_nota3.Text = Nota3
        txt_nota4.Text = Nota4
        txt_nota5.Text = Nota5
        txt_nota6.Text = Nota6
        txt_nota7.Text = Nota7

        ' The panel is raised over the form, and the station list, its label and the
        ' out-of-tolerance button are hidden while it shows; this method never makes them visible
        ' again.
        PanelStampa.Visible = True
        PanelStampa.BringToFront()

        btn_fuoriTolleranza.Visible = False
        cmb_stazioni.Visible = False
        lbl_listaStazioni.Visible = False
    End Sub


    ''' <summary>
    ''' Works in two passes because the table declaration must state the total row count before any
    ''' row. The station rows go first into printFieldBook_2.prt while RigheTab counts them. The
    ''' page setup, table declaration and heading rows then go into printFieldBook_1.prt, and the
    ''' two files are joined in that order into printFieldBook.prt. Every command is a keyword line
    ''' (ROWFORMAT, CELLTEXT, ROWMERGE) followed by its row number and values, one per line.
    ''' </summary>
    Public Sub StampaLibretto()
        Dim vStringa As String
        ' Written as the value right after the Verdana font name in every ROWFORMAT block.
        Dim Dim_Foglio As String = "200"

        Me.Cursor = Cursors.WaitCursor

        ' Trimmed values are stored back in the shared fields, so a box holding only spaces counts
        ' as empty below and produces no heading row.
        NomeLibretto = txt_NomeLibretto.Text.Trim
        DataStampa = txt_dataStampa.Text.Trim
        Località = txt_località.Text.Trim
        Operatore = txt_operatore.Text.Trim
        Strumento = txt_strumento.Text.Trim
        SerialNumber = txt_serialnumber.Text.Trim
        Descrizione = txt_descrizione.Text.Trim

        Nota1 = txt_Nota1.Text.Trim
        Nota2 = txt_nota2.Text.Trim
        Nota3 = txt_nota3.Text.Trim
        Nota4 = txt_nota4.Text.Trim
        Nota5 = txt_nota5.Text.Trim
        Nota6 = txt_nota6.Text.Trim
        Nota7 = txt_nota7.Text.Trim



        ' RigheTab starts at 1, plus one for each non-empty heading field, so it equals the number
        ' of rows the heading part uses, including its closing blank row. Example: with only
        ' NomeLibretto and Operatore filled, RigheTab becomes 3. The headings take rows 1 and 2,
        ' the blank row is 3, and the first station block starts at 4. The same fourteen checks
        ' are repeated in the heading pass, so adding a field means changing both places.
        RigheTab = 1

        If NomeLibretto <> "" Then
            RigheTab += 1
        End If
        If DataStampa <> "" Then
            RigheTab += 1
        End If
        If Località <> "" Then
            RigheTab += 1
        End If
        If Operatore <> "" Then
            RigheTab += 1
        End If
        If Strumento <> "" Then
            RigheTab += 1
        End If
        If SerialNumber <> "" Then
            RigheTab += 1
        End If
        If Descrizione <> "" Then
            RigheTab += 1
        End If
        If Nota1 <> "" Then
            RigheTab += 1
        End If
        If Nota2 <> "" Then
            RigheTab += 1
        End If
        If Nota3 <> "" Then
            RigheTab += 1
        End If
        If Nota4 <> "" Then
            RigheTab += 1
        End If
        If Nota5 <> "" Then
            RigheTab += 1
        End If
        If Nota6 <> "" Then
            RigheTab += 1
        End If
        If Nota7 <> "" Then
            RigheTab += 1
        End If

        'creo il file per stampare il libretto
        myStream = New StreamWriter(ThpTempDir & "\printFieldBook_2.prt")
        ' The StreamWriter opened just above replaces any earlier printFieldBook_2.prt, so rows
        ' from a previous print never reach the output.
        vStringa = ""
        Dim Contas As Integer
        Dim ContaP As Integer

        ' If FieldBook has never been assigned, reading Length throws and the catch sets Contas to
        ' 0. The body then holds only its final blank row.
        Try
            Contas = FieldBook.Length
        Catch ex As Exception
            Contas = 0
        End Try


        For i = 1 To Contas
            ' Stations whose AttivoStazione is -10 or lower are left out of the printout entirely
            ' and use no row numbers.
            If FieldBook(i - 1).AttivoStazione > -10 Then

                RigheTab += 1 ' aggiungo 1 a ogni stazione perche in ogni stazione c'è la nomeStaz delle letture //diventa 2
                ' scrive le misure e le i dati delle stazioni
                myStream.WriteLine("ROWFORMAT")
                ' Every command for one printed row repeats the current RigheTab, which ties the
                ' format and cell texts to that row.
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("Verdana")
                myStream.WriteLine(Dim_Foglio)
                myStream.WriteLine("&HFF0000FF")    ' sfondo
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("sx")


                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("1")
                myStream.WriteLine(MsgLoader.GetMsg(40000)) 'stazione 
                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("2")
                myStream.WriteLine(MsgLoader.GetMsg(40088)) 'hs Strumento

                RigheTab += 1
                myStream.WriteLine("ROWFORMAT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("Verdana")
                myStream.WriteLine(Dim_Foglio)
                myStream.WriteLine("&HFF000000")
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("sx")

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("1")
                myStream.WriteLine(FieldBook(i - 1).NomeStazione)

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("2")
                ' The station height is formatted with Dec_HP, the same decimals setting used for
                ' point heights below.
                myStream.WriteLine(MyOutFormat(FieldBook(i - 1).HsStazione, Dec_HP))

                RigheTab += 1
                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("1")
                ' A row with only an empty first cell acts as a spacer and gets no ROWFORMAT block
                ' of its own.
                myStream.WriteLine("")

                RigheTab += 1
                'scrive l'intestazione delle colonne Misure
                myStream.WriteLine("ROWFORMAT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("Verdana")
                myStream.WriteLine(Dim_Foglio)
                myStream.WriteLine("&HFF0000FF")
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("0")
                myStream.WriteLine("sx")

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("1")
                myStream.WriteLine(MsgLoader.GetMsg(10549))

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("2")
                myStream.WriteLine(MsgLoader.GetMsg(40079))

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("3")
                myStream.WriteLine(MsgLoader.GetMsg(40080))

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("4")
                myStream.WriteLine(MsgLoader.GetMsg(40081))

                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("5")
                myStream.WriteLine(MsgLoader.GetMsg(40006))


                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("6")
                myStream.WriteLine(MsgLoader.GetMsg(40007))

                ' A station whose point array was never assigned gets ContaP 0 through the caught
                ' exception. Only its four fixed rows and its closing blank row are printed.
                Try
                    ContaP = FieldBook(i - 1).NomePunto.Length
                Catch ex As Exception
                    ContaP = 0
                End Try
                Dim j As Integer
                For j = 1 To ContaP
                    ' Inactive points are skipped without taking a row number, so RigheTab grows
                    ' only for points that are written.
                    If FieldBook(i - 1).AttivoPunto(j - 1) > -10 Then
                        RigheTab += 1
                        ' scrive i dati delle misure
                        myStream.WriteLine("ROWFORMAT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("Verdana")
                        myStream.WriteLine(Dim_Foglio)
                        myStream.WriteLine("&HFF000000")
                        myStream.WriteLine("0")
                        myStream.WriteLine("0")
                        myStream.WriteLine("0")
                        myStream.WriteLine("sx")

                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("1")
                        myStream.WriteLine(FieldBook(i - 1).NomePunto(j - 1))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("2")
                        myStream.WriteLine(MyOutFormat(FieldBook(i - 1).HpPunto(j - 1), Dec_HP))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("3")

                        ' ComeRappresento 0 prints the reading as a decimal with Dec_LO digits.
                        ' Any other value sends it through ConverteInSessagesimale with Dec_Sec,
                        ' and the cell receives whatever vStringa holds after that call.
                        If ComeRappresento = 0 Then
                            vStringa = MyOutFormat(FieldBook(i - 1).LOmedia(j - 1), Dec_LO)
                        Else
                            Call ConverteInSessagesimale(FieldBook(i - 1).LOmedia(j - 1), Dec_Sec, vStringa)
                        End If
                        myStream.WriteLine(vStringa)
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("4")
                        ' The vertical reading follows the same ComeRappresento choice and the
                        ' same Dec_LO setting as the horizontal one.
                        If ComeRappresento = 0 Then
                            vStringa = MyOutFormat(FieldBook(i - 1).LVmedia(j - 1), Dec_LO)
                        Else
                            Call ConverteInSessagesimale(FieldBook(i - 1).LVmedia(j - 1), Dec_Sec, vStringa)
                        End If
                        myStream.WriteLine(vStringa)
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("5")

                        ' Distances use their own decimals setting, Dec_DT.
                        myStream.WriteLine(MyOutFormat(FieldBook(i - 1).DTmedia(j - 1), Dec_DT))
                        myStream.WriteLine("CELLTEXT")
                        myStream.WriteLine(RigheTab.ToString)
                        myStream.WriteLine("6")

                        ' Only the first 10 characters of the point's info text are printed;
                        ' shorter text is printed whole.
                        myStream.WriteLine(Mid(FieldBook(i - 1).InfoPunto(j - 1), 1, 10))
                    End If

                Next
                RigheTab += 1
                myStream.WriteLine("CELLTEXT")
                myStream.WriteLine(RigheTab.ToString)
                myStream.WriteLine("1")
                myStream.WriteLine("")


            End If
        Next

        ' The body ends with one more blank row, which is also counted. RigheTab now equals the
        ' highest row number used anywhere, and ADDTABLE receives that value.
        RigheTab += 1
        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(RigheTab.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine("")
        ' The body file has to be closed here, because the merge below reopens it for reading.
        myStream.Close()
        myStream.Dispose()

        ' Written second but placed first in the final script, this file holds the page setup, the
        ' table declaration and the heading rows numbered from 1.
        myStream = New StreamWriter(ThpTempDir & "\printFieldBook_1.prt")

        ' The page size is 210 by 297, followed by the four margins in the order given by the
        ' inline note.
        myStream.WriteLine("PAGESIZE")
        myStream.WriteLine("210")
        myStream.WriteLine("297")
        myStream.WriteLine("PAGEMARGIN") ' margine sx - margine DX -margine alto - margine basso 
        myStream.WriteLine("15")
        myStream.WriteLine("15")
        myStream.WriteLine("10")
        myStream.WriteLine("15")

        ' ADDTABLE takes the total row count, the column count and NumTab + 10. The row count is
        ' only known after the body pass, which is why the body was written first.
        myStream.WriteLine("ADDTABLE")
        myStream.WriteLine(RigheTab.ToString.Trim)
        myStream.WriteLine("6") ' numero di Colonne
        myStream.WriteLine((NumTab + 10).ToString.Trim)

        ' row numbers the heading rows from 1, and each filled field takes the next number, so
        ' empty fields leave no gap. Because it passes the same fourteen checks that built
        ' RigheTab, it finishes at RigheTab's starting value, one below the body's first row.
        Dim row As Integer = 0  ' contatore delle righe MERGE

        If NomeLibretto <> "" Then
            row += 1
            ' Each heading row gets a ROWMERGE before its format and text. Its ROWFORMAT also
            ' carries 1 as the flag after the colour, where body rows carry 0.
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            ' Each labelled heading combines MsgLoader text fetched by number with the field
            ' value.
            myStream.WriteLine(MsgLoader.GetMsg(1395) & ": " & NomeLibretto)
        End If

        If DataStampa <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40089) & " " & DataStampa)
        End If
        If Località <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40059) & ": " & Località)
        End If
        If Operatore <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40058) & ": " & Operatore)
        End If
        If Strumento <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40057) & ": " & Strumento)
        End If
        If SerialNumber <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40323) & " : " & SerialNumber)
        End If
        If Descrizione <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(MsgLoader.GetMsg(40056) & ": " & Descrizione)
        End If
        If Nota1 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            ' Notes are written bare, with no label in front.
            myStream.WriteLine(Nota1)
        End If
        If Nota2 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota2)
        End If
        If Nota3 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota3)
        End If
        If Nota4 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota4)
        End If
        If Nota5 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota5)
        End If
        If Nota6 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota6)
        End If
        If Nota7 <> "" Then
            row += 1
            myStream.WriteLine("ROWMERGE")

            myStream.WriteLine(row.ToString)

            myStream.WriteLine("ROWFORMAT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("Verdana")
            myStream.WriteLine(Dim_Foglio)
            myStream.WriteLine("&HFF0000FF")
            myStream.WriteLine("1")
            myStream.WriteLine("0")
            myStream.WriteLine("0")
            myStream.WriteLine("sx")

            myStream.WriteLine("CELLTEXT")
            myStream.WriteLine(row.ToString)
            myStream.WriteLine("1")
            myStream.WriteLine(Nota7)
        End If
        ' The last heading-part row is a blank spacer in the data-row format. Example: two filled
        ' fields give heading rows 1 and 2, this spacer becomes row 3, and the body began at row
        ' 4.
        row += 1

        myStream.WriteLine("ROWFORMAT")
        myStream.WriteLine(row.ToString)
        myStream.WriteLine("Verdana")
        myStream.WriteLine(Dim_Foglio)
        myStream.WriteLine("&HFF000000")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("0")
        myStream.WriteLine("sx")

        myStream.WriteLine("CELLTEXT")
        myStream.WriteLine(row.ToString)
        myStream.WriteLine("1")
        myStream.WriteLine("")

        myStream.Close() : myStream.Dispose()

        ' The merge copies printFieldBook_1.prt and then printFieldBook_2.prt line by line into
        ' printFieldBook.prt. This order puts ADDTABLE ahead of every row it counts.
        myStream = New StreamWriter(ThpTempDir & "\printFieldBook.prt")
        Dim myStream2 As New StreamReader(ThpTempDir & "\printFieldBook_1.prt")
        While Not (myStream2.EndOfStream)
            myStream.WriteLine(myStream2.ReadLine)
        End While

        myStream2.Close() : myStream2.Dispose()
        myStream2 = New StreamReader(ThpTempDir & "\printFieldBook_2.prt")
        While Not (myStream2.EndOfStream)
            myStream.WriteLine(myStream2.ReadLine)
        End While
        myStream2.Close() : myStream2.Dispose()
        myStream.Close() : myStream.Dispose()

        myStream.Close() : myStream.Dispose()
        ' The merged script is handed to ThEditor's ShowEditor. After VisualizzaEditor returns,
        ' Nomereport is read back as a file path, and a report is recorded only when that path is
        ' non-empty and the file exists.
        Dim vPuntatoreEditor As New ThEditor.ShowEditor
        Call vPuntatoreEditor.VisualizzaEditor(ThpTempDir & "\printFieldBook.prt", 2, Nothing, 0, 0)
        ' Any exception while reading or recording the report path is ignored, and the cursor is
        ' still reset below.
        Try
            Dim Fileout As String = vPuntatoreEditor.Nomereport
            vPuntatoreEditor = Nothing
            If Fileout <> "" And System.IO.File.Exists(Fileout) = True Then
                ' InStr returns a nonzero position, treated as True, when the path lies under the
                ' system temp folder, and such files are not recorded. Both sides are lowercased
                ' first, so letter case does not matter.
                If InStr(Fileout.ToLower, System.IO.Path.GetTempPath.ToLower) Then
                    Fileout = ""
                End If
                If Fileout <> "" Then
                    ' ContaReport counts the new entry, and ReDim Preserve grows ListaReport to
                    ' that size while keeping earlier entries.
                    ContaReport += 1
                    ReDim Preserve ListaReport(ContaReport - 1)
                    ' The path is stored with the current work folder removed (found in any case),
                    ' so reports inside it become relative. AllReport keeps the same entries joined
                    ' with "|".
                    ListaReport(ContaReport - 1) = Replace(Fileout, CartellaLavoroAttuale, "", , , CompareMethod.Text)
                    AllReport += ListaReport(ContaReport - 1) & "|"
                End If

            End If
        Catch ex As Exception
        End Try

        vPuntatoreEditor = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills grid rows for one station. Contas is the station's 1-based index into FieldBook and
    ''' ContaP is its number of points. Stations with fewer than two points are skipped entirely,
    ''' and Bianco is not toggled for them. Righe is the 1-based number of the last grid row
    ''' written; when NuovaScriruura is True it comes back advanced by one for each active point.
    ''' </summary>
    Sub ScriveTabellaStazione(ByVal NuovaScriruura As Boolean, ByRef Bianco As Boolean, ByVal Contas As Integer, ByVal ContaP As Integer, ByRef Righe As Integer)
        Dim j As Integer


        If ContaP >= 2 Then

            ' Points with AttivoPunto of -10 or lower get no grid row, matching the threshold used
            ' for printing.
            For j = 1 To ContaP
                If FieldBook(Contas - 1).AttivoPunto(j - 1) > -10 Then
                    ' When NuovaScriruura is False, no row is added and Righe stays unchanged, so
                    ' ScriveInGriglia writes into the existing row number Righe for each active
                    ' point.
                    If NuovaScriruura = True Then
                        DataGridViewMisure.Rows.Add()
                        Righe = Righe + 1
                    End If

                    ScriveInGriglia(Righe, Bianco, _
                                    FieldBook(Contas - 1).NomeStazione, _
                                    FieldBook(Contas - 1).HsStazione, _
                                    FieldBook(Contas - 1).NomePunto(j - 1), _
                                    FieldBook(Contas - 1).HpPunto(j - 1), _
                                    FieldBook(Contas - 1).LOmedia(j - 1), _
                                    FieldBook(Contas - 1).LVmedia(j - 1), _
                                    FieldBook(Contas - 1).DTmedia(j - 1), _
                                    FieldBook(Contas - 1).InfoPunto(j - 1))
                    ' After the cells are written, an AttivoPunto of -1 colours the row with
                    ' coloreErrori and -2 colours it cyan; other active values keep the default
                    ' style. Righe - 1 turns the 1-based count into the grid's 0-based row index.
                    If FieldBook(Contas - 1).AttivoPunto(j - 1) = -1 Then
                        DataGridViewMisure.Rows(Righe - 1).DefaultCellStyle.BackColor = coloreErrori
                    End If
                    If FieldBook(Contas - 1).AttivoPunto(j - 1) = -2 Then
                        DataGridViewMisure.Rows(Righe - 1).DefaultCellStyle.BackColor = Color.Cyan
                    End If

                    ' IndGriglia is grown alongside the grid. Entry Righe - 1 stores the 1-based
                    ' station and point numbers, so a grid row leads back to FieldBook(stazione -
                    ' 1) and its point punto - 1.
                    ReDim Preserve IndGriglia(Righe - 1)
                    IndGriglia(Righe - 1).stazione = Contas
                    IndGriglia(Righe - 1).punto = j
                End If
            Next
            ' Bianco flips once per station, after all its rows are written, so consecutive
            ' stations are passed alternating values of this flag in ScriveInGriglia.
            If Bianco = True Then
                Bianco = False
            Else
                Bianco = True
            End If
            DeselezionaGridMisure()

        End If

    End Sub

End Class
