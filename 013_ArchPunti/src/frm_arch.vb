' Keeps archives of survey points in a SQLite file, one table per archive, and lets the user pick
' an archive, edit its points in a grid, and import, export or map them. Load opens ArchPunti.db
' under ThpResDir and lists its tables. Each change of selection in that list rebuilds the grid
' from the chosen table. Edits go back to the table one row at a time through UpdateRecord, which
' finds the row by the name kept in NomeModif from before the edit. Imports from TAF text, a
' converted .mdb file, a WGS84 tab file or an external position picker create tables or update
' rows, and the grid is then reloaded. The caller reads the result after the form closes: with
' Flag 1 the selected rows are in the file named by FileEsp, and with Flag 2 or 3 one point is in
' cpX, cpY and cpZ.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports System.Data.SQLite
Imports System.IO
Imports System.Text
Imports AppShared

Public Class frm_arch
    ''' <summary>
    ''' Folder that must hold ArchPunti.db, and the Grigliati\grid_it.e08 file passed to the
    ''' external coordinate tool.
    ''' </summary>
    Property ThpResDir As String
    ''' <summary>
    ''' Folder for files exchanged with external tools and with the caller: coordge.tmp,
    ''' archrtaa.tmp, imparch.tmp and elencopf.kml are all read or written here.
    ''' </summary>
    Property ThpTempDir As String
    ''' <summary>
    ''' Set by EsportaPuntiSelezionati to ThpTempDir\imparch.tmp just before the form closes, so it
    ''' names a valid file only after a Flag 1 export.
    ''' </summary>
    Property FileEsp As String
    ''' <summary>
    ''' Read at Load: 1 shows the export-rows button, and 2 or 3 shows the return-coordinates button
    ''' and fills the search box. EsportaCoordinate then reads 2 as plane coordinates and 3 as
    ''' latitude, longitude and qt.
    ''' </summary>
    Property Flag As Short
    ''' <summary>
    ''' Written only by EsportaCoordinate just before the form closes. With Flag 3, cpX and cpY hold
    ''' radians.
    ''' </summary>
    Property cpX As Double
    Property cpY As Double
    Property cpZ As Double
    ''' <summary>
    ''' Copied into the search box at Load for Flag 2 or 3. The search itself runs only when the
    ''' user presses BtnFindPto.
    ''' </summary>
    Property NomePuntoCerca As String
    ''' <summary>
    ''' When True, Load maximizes the window, and frm_arch_Resize then stretches the grid to the new
    ''' size.
    ''' </summary>
    Property TabletMode As Boolean
    ''' <summary>
    ''' Full path of ArchPunti.db, built at Load. The form never creates this file, so when it is
    ''' missing Load stops with a message.
    ''' </summary>
    Private FileMdb As String
    ''' <summary>
    ''' While True, ListTabelle_SelectedIndexChanged returns at once, so clearing and refilling the
    ''' list in CreaListaTabelle does not reload the grid for each passing selection.
    ''' </summary>
    Private NoAgg As Boolean
    ''' <summary>
    ''' Point name as stored in the table before the current change. UpdateRecord uses it in its
    ''' WHERE clause, so CellBeginEdit, CellDoubleClick, CoordByGoogle, BtnImg or BtnMonogr set it
    ''' before any call to UpdateRecord.
    ''' </summary>
    Private NomeModif As String
    ''' <summary>
    ''' One connection shared by all methods. Each method opens it for its own statements and closes
    ''' it again. Opening a SQLiteConnection that is already open throws, so a method must not call
    ''' another while it holds the connection open.
    ''' </summary>
    Private objconn As SQLiteConnection

#Region "Funzioni private"

    ''' <summary>
    ''' Rebuilds the grid columns through PreparaTabellaPunti and then copies every row of the
    ''' table, reading columns by name. Every table shown must therefore have the thirteen columns
    ''' made by CreaNuovoArchivio. Rows appear in the order the table returns them; the automatic
    ''' sort applies only when a header is clicked.
    ''' </summary>
    Private Sub PopolaGrigliaPunti(ByVal Tabella As String)

        Dim nRec As Integer
        Dim Query As String
        Dim cmd As SQLiteCommand

        PreparaTabellaPunti()
        'Apro la connessione al DB
        objconn.Open()
        Dim reader As SQLiteDataReader
        'Creo la stringa di Query dati
        Query = "SELECT * FROM [" & Tabella.Replace("]", "]]") & "]"
        cmd = New SQLiteCommand(Query, objconn)
        reader = cmd.ExecuteReader()
        'Riempio la tabella
        Try
            nRec = 0
            While reader.Read()
                'Inserisco un nuovo record nella griglia
                GridPunti.Rows.Add()
                ' nRec counts the rows added so far, so nRec - 1 is the index of the row Rows.Add
                ' has just created.
                nRec += 1
                ' A NULL column arrives as DBNull and is stored that way in the cell. For this
                ' reason UpdateRecord, the edit handlers and CellDoubleClick test for DBNull.
                GridPunti("nome", nRec - 1).Value = reader("nome")
                GridPunti("cx", nRec - 1).Value = reader("cx")
                GridPunti("cy", nRec - 1).Value = reader("cy")
                GridPunti("cz", nRec - 1).Value = reader("cz")
                GridPunti("lat", nRec - 1).Value = reader("lat")
                GridPunti("longi", nRec - 1).Value = reader("longi")
                GridPunti("qt", nRec - 1).Value = reader("qt")
                GridPunti("datum", nRec - 1).Value = reader("datum")
                GridPunti("descr", nRec - 1).Value = reader("descr")
                GridPunti("nota", nRec - 1).Value = reader("nota")
                GridPunti("prec", nRec - 1).Value = reader("prec")
                GridPunti("imgn", nRec - 1).Value = reader("imgn")
                GridPunti("monogr", nRec - 1).Value = reader("monogr")
            End While

        Catch ex As Exception
            ' Rows read before the error stay in the grid.
            MessageBox.Show(MsgLoader.GetMsg(10575) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            reader.Close()
            objconn.Close()
        End Try

        'Chiudo la connessione al DB
        reader.Close()
        objconn.Close()
        cmd.Dispose()
        ' Pairs with SuspendLayout in PreparaTabellaPunti, so the grid lays itself out once, after
        ' all rows are added.
        GridPunti.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Empties the grid and defines the thirteen columns in a fixed order: nome 0, cx 1, cy 2, cz
    ''' 3, lat 4, longi 5, qt 6, datum 7, descr 8, nota 9, prec 10, imgn 11, monogr 12.
    ''' UpdateRecord, CellBeginEdit, CellEndEdit and CellDoubleClick reach cells by these indexes,
    ''' so a column added or moved here must be matched there. Layout stays suspended until
    ''' PopolaGrigliaPunti resumes it.
    ''' </summary>
    Private Sub PreparaTabellaPunti()

        GridPunti.SuspendLayout()
        GridPunti.Rows.Clear()
        GridPunti.Columns.Clear()
        GridPunti.RowHeadersWidth = 30
        GridPunti.MultiSelect = True
        ' Cell selection with MultiSelect lets the user mark nome cells on several rows.
        ' DeleteRecord, the exports and the row pickers look at which cells are selected, not at
        ' selected rows.
        GridPunti.SelectionMode = DataGridViewSelectionMode.CellSelect
        ' The grid's own new-row and delete-key paths are off, so rows come only from the table
        ' and leave only through DeleteRecord.
        GridPunti.AllowUserToAddRows = False
        GridPunti.AllowUserToDeleteRows = False
        GridPunti.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke

        'Definisco le colonne della griglia
        GridPunti.Columns.Add("nome", MsgLoader.GetMsg(10530))
        GridPunti.Columns("nome").Width = 130
        GridPunti.Columns("nome").SortMode = DataGridViewColumnSortMode.Automatic
        ' 30 matches VARCHAR(30) for nome in CreaNuovoArchivio. SQLite does not enforce VARCHAR
        ' lengths, and these input limits apply only to typing in the grid, not to imported
        ' values.
        DirectCast(GridPunti.Columns("nome"), DataGridViewTextBoxColumn).MaxInputLength = 30
        GridPunti.Columns.Add("cx", MsgLoader.GetMsg(10531))
        GridPunti.Columns("cx").Width = 100
        GridPunti.Columns("cx").SortMode = DataGridViewColumnSortMode.Automatic
        GridPunti.Columns.Add("cy", MsgLoader.GetMsg(10532))
        GridPunti.Columns("cy").Width = 100
        GridPunti.Columns("cy").SortMode = DataGridViewColumnSortMode.Automatic
        GridPunti.Columns.Add("cz", MsgLoader.GetMsg(10533))
        GridPunti.Columns("cz").Width = 100
        GridPunti.Columns("cz").SortMode = DataGridViewColumnSortMode.Automatic
        GridPunti.Columns.Add("lat", MsgLoader.GetMsg(10576))
        GridPunti.Columns("lat").Width = 100
        GridPunti.Columns("lat").SortMode = DataGridViewColumnSortMode.NotSortable
        GridPunti.Columns.Add("longi", MsgLoader.GetMsg(10577))
        GridPunti.Columns("longi").Width = 100
        GridPunti.Columns("longi").SortMode = DataGridViewColumnSortMode.NotSortable
        GridPunti.Columns.Add("qt", MsgLoader.GetMsg(10578))
        GridPunti.Columns("qt").Width = 100
        GridPunti.Columns("qt").SortMode = DataGridViewColumnSortMode.NotSortable
        GridPunti.Columns.Add("datum", MsgLoader.GetMsg(10579))
        GridPunti.Columns("datum").Width = 100
        GridPunti.Columns("datum").SortMode = DataGridViewColumnSortMode.NotSortable
        DirectCast(GridPunti.Columns("datum"), DataGridViewTextBoxColumn).MaxInputLength = 20
        GridPunti.Columns.Add("descr", MsgLoader.GetMsg(10534))
        GridPunti.Columns("descr").Width = 210
        GridPunti.Columns("descr").SortMode = DataGridViewColumnSortMode.NotSortable
        DirectCast(GridPunti.Columns("descr"), DataGridViewTextBoxColumn).MaxInputLength = 40
        GridPunti.Columns.Add("nota", MsgLoader.GetMsg(10580))
        GridPunti.Columns("nota").Width = 210
        GridPunti.Columns("nota").SortMode = DataGridViewColumnSortMode.NotSortable
        DirectCast(GridPunti.Columns("nota"), DataGridViewTextBoxColumn).MaxInputLength = 100
        GridPunti.Columns.Add("prec", MsgLoader.GetMsg(10581))
        GridPunti.Columns("prec").Width = 50
        GridPunti.Columns("prec").SortMode = DataGridViewColumnSortMode.NotSortable
        DirectCast(GridPunti.Columns("prec"), DataGridViewTextBoxColumn).MaxInputLength = 10
        GridPunti.Columns.Add("imgn", MsgLoader.GetMsg(10582))
        GridPunti.Columns("imgn").Width = 100
        GridPunti.Columns("imgn").SortMode = DataGridViewColumnSortMode.NotSortable
        ' imgn and monogr are read-only because BtnImg_Click and BtnMonogr_Click set their paths
        ' through file pickers, and a double click opens the file instead of editing the cell.
        GridPunti.Columns("imgn").ReadOnly = True
        GridPunti.Columns.Add("monogr", MsgLoader.GetMsg(10583))
        GridPunti.Columns("monogr").Width = 100
        GridPunti.Columns("monogr").SortMode = DataGridViewColumnSortMode.NotSortable
        GridPunti.Columns("monogr").ReadOnly = True

        GridPunti.RowHeadersVisible = True

    End Sub

    ''' <summary>
    ''' Inserts a row that holds only nome and leaves the other columns NULL. Because nome is
    ''' UNIQUE, a name already in the table makes ExecuteNonQuery fail; the error is shown and no
    ''' row is added.
    ''' </summary>
    Private Sub AggiungiRecord(ByVal Tabella As String, ByVal NomePto As String)

        Dim sql As String, cmd As SQLiteCommand

        'Apro la connessione al DB
        objconn.Open()
        'Creo il Command di inserimento
        sql = "INSERT INTO [" & Tabella.Replace("]", "]]") & "] (nome) values(@nome)"
        cmd = New SQLiteCommand(sql, objconn)
        cmd.Parameters.AddWithValue("@nome", NomePto)
        'Finalizzo l'inserimento nella tabella
        Try
            cmd.ExecuteNonQuery()
            objconn.Close()
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10584) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objconn.Close()
        End Try
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the table names from the connection schema into ListTabelle. It returns False, after
    ''' showing the error, when the database cannot be opened or read.
    ''' </summary>
    Private Function CreaListaTabelle() As Boolean

        Dim Tbl As DataTable
        Dim i As Integer

        NoAgg = True 'Imposto la variabile booleana per evitare il ripopolamento della griglia
        Tbl = Nothing
        Try
            'Apro la connessione al DB
            objconn.Open()
            'Modo ADO.NET (ADO Style)
            Tbl = objconn.GetSchema("Tables")
            objconn.Close()
            'Popolo la lista dei nomi delle tabelle del DB
            ListTabelle.Items.Clear()
            For i = 0 To Tbl.Rows.Count - 1
                ' Item(2) is the TABLE_NAME column of the Tables schema collection, which comes
                ' after the catalog and schema columns.
                ListTabelle.Items.Add(Tbl.Rows(i).Item(2).ToString())
            Next

        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10585) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

        Tbl.Dispose()
        NoAgg = False
        Return True

    End Function

    ''' <summary>
    ''' Creates a table with the point layout and returns True on success. A name already in use
    ''' makes CREATE TABLE fail, so the function shows a message and returns False, and the imports
    ''' that call it stop before reading their file.
    ''' </summary>
    Private Function CreaNuovoArchivio(ByVal Tabella As String) As Boolean

        Dim sql As String, cmd As SQLiteCommand

        'Creo il Command di creazione della tabella
        sql = _
          "CREATE TABLE [" & Tabella.Replace("]", "]]") & "] ([nome] VARCHAR(30) NOT NULL UNIQUE, " & _
          "[cx] VARCHAR(22), " & _
          "[cy] VARCHAR(22), " & _
          "[cz] VARCHAR(22), " & _
          "[lat] VARCHAR(25), " & _
          "[longi] VARCHAR(25), " & _
          "[qt] VARCHAR(22), " & _
          "[datum] VARCHAR(16), " & _
          "[descr] VARCHAR(200), " & _
          "[nota] VARCHAR(200), " & _
          "[prec] VARCHAR(10), " & _
          "[imgn] TEXT, " & _
          "[monogr] TEXT)"
        cmd = New SQLiteCommand(sql, objconn)
        'Apro la connessione al DB
        Try
            objconn.Open()
            cmd.ExecuteNonQuery()
            objconn.Close()
            ' Assigning to the function name sets the return value; a path that never assigns it
            ' returns False.
            CreaNuovoArchivio = True
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10586) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CreaNuovoArchivio = False
            objconn.Close()
        End Try
        cmd.Dispose()

    End Function

    ''' <summary>
    ''' Has no handler of its own, so an error from Open or from the DROP propagates to
    ''' BtnCancArch_Click.
    ''' </summary>
    Private Sub EliminaArchivio(ByVal NomeTab As String)

        Dim sql As String, cmd As SQLiteCommand

        'Creo il Command di DROP della tabella
        sql = "DROP TABLE [" & NomeTab.Replace("]", "]]") & "]"
        cmd = New SQLiteCommand(sql, objconn)
        'Apro la connessione al DB
        objconn.Open()
        'Finalizzo il DROP della tabella
        cmd.ExecuteNonQuery()
        objconn.Close()
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the twelve non-key cells of grid row r back to the table and sets nome to NomePunto
    ''' on the row whose stored name is NomeModif. For a rename from P1 to P2, CellBeginEdit keeps
    ''' NomeModif = P1 and CellEndEdit passes P2, so the statement sets nome = P2 where nome = P1.
    ''' If P2 already exists, the UNIQUE constraint rejects the change and the message is shown.
    ''' </summary>
    Private Sub UpdateRecord(ByVal NomePunto As String, ByVal r As Integer)

        Dim sql As String
        ' strRec runs from 0 to 12 and index 0 stays unused, so strRec(i) lines up with grid
        ' column i, from cx at 1 to monogr at 12.
        Dim Tabella, strCommon, strRec(12) As String
        Dim i As Short

        'Esco con tabella non definita
        If NomeModif.Trim = "" Then Exit Sub
        'Apro la connessione al DB
        Tabella = ListTabelle.Text
        ' The archive updated is the one selected in ListTabelle, which is the table the grid was
        ' filled from.
        If Tabella.Trim = "" Then Exit Sub
        'Definisco il record
        For i = 1 To 12
            ' DBNull cells are written as empty strings, so saving a row turns its NULL columns
            ' into "".
            If Not IsDBNull(GridPunti(i, r).Value) Then
                strRec(i) = GridPunti(i, r).Value.ToString
            Else
                strRec(i) = ""
            End If
        Next
        'Definisco il comando Update
        sql = "UPDATE [" & Tabella.Replace("]", "]]") & "] SET nome=@nome1, cx=@cx1, cy=@cy1, cz=@cz1, " & _
            "lat=@lat1, longi=@longi1, qt=@qt1, datum=@datum1, descr=@descr1, " & _
            "nota=@nota1, prec=@prec1, imgn=@imgn1, monogr=@monogr1 WHERE nome=@nomemodif"
        Try
            'Aggiorno il campo
            Using comm As New SQLiteCommand(sql, objconn)
                comm.CommandType = Data.CommandType.Text
                comm.Parameters.AddWithValue("@nome1", NomePunto)
                comm.Parameters.AddWithValue("@cx1", strRec(1))
                comm.Parameters.AddWithValue("@cy1", strRec(2))
                comm.Parameters.AddWithValue("@cz1", strRec(3))
                comm.Parameters.AddWithValue("@lat1", strRec(4))
                comm.Parameters.AddWithValue("@longi1", strRec(5))
                comm.Parameters.AddWithValue("@qt1", strRec(6))
                comm.Parameters.AddWithValue("@datum1", strRec(7))
                comm.Parameters.AddWithValue("@descr1", strRec(8))
                comm.Parameters.AddWithValue("@nota1", strRec(9))
                comm.Parameters.AddWithValue("@prec1", strRec(10))
                comm.Parameters.AddWithValue("@imgn1", strRec(11))
                comm.Parameters.AddWithValue("@monogr1", strRec(12))
                comm.Parameters.AddWithValue("@nomemodif", NomeModif)
                objconn.Open()
                comm.ExecuteNonQuery()
                objconn.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10587) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objconn.Close()
            Exit Sub
        End Try

    End Sub

    Private Sub DeleteRecord()

        Dim NomePto, Tabella, strCmd As String
        Dim r, nsel As Short
        Dim i As Boolean = True
        Dim comm As SQLiteCommand
        Dim NomiSel As New List(Of Object)

        Tabella = ListTabelle.Text
        If Tabella.Trim = "" Then Exit Sub
        nsel = 0
        'Creo la stringa di cancellazione
        strCmd = "DELETE FROM [" & Tabella.Replace("]", "]]") & "] WHERE "
        With GridPunti
            For r = 1 To GridPunti.RowCount
                ' A selected cell in any other column does not mark its row for deletion.
                If .Item("nome", r - 1).Selected And i Then
                    strCmd = strCmd & "nome=@nome" & nsel & " OR "
                    NomiSel.Add(GridPunti.Item("nome", r - 1).Value)
                    nsel += 1
                End If
            Next
        End With
        ' With no selected nome cell the statement would end in WHERE, so the method leaves before
        ' running it.
        If nsel = 0 Then Exit Sub
        strCmd = strCmd.Substring(0, strCmd.LastIndexOf(" OR "))
        'Apro la connessione al DB e Cancello i record
        objconn.Open()
        comm = New SQLiteCommand(strCmd, objconn)
        For r = 0 To nsel - 1
            comm.Parameters.AddWithValue("@nome" & r, NomiSel(r))
        Next
        Try
            comm.ExecuteNonQuery()
            objconn.Close()
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10588) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objconn.Close()
        End Try
        comm.Dispose()
        ' The reload shows the table as it stands after the delete, whether the delete worked or
        ' not.
        PopolaGrigliaPunti(Tabella)

    End Sub

    ''' <summary>
    ''' Imports a fixed-column TAF text file into a new table named NomeArch, keeping only lines
    ''' whose first four characters equal NomeArch. Each kept line becomes one row. A failing
    ''' INSERT, such as a repeated point name, shows a message and the loop goes on with the next
    ''' line. Mid$ counts from 1 and returns an empty string past the end of a short line; the
    ''' defaults below turn those empty fields into 0, 50 or nn.
    ''' </summary>
    Private Sub CaricaArchivioTAF(ByVal NomeArch As String, ByVal FileTAF As String)

        Dim sql As String
        Dim comm As SQLiteCommand
        Dim Code, NomePto, CodeArch, CodePF, Desc, comma0, Cx, Cy, Cz, tmp As String
        Dim Prec, Qt, Cst, Nota As String

        'Creo la tabella
        If Not CreaNuovoArchivio(NomeArch) Then Exit Sub
        'Apro la connessione al DB
        objconn.Open()
        sql = ""
        comm = New SQLiteCommand(sql, objconn)
        'Apro il file TAF
        Dim sr As StreamReader = New StreamReader(FileTAF, Encoding.Default)
        Try
            While Not sr.EndOfStream
                'Leggo la riga del TAF
                tmp = sr.ReadLine()
                'Leggo il codice archivio
                CodeArch = Trim(Mid$(tmp, 1, 4))
                ' Lines for other codes in the same file are skipped.
                If CodeArch = NomeArch Then
                    CodeArch = NomeArch
                    comma0 = Trim(Mid$(tmp, 5, 1))
                    'Leggo il codice punto
                    NomePto = Trim(Mid$(tmp, 6, 6))
                    'Leggo il codice coordinata e compongo il codice del punto
                    Cst = Trim(Mid$(tmp, 12, 1))
                    If Cst = "" Then Cst = "0"
                    CodePF = Trim(Mid$(tmp, 14, 4))
                    ' A one-character code gets a leading zero, so 5 becomes 05.
                    If Len(CodePF) = 1 Then CodePF = "0" & CodePF
                    Code = "PF" & CodePF & "/"
                    ' The point number is padded to three characters and the coordinate code is
                    ' appended, so number 7 with a blank code (made 0) gives 0070. Four-digit
                    ' numbers that start with 10, 11 or 12 become A, B or C followed by their last
                    ' two digits and the code, so 1234 gives C34 plus the code.
                    If Len(NomePto) = 1 Then
                        NomePto = "00" & NomePto & Cst
                    ElseIf Len(NomePto) = 2 Then
                        NomePto = "0" & NomePto & Cst
                    ElseIf Len(NomePto) = 3 Then
                        NomePto = NomePto & Cst
                    ElseIf Len(NomePto) = 4 Then
                        If NomePto.StartsWith("10") Then NomePto = "A" & Mid$(NomePto, 3) & Cst
                        If NomePto.StartsWith("11") Then NomePto = "B" & Mid$(NomePto, 3) & Cst
                        If NomePto.StartsWith("12") Then NomePto = "C" & Mid$(NomePto, 3) & Cst
                    End If
                    ' Example: archive code A123, character 5 equal to B, point 7, a blank column
                    ' 12 and code 5 give PF05/0070/A123B.
                    Code = Code & NomePto & "/" & CodeArch & comma0
                    Code = UCase(Code)
                    'Leggo la descrizione
                    Desc = Trim(Mid$(tmp, 30, 71))
                    'Leggo le min/max altimetriche
                    Qt = Trim(Mid$(tmp, 165, 71))
                    'Accorpo le min/max altimetriche alla descrizione
                    If Qt <> "" Then Desc += ";" & "altimetrico = " & Qt
                    If Desc = "" Then Desc = "nn"
                    'Leggo la coordinata y maledettamente alterata
                    Cy = Trim(Mid$(tmp, 102, 13))
                    'Leggo la coordinata x maledettamente alterata
                    Cx = Trim(Mid$(tmp, 115, 13))
                    'Leggo la coordinata z altrettanto maledettamente alterata
                    Cz = Trim(Mid$(tmp, 245))
                    'Leggo la precisione
                    Prec = Trim(Mid$(tmp, 128, 2))
                    'Leggo la particella
                    Nota = Trim(Mid$(tmp, 19, 6))
                    If Cx = "" Then Cx = "0"
                    If Cy = "" Then Cy = "0"
                    If Cz = "" Then Cz = "0"
                    ' An empty precision becomes 50, as an empty description became nn above.
                    If Prec = "" Then Prec = "50"
                    Nota = "Particella : " & Nota
                    ' Single quotes in the description become spaces. The value is still passed as
                    ' a parameter.
                    Desc = Desc.Replace("'", " ")
                    If Code <> "" Then
                        sql = "INSERT INTO [" & NomeArch.Replace("]", "]]") & "] (nome,cx,cy,cz,descr,nota,prec) values(@nome,@cx,@cy,@cz,@descr,@nota,@prec)"
                        comm = New SQLiteCommand(sql, objconn)
                        comm.Parameters.AddWithValue("@nome", Code)
                        comm.Parameters.AddWithValue("@cx", Cx)
                        comm.Parameters.AddWithValue("@cy", Cy)
                        comm.Parameters.AddWithValue("@cz", Cz)
                        comm.Parameters.AddWithValue("@descr", Desc)
                        comm.Parameters.AddWithValue("@nota", Nota)
                        comm.Parameters.AddWithValue("@prec", Prec)
                        Try
                            comm.ExecuteNonQuery()
                        Catch ex As Exception
                            MessageBox.Show(MsgLoader.GetMsg(10584) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Try
                    End If
                End If
            End While

            'Chiudo la connessione al DB
            objconn.Close()
            comm.Dispose()

        Finally
            If Not sr Is Nothing Then sr.Dispose()
        End Try

        'Aggiorno la lista delle tabelle e seleziono l'archivio importato
        ListTabelle.Items.Add(NomeArch)
        ' Selecting the new table fires SelectedIndexChanged, which fills the grid from it while
        ' NoAgg is False.
        ListTabelle.SelectedIndex = ListTabelle.Items.Count - 1
        TxtNomeArch.Text = ""

    End Sub

    ''' <summary>
    ''' Lets an external program pick a position for the first row with a selected nome, lat, longi
    ''' or qt cell. It runs ge_exe.exe with " 1", the grid file and the output path joined by ~, and
    ''' waits for it to end. It then reads three lines from coordge.tmp: latitude and longitude in
    ''' radians, then height. The row gets DMS strings, the height with a dot and datum WGS84, and
    ''' is saved through UpdateRecord.
    ''' </summary>
    Private Sub CoordByGoogle()

        Dim r, i As Integer, t As String
        Dim Lat, Lon, Qt As Double
        Dim FileGrid As String

        r = -1
        For i = 1 To GridPunti.RowCount
            If GridPunti.Item("nome", i - 1).Selected Or _
                GridPunti.Item("lat", i - 1).Selected Or _
                GridPunti.Item("longi", i - 1).Selected Or _
                GridPunti.Item("qt", i - 1).Selected Then
                r = i - 1
                Exit For
            End If
        Next
        If r < 0 Then Exit Sub
        'Chiamo Coordge
        FileGrid = ThpResDir & "\Grigliati\grid_it.e08"
        Try
            Dim procGOOGLE_RA As Process = New Process()
            procGOOGLE_RA.StartInfo.FileName = "ge_exe.exe"
            procGOOGLE_RA.StartInfo.UseShellExecute = True
            procGOOGLE_RA.StartInfo.Arguments = " 1" & "~" & FileGrid & "~" & ThpTempDir & "\coordge.tmp"
            procGOOGLE_RA.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            procGOOGLE_RA.Start()
            ' WaitForExit blocks the form until the program closes, so coordge.tmp is complete
            ' when it is read.
            procGOOGLE_RA.WaitForExit()
            procGOOGLE_RA.Dispose()
            If File.Exists(ThpTempDir & "\coordge.tmp") Then
                Dim sr As StreamReader = New StreamReader(ThpTempDir & "\coordge.tmp", Encoding.Default)
                Try
                    ' Val reads a number up to the first character it cannot use and always takes
                    ' the dot as the decimal mark, so an unreadable line gives 0.
                    Lat = Val(sr.ReadLine)
                    Lon = Val(sr.ReadLine)
                    Qt = Val(sr.ReadLine)
                    sr.Close()
                    GridPunti("lat", r).Value = RadToDeg(Lat, True)
                    GridPunti("longi", r).Value = RadToDeg(Lon, True)
                    ' Replace keeps the height written with a dot under a decimal-comma locale, as
                    ' MyOutFormat does for the angles.
                    GridPunti("qt", r).Value = Qt.ToString.Trim.Replace(",", ".")
                    GridPunti("datum", r).Value = "WGS84"
                    t = GridPunti("nome", r).Value
                    ' NomeModif is set to the current name, so the WHERE in UpdateRecord finds the
                    ' row and the name stays the same.
                    NomeModif = t
                    UpdateRecord(t, r)
                Finally
                    If Not sr Is Nothing Then sr.Dispose()
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10589) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Try
            ' Brings to the front the window whose title is message 425. If no such window exists,
            ' the error is ignored.
            AppActivate(MsgLoader.GetMsg(425))
        Catch ex As Exception
            ' Do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Writes nome, cx, cy, cz and descr of each row with a selected nome cell to
    ''' ThpTempDir\imparch.tmp, one line per row, and closes the form so the caller can read
    ''' FileEsp. A selection made only of cells in other columns passes the check below but writes
    ''' an empty file, and the form still closes.
    ''' </summary>
    Private Sub EsportaPuntiSelezionati()

        Dim r, i As Integer
        Dim szOut, szSep As String

        If GridPunti.SelectedCells.Count = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(10590), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        FileEsp = ThpTempDir & "\imparch.tmp"
        ' Row P1 with cx 10, cy 20, cz 5 and descr Pillar is written as P1, 10, 20, 5 and Pillar
        ' joined by Chr(1).
        szSep = Chr(1)
        If File.Exists(FileEsp) Then File.Delete(FileEsp)
        Dim sw As StreamWriter = New StreamWriter(FileEsp, False, Encoding.Default)
        Try
            For r = 1 To GridPunti.RowCount
                If GridPunti.Item("nome", r - 1).Selected Then
                    szOut = GridPunti.Item("nome", r - 1).Value & szSep
                    szOut = szOut & GridPunti.Item("cx", r - 1).Value & szSep
                    szOut = szOut & GridPunti.Item("cy", r - 1).Value & szSep
                    szOut = szOut & GridPunti.Item("cz", r - 1).Value & szSep
                    szOut = szOut & GridPunti.Item("descr", r - 1).Value
                    sw.WriteLine(szOut)
                End If
            Next
            sw.Close()
        Finally
            If Not sw Is Nothing Then sw.Dispose()
        End Try
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns one point through cpX, cpY and cpZ from the first row with a selected nome, cx, cy
    ''' or cz cell, then closes the form. Flag 2 returns plane coordinates. Flag 3 returns latitude
    ''' and longitude in radians and qt as the height. A value not stored (DBNull) is read as empty,
    ''' so it gives 0.
    ''' </summary>
    Private Sub EsportaCoordinate()

        Dim r As Short

        For r = 1 To GridPunti.RowCount
            If GridPunti.Item("nome", r - 1).Selected Or _
                GridPunti.Item("cx", r - 1).Selected Or _
                GridPunti.Item("cy", r - 1).Selected Or _
                GridPunti.Item("cz", r - 1).Selected Then
                ' Any other Flag value leaves cpX, cpY and cpZ unchanged but still closes the
                ' form.
                If Flag = 2 Then
                    cpX = Val(GridPunti.Item("cx", r - 1).Value.ToString)
                    cpY = Val(GridPunti.Item("cy", r - 1).Value.ToString)
                    cpZ = Val(GridPunti.Item("cz", r - 1).Value.ToString)
                ElseIf Flag = 3 Then
                    cpX = DegToRad(GridPunti.Item("lat", r - 1).Value.ToString)
                    cpY = DegToRad(GridPunti.Item("longi", r - 1).Value.ToString)
                    cpZ = Val(GridPunti.Item("qt", r - 1).Value.ToString)
                End If
                Me.Close()
                Exit Sub
            End If
        Next
        ' Reached only when no row has any of the four cells selected. The form stays open.
        MessageBox.Show(MsgLoader.GetMsg(10591), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    ''' <summary>
    ''' Selects the nome cell of the first row whose name equals the search text, ignoring case, and
    ''' scrolls to that row. Spaces around the typed text are ignored, but spaces stored in a name
    ''' are not. With no match, a message appears and nothing is left selected.
    ''' </summary>
    Private Sub CercaPunto()

        Dim r As Integer

        GridPunti.ClearSelection()
        For r = 1 To GridPunti.RowCount
            If GridPunti.Item("nome", r - 1).Value.ToString.ToUpper = TxtFindPto.Text.Trim.ToUpper Then
                GridPunti.Item("nome", r - 1).Selected = True
                ' Scrolls so the found row is the first one displayed.
                GridPunti.FirstDisplayedScrollingRowIndex = r - 1
                Exit Sub
            End If
        Next
        MessageBox.Show(MsgLoader.GetMsg(10592), MsgLoader.GetMsg(10593), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    ''' <summary>
    ''' Adds WGS84 latitude and longitude from a tab-separated file to points that already exist. A
    ''' line is used only if estrai returns at least 3 and its first field is longer than 14
    ''' characters. This skips a header and short lines.
    ''' </summary>
    Private Sub AggiungiLatLon(ByVal FileGPS As String, ByVal Tabella As String)

        Dim Dati, sql As String, Lat, Lon As Double

        Dim sr As StreamReader = New StreamReader(FileGPS, Encoding.Default)
        Try
            'Apro la connessione al DB
            objconn.Open()
            Do While Not sr.EndOfStream
                ' input the file to a string variable
                Dati = sr.ReadLine()
                'Se non è il record di testata e se ci sono dati validi interpreto la stringa
                If estrai(vbTab, Dati) >= 3 And StrEstr(0).Length > 14 Then
                    ' Only the first 14 characters, trimmed, are used as the point name and
                    ' matched exactly against nome.
                    StrEstr(0) = StrEstr(0).Substring(0, 14).Trim
                    'Interrogo l'archivio e aggiungo Lat Long
                    If StrEstr(0).IndexOf(Tabella) >= 0 Then
                        ' Field 2 holds latitude and field 1 longitude, in decimal degrees, and a
                        ' comma decimal is turned into a dot for Val. For example, 12.5 degrees
                        ' becomes 0.218166 rad, and RadToDeg then writes 12° 30' 00.000000".
                        Lat = (Val(StrEstr(2).Replace(",", ".")) * Math.PI) / 180
                        Lon = (Val(StrEstr(1).Replace(",", ".")) * Math.PI) / 180
                        'Definisco il comando Update
                        sql = "UPDATE [" & Tabella.Replace("]", "]]") & "] SET lat=@lat1, longi=@longi1, qt=@qt1, datum=@datum1 WHERE nome=@nomemodif"
                        'Aggiorno il campo
                        Using comm As New SQLiteCommand(sql, objconn)
                            comm.CommandType = Data.CommandType.Text
                            comm.Parameters.AddWithValue("@lat1", RadToDeg(Lat, True))
                            comm.Parameters.AddWithValue("@longi1", RadToDeg(Lon, True))
                            ' Every matched row gets height 0.00 and datum WGS84, replacing any
                            ' earlier values.
                            comm.Parameters.AddWithValue("@qt1", "0.00")
                            comm.Parameters.AddWithValue("@datum1", "WGS84")
                            comm.Parameters.AddWithValue("@nomemodif", StrEstr(0))
                            ' A name not in the table updates no row and raises no error.
                            comm.ExecuteNonQuery()
                        End Using
                    End If
                End If
            Loop
            objconn.Close()

        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10587) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            objconn.Close()
            sr.Close()
            sr.Dispose()
            Exit Sub
        Finally
            If Not sr Is Nothing Then sr.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns an angle in radians into degrees, minutes and seconds, with minutes and seconds of two
    ''' digits. Trace for 0.5 rad: this is 28.6478898 degrees, so Gra is 28, minutes 38.873385 give
    ''' Min 38, and the seconds are 52.403123. With BigPrec the fraction 403123 is kept, giving 28°
    ''' 38' 52.403123". Without BigPrec the seconds are rounded to whole numbers, giving 28° 38'
    ''' 52". The sign is removed first and put back on the degrees.
    ''' </summary>
    Private Function RadToDeg(ByVal AngRad As Double, ByVal BigPrec As Boolean) As String

        Dim Prim, Seg As String
        Dim Gra, Min As Short
        Dim Sec As Double
        Dim fracSec As Single
        Dim SegFrac As String
        Dim NegAng As Boolean

        If AngRad < 0 Then
            NegAng = True
            AngRad *= -1
        End If
        AngRad = AngRad * 180 / Math.PI
        ' The angle is already positive here, so Int gives its whole part, which is stored in the
        ' Short.
        Gra = Int(AngRad)
        Dim MinDec = (AngRad - Gra) * 60
        Min = Int(MinDec)
        Sec = (MinDec - Min) * 60
        If BigPrec Then
            ' Rounded first to the six digits shown, so 44.9999999 becomes 45 and not 44.
            Sec = Math.Round(Sec, 6)
            fracSec = Sec - Int(Sec)
            ' The format yields 0.dddddd. Substring(2) keeps only the six fraction digits, so
            ' fracSec must stay below 1. The Replace inside MyOutFormat keeps the separator a dot
            ' under a decimal-comma locale.
            SegFrac = MyOutFormat(fracSec, "0.000000", 0)
            SegFrac = SegFrac.Substring(2)
            Sec = Int(Sec)
        Else
            SegFrac = ""
            ' CInt rounds to the nearest whole second and sends halves to the even number, so 59.5
            ' becomes 60 and is carried below.
            Sec = CInt(Sec)
        End If
        ' The rounded seconds can reach 60. This carries them into the minutes, and those into
        ' the degrees.
        If Sec >= 60 Then
            Min += 1
            Sec -= 60
        End If
        If Min >= 60 Then
            Gra += 1
            Min -= 60
        End If
        Prim = Min.ToString.Trim
        Seg = Sec.ToString.Trim
        If Prim.Length = 1 Then Prim = "0" & Prim
        If Seg.Length = 1 Then Seg = "0" & Seg
        If BigPrec Then Seg = Seg & "." & SegFrac
        If NegAng Then Gra = Gra * (-1)
        Return Gra.ToString.Trim & "° " & _
            Prim & "' " & Seg & """"

    End Function

    ''' <summary>
    ''' Reads a DMS string of the kind RadToDeg writes and returns radians, or 0 when estrai does
    ''' not return 3. 28° 38' 52.403123" becomes 28| 38| 52.403123, and (28 + 38/60 +
    ''' 52.403123/3600) / (180/π) = 0.5. A leading minus makes the result negative; a minus anywhere
    ''' else is simply removed.
    ''' </summary>
    Private Function DegToRad(ByVal StriAng As String) As Double

        Dim Gra As Short
        Dim Min, Sec As Double
        Dim NegAng As Boolean

        NegAng = False
        If StriAng.StartsWith("-") Then NegAng = True
        StriAng = StriAng.Replace("°", "|").Replace("'", "|").Replace("""", "").Replace("-", "").Replace(",", ".").Trim
        If estrai("|", StriAng) = 3 Then
            ' CInt rounds, so the degrees count as whole numbers. Minutes and seconds may have
            ' decimals and go through Val, which needs the dot set by the Replace above.
            Gra = CInt(StrEstr(0).Trim)
            Min = Val(StrEstr(1).Trim)
            Sec = Val(StrEstr(2).Trim)
            Min = Min / 60
            Sec = Sec / 3600
            DegToRad = (Gra + Min + Sec) / (180 / Math.PI)
            If NegAng Then DegToRad = DegToRad * (-1)
        Else
            DegToRad = 0
        End If

    End Function

    ''' <summary>
    ''' Formats MyValue with a VB Format pattern, turns any comma into a dot, and pads on the right
    ''' with spaces up to Campo characters when Campo is not 0 and the text is shorter.
    ''' MyOutFormat(0.403123, "0.000000", 0) gives 0.403123; with Campo 10 it gives 0.403123
    ''' followed by two spaces. A longer result is left whole.
    ''' </summary>
    Private Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String

        Dim strOutput As String

        strOutput = Format(MyValue, MyDecimal).Replace(",", ".")
        If Campo <> 0 AndAlso strOutput.Length < Campo Then strOutput = strOutput & Space(Campo - strOutput.Length)
        Return (strOutput)

    End Function

    ''' <summary>
    ''' Runs ImpTafRTAA.exe with " 1", the chosen file, the code and the output path joined by ~,
    ''' and waits for it to end. If archrtaa.tmp then exists, it is imported into a table named RTAA
    ''' plus the code, so code 123 gives RTAA123. An error starting the program is shown, and the
    ''' main window is brought back as in CoordByGoogle.
    ''' </summary>
    Private Sub LeggeTAF_PregeoRTAA(ByVal CodeCom As String, ByVal FileTAF_RTAA As String)

        Try
            Dim procTAF_RTAA As Process = New Process()
            procTAF_RTAA.StartInfo.FileName = "ImpTafRTAA.exe"
            procTAF_RTAA.StartInfo.UseShellExecute = True
            procTAF_RTAA.StartInfo.Arguments = " 1" & "~" & FileTAF_RTAA & "~" & CodeCom & "~" & ThpTempDir & "\archrtaa.tmp"
            procTAF_RTAA.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            procTAF_RTAA.Start()
            procTAF_RTAA.WaitForExit()
            procTAF_RTAA.Dispose()
            If File.Exists(ThpTempDir & "\archrtaa.tmp") Then
                CodeCom = "RTAA" & CodeCom
                ImportaTAF_PregeoRTAA(CodeCom, ThpTempDir & "\archrtaa.tmp")
            End If
        Catch ex As Exception
            MessageBox.Show(MsgLoader.GetMsg(10594) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Try
            AppActivate(MsgLoader.GetMsg(425))
        Catch ex As Exception
            ' Do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Creates table NomeArch and adds one row for each line of a semicolon-separated file whose
    ''' first field is not empty. Fields map as 0 nome, 1 nota, 2 cx, 3 cy, 4 cz, 7 qt, 8 descr and
    ''' 9 prec; fields 5 and 6 are not stored. As in CaricaArchivioTAF, a failing INSERT shows a
    ''' message and the next line is still read, and the new table is then added to ListTabelle and
    ''' selected.
    ''' </summary>
    Private Sub ImportaTAF_PregeoRTAA(ByVal NomeArch As String, ByVal FileDati As String)

        Dim sql, Dati As String
        Dim comm As SQLiteCommand

        'Creo la tabella
        If Not CreaNuovoArchivio(NomeArch) Then Exit Sub
        'Apro la connessione al DB
        objconn.Open()
        sql = ""
        comm = New SQLiteCommand(sql, objconn)
        'Apro il file dei dati
        Dim sr As StreamReader = New StreamReader(FileDati, Encoding.Default)
        Try
            While Not sr.EndOfStream
                Dati = sr.ReadLine()
                'Estraggo i dati
                estrai(";", Dati)
                If StrEstr(0) <> "" Then
                    sql = "INSERT INTO [" & NomeArch.Replace("]", "]]") & "] (nome,cx,cy,cz,descr,nota,prec,qt) " & _
                        "values(@nome,@cx,@cy,@cz,@descr,@nota,@prec,@qt)"
                    comm = New SQLiteCommand(sql, objconn)
                    comm.Parameters.AddWithValue("@nome", StrEstr(0))
                    comm.Parameters.AddWithValue("@cx", StrEstr(2))
                    comm.Parameters.AddWithValue("@cy", StrEstr(3))
                    comm.Parameters.AddWithValue("@cz", StrEstr(4))
                    comm.Parameters.AddWithValue("@descr", StrEstr(8))
                    comm.Parameters.AddWithValue("@nota", StrEstr(1))
                    comm.Parameters.AddWithValue("@prec", StrEstr(9))
                    comm.Parameters.AddWithValue("@qt", StrEstr(7))
                    Try
                        comm.ExecuteNonQuery()
                    Catch ex As Exception
                        MessageBox.Show(MsgLoader.GetMsg(10584) & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            End While
            objconn.Close()
            comm.Dispose()
        Finally
            If Not sr Is Nothing Then sr.Dispose()
        End Try

        'Aggiorno la lista delle tabelle e seleziono l'archivio importato
        ListTabelle.Items.Add(NomeArch)
        ListTabelle.SelectedIndex = ListTabelle.Items.Count - 1
        TxtNomeArch.Text = ""

    End Sub

    ''' <summary>
    ''' Writes the grid's points with readable, nonzero latitude and longitude to
    ''' ThpTempDir\elencopf.kml as KML 2.2, overwriting any earlier file, and opens it with the
    ''' program the system associates with .kml files. The document name is Elenco PF followed by
    ''' the selected archive.
    ''' </summary>
    Private Sub CreaFileKML()

        Dim KMLFile As String = Path.Combine(ThpTempDir, "elencopf.kml")
        Using Writer As New StreamWriter(KMLFile, False, Encoding.UTF8)
            'Scrivo l'intestazione
            Writer.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
            Writer.WriteLine("<kml xmlns=""http://www.opengis.net/kml/2.2"">")
            'Apro il documento KML
            Writer.WriteLine("<Document>")
            Writer.WriteLine("<name>" & "Elenco PF " + ListTabelle.Text & "</name>")
            ScriviStiliKML(Writer)
            'Inserisco le coordinate nei placemark
            InsertCoordPF(Writer)
            'Chiudo il documento KML
            Writer.WriteLine("</Document>")
            Writer.WriteLine("</kml>")
            Writer.Close()
        End Using
        'Visualizzo con GoogleEarth
        Try
            Process.Start(KMLFile)
        Catch ex As Exception
            ' Nessun programma associato ai file .kml: il file resta nella cartella temporanea
            MessageBox.Show(KMLFile & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub ScriviStiliKML(ByVal Writer As StreamWriter)

    End Sub

    ''' <summary>
    ''' Writes one Placemark for each grid row whose lat and longi both parse to nonzero angles, so
    ''' rows where either is empty, unreadable or 0 are left out. Rows with nome, lat, longi or qt
    ''' selected get style icona_pf, and the others get icona_punto. Coordinates go in KML order
    ''' (longitude, latitude, altitude) in decimal degrees, so 45° 30' 00.000000" is written as
    ''' 45.5.
    ''' </summary>
    Private Sub InsertCoordPF(ByVal Writer As StreamWriter)

        Dim r As Short
        Dim Lat, Lon As Double

        For r = 1 To GridPunti.RowCount
            ' IsNothing here tests the cell objects, which exist for every column of a row. Empty
            ' values are caught by the zero test below.
            If Not IsNothing(GridPunti.Item("lat", r - 1)) And Not IsNothing(GridPunti.Item("longi", r - 1)) Then
                Lat = DegToRad(GridPunti.Item("lat", r - 1).Value.ToString.Trim)
                Lon = DegToRad(GridPunti.Item("longi", r - 1).Value.ToString.Trim)
                If Lat <> 0 And Lon <> 0 Then
                    Writer.WriteLine("  <Placemark>")
                    Writer.WriteLine("    <name>" & GridPunti.Item("nome", r - 1).Value.ToString & "</name>")
                    If GridPunti.Item("nome", r - 1).Selected Or GridPunti.Item("lat", r - 1).Selected Or GridPunti.Item("longi", r - 1).Selected Or GridPunti.Item("qt", r - 1).Selected Then
                        Writer.WriteLine("    <styleUrl>icona_pf</styleUrl>")
                    Else
                        Writer.WriteLine("    <styleUrl>icona_punto</styleUrl>")
                    End If
                    If Not IsNothing(GridPunti.Item("descr", r - 1)) Then
                        Writer.WriteLine("    <description>" & GridPunti.Item("descr", r - 1).Value.ToString & "</description>")
                    Else
                        Writer.WriteLine("    <description>Punto fiduciale</description>")
                    End If
                    Writer.WriteLine("     <Point>")
                    Writer.WriteLine("       <altitudeMode>clampToGround</altitudeMode>")
                    ' ToString uses the current culture, so Replace keeps a dot decimal under a
                    ' decimal-comma locale. Altitude is always 0.00, with clampToGround.
                    Writer.WriteLine("      <coordinates>" & (Lon * 180 / Math.PI).ToString.Trim.Replace(",", ".") & "," & (Lat * 180 / Math.PI).ToString.Trim.Replace(",", ".") & ",0.00" & "</coordinates>")
                    Writer.WriteLine("    </Point>")
                    Writer.WriteLine("  </Placemark>")
                End If
            End If
        Next

    End Sub

#End Region

#Region "Eventi Form"

    ''' <summary>
    ''' Sets the captions, shows the buttons that match Flag, lists the tables and fills the grid
    ''' from the first one. When ArchPunti.db is missing, it returns before objconn is created, so
    ''' no table is listed and the grid stays empty.
    ''' </summary>
    Private Sub frm_arch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim NomeTab, ConnStr As String

        ApplicaMessaggi()
        If TabletMode Then
            Me.WindowState = FormWindowState.Maximized
        End If
        FileMdb = Path.Combine(ThpResDir, "ArchPunti.db")
        If Not File.Exists(FileMdb) Then
            MessageBox.Show(MsgLoader.GetMsg(10595), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Select Case Flag
            Case 1
                BtnEspSel.Visible = True
            Case 2, 3
                BtnEspCoord.Visible = True
                TxtFindPto.Text = NomePuntoCerca
        End Select
        'Stringa di connessione al DB
        ConnStr = "Data Source=" & FileMdb & ";Version=3;"
        objconn = New SQLiteConnection(ConnStr)
        'Apro la connessione al DB e popolo la lista delle tabelle
        If CreaListaTabelle() Then
            'Seleziono il primo archivio e popolo la griglia dei punti
            If ListTabelle.Items.Count > 0 Then
                ' Setting the index also fires ListTabelle_SelectedIndexChanged, because
                ' CreaListaTabelle has set NoAgg back to False.
                ListTabelle.SelectedIndex = 0
                NomeTab = ListTabelle.Text
                If NomeTab.Trim <> "" Then PopolaGrigliaPunti(NomeTab)
            Else
                ' With no tables the grid still gets its columns, so the later handlers find the
                ' column indexes they rely on.
                PreparaTabellaPunti()
            End If
        End If
        'Definisco i tooltip
        ImpostaToolTips()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Keeps the grid filling the client area, with equal margins left and right and a strip below
    ''' it for the buttons. For a client area 800 wide with the grid at Left 10, the grid becomes
    ''' 780 wide. BtnClose sits at its right edge and BtnEspSel just to its left; BtnEspCoord takes
    ''' the same spot, since Load shows one or the other by Flag.
    ''' </summary>
    Private Sub frm_arch_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        With LabelTit1
            .Width = Me.ClientRectangle.Width - .Left * (2)
        End With
        With LabelTit2
            .Width = LabelTit1.Width
        End With

        With GridPunti
            .Width = Me.ClientRectangle.Width - .Left * (2)
            .Height = Me.ClientRectangle.Height - .Top - BtnClose.Height - 8
        End With
        With BtnClose
            .Left = GridPunti.Left + GridPunti.Width - BtnClose.Width - 2
            .Top = GridPunti.Top + GridPunti.Height + 4
        End With
        With BtnEspSel
            .Top = BtnClose.Top
            .Left = BtnClose.Left - BtnEspSel.Width - 4
        End With
        With BtnEspCoord
            .Location = BtnEspSel.Location
        End With
        With TxtFindPto
            .Top = GridPunti.Top + GridPunti.Height + 16
        End With
        With BtnFindPto
            .Top = GridPunti.Top + GridPunti.Height + 12
        End With
        With lblInfo
            .Top = BtnFindPto.Top + 4
            .Left = BtnFindPto.Left + BtnFindPto.Width + 30
        End With

    End Sub

#End Region

#Region "Pulsanti"

    ''' <summary>
    ''' Reloads the grid each time the selection changes, unless NoAgg is set.
    ''' </summary>
    Private Sub ListTabelle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListTabelle.SelectedIndexChanged

        Dim NomeTab As String

        If NoAgg Then Exit Sub
        NomeTab = ListTabelle.Text.Trim
        PopolaGrigliaPunti(NomeTab)

    End Sub

    ''' <summary>
    ''' Creates an empty archive from the typed name, turning . : \ and / into underscores, so Zone
    ''' 1.2 becomes Zone 1_2. The new table is added to the list and selected, which fills the grid
    ''' through SelectedIndexChanged.
    ''' </summary>
    Private Sub BtnAggTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAggTable.Click

        Dim NomeTab As String

        NomeTab = TxtNomeArch.Text.Trim
        If NomeTab = "" Then
            MessageBox.Show(MsgLoader.GetMsg(10596), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        NomeTab = NomeTab.Replace(".", "_").Replace(":", "_").Replace("\", "_").Replace("/", "_")
        If CreaNuovoArchivio(NomeTab) Then
            ListTabelle.Items.Add(NomeTab)
            ListTabelle.SelectedIndex = ListTabelle.Items.Count - 1
            TxtNomeArch.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' After a Yes answer, drops the selected table, reloads the table list and selects the first
    ''' remaining table. When no table is left, the grid keeps only its empty columns.
    ''' </summary>
    Private Sub BtnCancArch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancArch.Click

        Dim NomeTab As String

        If ListTabelle.Text.Trim = "" Then Exit Sub
        If MessageBox.Show(MsgLoader.GetMsg(10597) & " " & ListTabelle.Text & " ?", MsgLoader.GetMsg(10598), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            NomeTab = ListTabelle.Text
            EliminaArchivio(NomeTab)
            NoAgg = True
            CreaListaTabelle()
            NoAgg = False
            If ListTabelle.Items.Count > 0 Then
                ListTabelle.SelectedIndex = 0
                NomeTab = ListTabelle.Text
                If NomeTab.Trim = "" Then Exit Sub
                PopolaGrigliaPunti(NomeTab)
            Else
                PreparaTabellaPunti()
            End If
        End If

    End Sub

    ''' <summary>
    ''' A new name is NUOVO_PUNTO followed by the current row count, so with five rows the new point
    ''' is NUOVO_PUNTO5. If that name is already taken, AggiungiRecord reports the UNIQUE failure
    ''' and the reload shows the grid unchanged.
    ''' </summary>
    Private Sub BtnAggRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAggRecord.Click

        Dim NomePto, Tabella As String

        NomePto = "NUOVO_PUNTO" & GridPunti.RowCount.ToString.Trim
        Tabella = ListTabelle.Text
        If Tabella.Trim = "" Then Exit Sub
        AggiungiRecord(Tabella, NomePto)
        PopolaGrigliaPunti(Tabella)

    End Sub

    ''' <summary>
    ''' Before an edit, keeps the row's stored name in NomeModif, and for lat or longi replaces the
    ''' DMS text with the compact form from DispToInput so the user types degrees.minutesseconds.
    ''' The name is kept even when the cell holds DBNull, and such a cell is left as it is.
    ''' </summary>
    Private Sub GridPunti_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridPunti.CellBeginEdit

        Dim StrDD As String

        ' Memorizzo il nome
        If Not IsNothing(GridPunti.Item(0, e.RowIndex).Value) Then NomeModif = GridPunti.Item(0, e.RowIndex).Value

        If IsDBNull(GridPunti.Item(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub
        Select Case e.ColumnIndex
            Case 4 ' Latitudine
                'Converto Lat da formato GG Min Sec in DD.MMSSSS
                StrDD = GridPunti.Item("lat", e.RowIndex).Value.ToString
                GridPunti.Item("lat", e.RowIndex).Value = DispToInput(StrDD)
            Case 5 ' Longitudine
                'Converto Long da formato GG Min Sec in DD.MMSSSS
                StrDD = GridPunti.Item("longi", e.RowIndex).Value.ToString
                GridPunti.Item("longi", e.RowIndex).Value = DispToInput(StrDD)
        End Select

    End Sub

    ''' <summary>
    ''' After an edit, turns lat or longi back into DMS with InputToDisp and saves the whole row
    ''' through UpdateRecord, found by the NomeModif kept in CellBeginEdit; for example, typed
    ''' 45.123456 becomes 45° 12' 34.56". A row with an empty or blank name is not saved.
    ''' </summary>
    Private Sub GridPunti_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridPunti.CellEndEdit

        Dim StrDD, NomePunto As String

        If IsDBNull(GridPunti.Item(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub
        Select Case e.ColumnIndex
            Case 4 ' Latitudine 
                'Converto Lat da formato DD.MMSSSS in GG Min, Sec
                StrDD = GridPunti.Item("lat", e.RowIndex).Value.ToString
                GridPunti.Item("lat", e.RowIndex).Value = InputToDisp(StrDD)
            Case 5 ' Longitudine
                'Converto Long da formato DD.MMSSSS in GG Min, Sec
                StrDD = GridPunti.Item("longi", e.RowIndex).Value.ToString
                GridPunti.Item("longi", e.RowIndex).Value = InputToDisp(StrDD)
        End Select
        If Not IsNothing(GridPunti.Item(0, e.RowIndex).Value) Then
            ' Here NomePunto receives the value of column 0, which after a rename is already the new
            ' point name.
            NomePunto = GridPunti.Item(0, e.RowIndex).Value
            If NomePunto.Trim <> "" Then UpdateRecord(NomePunto, e.RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Turns the compact form D.MMSSss into DMS text. The two digits after the dot are minutes, the
    ''' next two are whole seconds, and any further digits are the fraction of the seconds; missing
    ''' digits count as trailing zeros. So 45.123456 gives 45° 12' 34.56", 45.1 gives 45° 10'
    ''' 00.0000", and 45.123 gives 45° 12' 30.0000". An integer such as 45 gives 45°00'00.0000", and
    ''' an empty text counts as 0.
    ''' </summary>
    Private Function InputToDisp(ByVal MyAng As String) As String

        Dim MyAngDMS, Gradi, Primi, Secondi As String, n As Integer

        MyAng = MyAng.Trim
        If MyAng = "" Then MyAng = "0"
        ' A comma is accepted as the decimal mark, and .5 gets a leading 0.
        MyAng = MyAng.Replace(",", ".")
        If MyAng.StartsWith(".") Then MyAng = "0" & MyAng
        n = MyAng.IndexOf(".")
        If n = -1 Then
            'Intero
            MyAngDMS = MyAng & "°00'00.0000" & """"
        ElseIf n = 0 Then
            'Frazionario fra zero e 1 (es. 0.34)
            MyAngDMS = "0" & "°00'00.0000" & """"
        Else
            'Frazionario per: Intero.Primi+Secondi
            Gradi = MyAng.Remove(n)
            If n + 1 > MyAng.Length Then
                MyAng = MyAng.Replace(".", "")
                MyAngDMS = MyAng & "°00'00.0000" & """"
            Else
                MyAng = MyAng.Substring(n + 1)
                n = MyAng.Length
                Select Case n
                    Case 1
                        Primi = MyAng & "0"
                        Secondi = "00.0000"
                    Case 2
                        Primi = MyAng
                        Secondi = "00.0000"
                    Case 3
                        Primi = MyAng.Remove(2)
                        MyAng = MyAng.Substring(2)
                        Secondi = MyAng & "0.0000"
                    Case 4
                        Primi = MyAng.Remove(2)
                        MyAng = MyAng.Substring(2)
                        Secondi = MyAng & ".0000"
                    Case Else
                        Primi = MyAng.Remove(2)
                        MyAng = MyAng.Substring(2)
                        Secondi = MyAng.Remove(2) & "." & MyAng.Substring(2)
                End Select
                ' The degrees keep any sign as typed, because only the text before the dot is
                ' used: -45.30 gives -45° 30' 00.0000".
                MyAngDMS = Gradi & "°" & " " & Primi & "'" & " " & Secondi & """"
            End If
        End If
        Return (MyAngDMS)

    End Function

    ''' <summary>
    ''' Undoes InputToDisp by removing the marks, dots and spaces and turning ° into the only dot.
    ''' So 45° 12' 34.56" becomes 45.123456, and RadToDeg's 28° 38' 52.403123" becomes
    ''' 28.3852403123, which InputToDisp turns back into 28° 38' 52.403123".
    ''' </summary>
    Private Function DispToInput(ByVal MyAng As String) As String

        Return MyAng.Replace("'", "").Replace(".", "").Replace("""", "").Replace(" ", "").Replace("°", ".").Trim

    End Function

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click

        Me.Close()

    End Sub

    Private Sub BtnCanc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCanc.Click

        DeleteRecord()

    End Sub

    ''' <summary>
    ''' Asks frmTAFWeb for an archive code and a source. With PregeoRTAA False, the TAF text file it
    ''' returns is imported directly. With True, the user picks an .mdb file, which ImpTafRTAA.exe
    ''' converts first. An empty CodeCom does nothing.
    ''' </summary>
    Private Sub BtnTAF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTAF.Click

        Dim FileRTAA As String
        Dim Blocco_TAF As frmTAFWeb = New frmTAFWeb
        Blocco_TAF.ThoposResDir = ThpResDir
        Blocco_TAF.ThoposTempDir = ThpTempDir
        Blocco_TAF.ShowDialog()
        If Blocco_TAF.CodeCom <> "" Then
            If Not Blocco_TAF.PregeoRTAA Then
                Cursor.Current = Cursors.WaitCursor
                lblInfo.Visible = True
                ' Refresh paints lblInfo and the wait cursor before the import blocks the UI
                ' thread.
                Me.Refresh()
                CaricaArchivioTAF(Blocco_TAF.CodeCom, Blocco_TAF.FileTAF)
                Cursor.Current = Cursors.Default
                lblInfo.Visible = False
            Else
                Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()
                Try
                    OpenFileDialog1.FileName = ""
                    OpenFileDialog1.Filter = MsgLoader.GetMsg(10599) & _
                    "|*.mdb;*.mdb"
                    OpenFileDialog1.FilterIndex = 0
                    If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Cursor.Current = Cursors.WaitCursor
                        lblInfo.Visible = True
                        Me.Refresh()
                        FileRTAA = OpenFileDialog1.FileName
                        LeggeTAF_PregeoRTAA(Blocco_TAF.CodeCom, FileRTAA)
                        Cursor.Current = Cursors.Default
                        lblInfo.Visible = False
                    End If
                Finally
                    If Not OpenFileDialog1 Is Nothing Then
                        OpenFileDialog1.Dispose()
                    End If
                End Try
            End If
        End If
        Blocco_TAF.Dispose()

    End Sub

    ''' <summary>
    ''' A double click on imgn or monogr opens the stored file with its associated program. A path
    ''' that no longer exists is ignored, and a file type with no program shows the path and the
    ''' error. Header cells (index -1) and DBNull cells are skipped.
    ''' </summary>
    Private Sub GridPunti_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridPunti.CellDoubleClick

        Dim t As String

        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse IsDBNull(GridPunti.Item(e.ColumnIndex, e.RowIndex).Value) Then Exit Sub
        ' Memorizzo il nome
        NomeModif = GridPunti.Item(0, e.RowIndex).Value
        Try
        Select Case e.ColumnIndex
            Case 11
                'Visualizzo l'immagine associata
                t = GridPunti.Item("imgn", e.RowIndex).Value
                If Not File.Exists(t) Then Exit Sub
                Process.Start(t)
            Case 12
                'Visualizzo il file della monografia associato
                t = GridPunti.Item("monogr", e.RowIndex).Value
                If Not File.Exists(t) Then Exit Sub
                Process.Start(t)
        End Select
        Catch ex As Exception
            ' Nessun programma associato al tipo di file
            MessageBox.Show(t & vbCrLf & ex.Message, MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Attaches an image to the first row with a selected nome or imgn cell. The chosen path goes
    ''' into imgn, and the row is saved with its current name as both the key and the new value.
    ''' </summary>
    Private Sub BtnImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImg.Click

        Dim r, i As Integer, t As String
        Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()

        r = -1
        For i = 1 To GridPunti.RowCount
            If GridPunti.Item("nome", i - 1).Selected Or GridPunti.Item("imgn", i - 1).Selected Then
                r = i - 1
                Exit For
            End If
        Next
        If r < 0 Then Exit Sub
        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = MsgLoader.GetMsg(10600) & _
            "|*.bmp;*.gif;*.exif;*.jpg;*.png;*.tif;*.tiff|" & MsgLoader.GetMsg(10601) & " (*.bmp)|*.bmp|" & MsgLoader.GetMsg(10602) & " (*.gif)|*.gif|" & MsgLoader.GetMsg(10603) & " (*.exif)|*.exif|File Jpeg (*.jpg)|*.jpg|" & MsgLoader.GetMsg(10604) & " (*.png)|*.png|" & MsgLoader.GetMsg(10605) & " (*.tif)|*.tif"
            OpenFileDialog1.FilterIndex = 0
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                GridPunti.Item("imgn", r).Value = OpenFileDialog1.FileName
                t = GridPunti.Item("nome", r).Value
                NomeModif = t
                UpdateRecord(t, r)
            End If
        Finally
            If Not OpenFileDialog1 Is Nothing Then
                OpenFileDialog1.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Works like BtnImg_Click but for monogr, and offers only PDF files.
    ''' </summary>
    Private Sub BtnMonogr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMonogr.Click

        Dim r, i As Integer, t As String
        Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()

        r = -1
        For i = 1 To GridPunti.RowCount
            If GridPunti.Item("nome", i - 1).Selected Or GridPunti.Item("monogr", i - 1).Selected Then
                r = i - 1
                Exit For
            End If
        Next
        If r < 0 Then Exit Sub
        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = MsgLoader.GetMsg(10606) & " (*.pdf)|*.pdf"
            OpenFileDialog1.FilterIndex = 0
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                GridPunti.Item("monogr", r).Value = OpenFileDialog1.FileName
                t = GridPunti.Item("nome", r).Value
                NomeModif = t
                UpdateRecord(t, r)
            End If
        Finally
            If Not OpenFileDialog1 Is Nothing Then
                OpenFileDialog1.Dispose()
            End If
        End Try

    End Sub

    Private Sub BtnCoordByGoogle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCoordByGoogle.Click

        CoordByGoogle()

    End Sub

    Private Sub BtnEspSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEspSel.Click

        EsportaPuntiSelezionati()

    End Sub

    Private Sub BtnEspCoord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEspCoord.Click

        EsportaCoordinate()

    End Sub

    Private Sub BtnFindPto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFindPto.Click

        CercaPunto()

    End Sub

    ''' <summary>
    ''' Needs a selected archive, and frmTAFWGS84 supplies the tab file. An empty FileTAFWGS84 skips
    ''' the update, though the wait cursor and lblInfo still show briefly.
    ''' </summary>
    Private Sub BtnLatLonWEB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLatLonWEB.Click

        Dim Tabella As String

        Tabella = ListTabelle.Text
        If Tabella.Trim = "" Then
            MessageBox.Show(MsgLoader.GetMsg(10607), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim Blocco_TAFWGS84 As frmTAFWGS84 = New frmTAFWGS84
        Blocco_TAFWGS84.ThoposResDir = ThpResDir
        Blocco_TAFWGS84.ThoposTempDir = ThpTempDir
        Blocco_TAFWGS84.ShowDialog()
        Cursor.Current = Cursors.WaitCursor
        lblInfo.Visible = True
        Me.Refresh()
        If Blocco_TAFWGS84.FileTAFWGS84 <> "" Then
            AggiungiLatLon(Blocco_TAFWGS84.FileTAFWGS84, Tabella)
            PopolaGrigliaPunti(Tabella)
        End If
        Blocco_TAFWGS84.Dispose()
        Cursor.Current = Cursors.Default
        lblInfo.Visible = False

    End Sub

    Private Sub BtnArchGoogle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnArchGoogle.Click

        CreaFileKML()

    End Sub

#End Region

#Region "Tooltip e Traduzioni"

    ''' <summary>
    ''' Tooltip texts come from MsgLoader by message number, like every caption on this form.
    ''' </summary>
    Private Sub ImpostaToolTips()

        ToolTip.SetToolTip(BtnAggRecord, MsgLoader.GetMsg(10608))
        ToolTip.SetToolTip(BtnCanc, MsgLoader.GetMsg(10609))
        ToolTip.SetToolTip(BtnTAF, MsgLoader.GetMsg(10610))
        ToolTip.SetToolTip(BtnLatLonWEB, MsgLoader.GetMsg(10611))
        ToolTip.SetToolTip(BtnCoordByGoogle, MsgLoader.GetMsg(10612))
        ToolTip.SetToolTip(BtnArchGoogle, MsgLoader.GetMsg(10613))
        ToolTip.SetToolTip(BtnImg, MsgLoader.GetMsg(10614))
        ToolTip.SetToolTip(BtnMonogr, MsgLoader.GetMsg(10615))

    End Sub

    ''' <summary>
    ''' Load calls this first, so the captions are set before the form shows. Two-line buttons join
    ''' two messages with vbCrLf.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        LabelTit2.Text = MsgLoader.GetMsg(10616)
        LabelTit1.Text = MsgLoader.GetMsg(10617)
        Label3.Text = MsgLoader.GetMsg(10618)
        BtnAggTable.Text = MsgLoader.GetMsg(10619)
        BtnCancArch.Text = MsgLoader.GetMsg(10620)
        BtnAggRecord.Text = MsgLoader.GetMsg(10621)
        BtnCanc.Text = MsgLoader.GetMsg(10622)
        BtnClose.Text = MsgLoader.GetMsg(10623)
        BtnTAF.Text = MsgLoader.GetMsg(10624)
        BtnImg.Text = MsgLoader.GetMsg(10625) & vbCrLf & MsgLoader.GetMsg(10582)
        BtnCoordByGoogle.Text = MsgLoader.GetMsg(10626) & vbCrLf & MsgLoader.GetMsg(10627)
        BtnEspSel.Text = MsgLoader.GetMsg(10628)
        BtnEspCoord.Text = MsgLoader.GetMsg(10629)
        BtnFindPto.Text = MsgLoader.GetMsg(10630)
        BtnLatLonWEB.Text = MsgLoader.GetMsg(10624) & vbCrLf & MsgLoader.GetMsg(10631)
        BtnArchGoogle.Text = MsgLoader.GetMsg(10632) & vbCrLf & MsgLoader.GetMsg(10627)
        lblInfo.Text = MsgLoader.GetMsg(10633)
        Me.Text = MsgLoader.GetMsg(10634)

    End Sub

#End Region
End Class
