' Lists the libretto records of an SQLite database as a tree grouped by year, shows the selected
' record's DAT text, diagnostics, points and stored graphics, and exports the record to the
' FileDAT and FilePunti paths the caller sets. Clicking a tree node (TreeLib_NodeMouseClick)
' drives everything: it fills the text boxes, writes dattemp.tmp in ThpTempDir, and only then
' calls TrovaInquadramento and TrovaDescrizione, which both read that file back. The form-level
' idLibretto, PuntiTopo and RasterEDM carry the selection to CreaFileLavoro, EliminaLibretto and
' AnteprimaEDM, and AggiornaListaLibretti clears idLibretto and the detail fields after every
' reload. Printouts are line-based ADDTEXT/ADDIMAGE command files, built by FormattedText and
' EmpityRow and passed to ThEditor.ShowEditor.
Option Explicit On

Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.ComponentModel.Design
Imports System.Data.SQLite
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib.Zip

Public Class frm_gestlib

    Public Property PregeoDir As String             'Directory della locazione file pregeo temporanei
    Public Property PwdPregeo As String             'Password di protezione file pregeo temporanei
    ''' <summary>
    ''' Output path that CreaFileLavoro overwrites with the DAT text, a line break, then the txtEdm
    ''' text: the same layout as dattemp.tmp.
    ''' </summary>
    Public Property FileDAT As String
    ''' <summary>
    ''' Output path that CreaFileLavoro overwrites with a [punti] block, an optional [raster] block
    ''' and a [base] block, with fields split by Chr(1).
    ''' </summary>
    Public Property FilePunti As String
    Public Property DbConnect As String             'Stringa di connessione al database esterno
    Public Property ThpTempDir As String            'Directory dei file temporanei
    Public Property ThpResDir As String             'Directory delle risorse

    ''' <summary>
    ''' Lower-cased id of the selected record, taken from the tree node key after ';'. An empty
    ''' string means no selection, and CreaFileLavoro, EliminaLibretto and AnteprimaEDM check for
    ''' it.
    ''' </summary>
    Dim idLibretto As String
    ''' <summary>
    ''' Points of the selected record, 1-based: index 0 is never filled, and after loading the upper
    ''' bound equals the point count, which CreaFileLavoro writes as the "dm" value.
    ''' </summary>
    Dim PuntiTopo() As PuntoTopo
    ''' <summary>
    ''' Image file and placement for the selected record. NodeMouseClick sets FileRaster and
    ''' TrovaInquadramento sets the origin and scale; CreaFileLavoro reads all of them.
    ''' </summary>
    Dim RasterEDM As RasterImage

    ''' <summary>
    ''' Holds a full path to a .png or .tif file, or "" when neither exists, plus the scale and
    ''' origin taken from the INQUADRAMENTO record.
    ''' </summary>
    Private Structure RasterImage

        Dim FileRaster As String
        Dim FattScalaX As Single
        Dim FattScalaY As Single
        Dim Origine As co3d

	End Structure

    Private Structure PuntoTopo

        Dim Nome As String                          'Nome punto dal file .pnt
        Dim Pos As co3d                             'Posizione calcolata nel libretto
        Dim Descrizione As String                   'Descrizione dal file pnt da formattare poi come simbolo
        ''' <summary>
        ''' Filled from the Npunto column but not written by CreaFileLavoro. The other fields here
        ''' go into each [punti] line.
        ''' </summary>
        Dim Code As String                          'Codice archivio Punti
        Dim Simbolo As Short                        'Codice di disegno simbolo (vedi VettoriSkin)
        Dim sqmX As Single                          'massimo errore nord circa
        Dim sqmY As Single                          'massimo errore est circa
        Dim sqmZ As Single                          'massimo errore quota circa

    End Structure

	''' <summary>
	''' A value type, so assigning Nothing, as TrovaInquadramento does with Origine, sets x, y and z
	''' to 0.
	''' </summary>
	Private Structure co3d 'la struttura che permette di rappresentare un punto geometrico 3D

		Dim x As Double
		Dim y As Double
		Dim z As Double

	End Structure

    ''' <summary>
    ''' Registers the image keys "anno", "inserito", "elaborato", "duplicato" and "errore" that
    ''' AggiornaListaLibretti uses for tree nodes, and builds the columns of the point list.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        'CARICAMENTO IMMAGINI LISTE
        ImgTree.Images.Add("anno", My.Resources.calendario)
        ImgTree.Images.Add("inserito", My.Resources.inserito)
        ImgTree.Images.Add("elaborato", My.Resources.elaborato)
        ImgTree.Images.Add("duplicato", My.Resources.duplicato)
        ImgTree.Images.Add("errore", My.Resources.errore)

        'IMPOSTAZIONI LISTE
        'lista coordinate punti
        ListCoord.View = View.Details
        ListCoord.FullRowSelect = True
        ListCoord.GridLines = True
        ' The column order must match the order in which TreeLib_NodeMouseClick adds SubItems:
        ' name, x, y, height, the three sqm values, then the description.
        ListCoord.Columns.Add("Punto", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("X/Nord", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Y/Est", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Quota", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Sqm X", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Sqm Y", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Sqm Z", 120, HorizontalAlignment.Left)
        ListCoord.Columns.Add("Descrizione", 150, HorizontalAlignment.Left)

    End Sub

    ''' <summary>
    ''' Rebuilds TreeLib from arch2 in two passes over the same query. The first pass collects
    ''' distinct years and adds one root node per year. The second pass adds each record under its
    ''' year's root. The second pass finds the parent by key, so every root must exist before it
    ''' starts.
    ''' </summary>
    Private Sub AggiornaListaLibretti()
        Dim Stringa As String
        ' Slots 1..100 hold distinct trimmed years in order of first appearance; slot 0 is not
        ' used.
        Dim Anni As String() = New String(100) {}
        Dim AnniUpBound As Int16 = 0
        Dim idxAnno As Int16
        Dim Anno As String
        Dim nodeChildKey As String
        Dim nodeKey As String
        Dim nodeText As String

        Dim conSQL As New SQLiteConnection(DbConnect)
        conSQL.Open()

        Stringa = "select * from arch2"

        Dim cmd As New SQLiteCommand(Stringa, conSQL)
        Dim dr As SQLiteDataReader
        dr = cmd.ExecuteReader

        TreeLib.Nodes.Clear()

        Try
            Do While dr.Read

                Anno = dr("Anno").ToString
                Anno = Anno.Trim

                ' Linear search of the years collected so far; a year already present jumps past
                ' the append to LoopAnni.
                For idxAnno = 1 To AnniUpBound

                    If Anni(idxAnno) = Anno Then

                        GoTo LoopAnni

                    End If

                Next

                ' The year is new, so it goes in the next free slot. For example, rows with years
                ' 2021, 2022, 2021 fill slots 1 and 2.
                AnniUpBound = CType(AnniUpBound + 1, Int16)
                Anni(AnniUpBound) = Anno

LoopAnni:


            Loop

            ' Shrinks the array so that GetUpperBound gives the number of distinct years for the
            ' node loop.
            ReDim Preserve Anni(AnniUpBound)

            For idxAnno = 1 To CType(Anni.GetUpperBound(0), Int16)

                ' Root key is "A" plus the trimmed year, such as "A2021". The second pass rebuilds
                ' the same key to find the parent.
                nodeKey = "A" & Anni(idxAnno)
                TreeLib.Nodes.Add(nodeKey, Anni(idxAnno), "anno", "anno")

            Next

            dr.Close()
            ' Runs the query again on the same command, because the reader was consumed by the
            ' year scan.
            dr = cmd.ExecuteReader

            Do While dr.Read
                Anno = dr("Anno").ToString
                Anno = Anno.Trim
                nodeKey = "A" & Anno
                ' Node text is protocol plus upper-cased nature. For example, Protocollo "123" and
                ' Natura "t" give "123 (T)".
                nodeText = dr("Protocollo").ToString.Trim & " (" & dr("Natura").ToString.Trim.ToUpper & ")"

                ' Child key is "<root key>;<idlibretto>", such as "A2021;ab12".
                ' TreeLib_NodeMouseClick takes the id from the text after the ';'.
                nodeChildKey = nodeKey & ";" & dr("idlibretto").ToString.Trim

                ' The state is compared trimmed and lower-cased, so "E" and "e" both show the
                ' "elaborato" icon. "b" and any unlisted state both get "errore".
                Select Case dr("Stato").ToString.Trim.ToLower
                    Case "e"
                        TreeLib.Nodes.Item(nodeKey).Nodes.Add(nodeChildKey, nodeText, "elaborato", "elaborato")
                    Case "d"
                        TreeLib.Nodes.Item(nodeKey).Nodes.Add(nodeChildKey, nodeText, "duplicato", "duplicato")
                    Case "i"
                        TreeLib.Nodes.Item(nodeKey).Nodes.Add(nodeChildKey, nodeText, "inserito", "inserito")
                    Case "b"
                        TreeLib.Nodes.Item(nodeKey).Nodes.Add(nodeChildKey, nodeText, "errore", "errore")
                    Case Else
                        TreeLib.Nodes.Item(nodeKey).Nodes.Add(nodeChildKey, nodeText, "errore", "errore")
                End Select

            Loop

        Catch ex As Exception

            MessageBox.Show("Errore imprevisto nell'importazione del lavoro Pregeo" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dr.Close()
            conSQL.Close()

        End Try

        dr.Close()
        conSQL.Close()
        cmd.Dispose()
        conSQL.Dispose()

        'Svuotatura dei campi
        idLibretto = ""
        ' Any previous selection is cleared after every rebuild, including the one that follows a
        ' deletion, so stale data cannot be exported or deleted.
        txtDAT.Text = ""
        lbl_prot.Text = ""
        lbl_anno.Text = ""
        txt_diagnostici.Text = ""
		txtEdm.Text = ""
		lbl_emp.Text = ""

    End Sub

    ''' <summary>
    ''' Exports the selected record. Points, optional raster data and the base block go to
    ''' FilePunti, and the DAT and txtEdm text go to FileDAT. The form then closes. It needs a
    ''' selected id and a filled point list, which TreeLib_NodeMouseClick produces.
    ''' </summary>
    Private Sub CreaFileLavoro()

        Dim StreamPunti As StreamWriter
        Dim StreamDAT As StreamWriter
        Dim Stringa As String
        Dim Separatore As String
        Dim DimPunti As Int16
        Dim IdxPunti As Int16
        Dim TipoSfondo As Int16

        'Controllo della selezione dei libretti 
        If idLibretto = "" Then

            MessageBox.Show("Selezionare un libretto dalla lista.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        'Controllo dell'elaborazione del libretto sellezionato
        If ListCoord.Items.Count = 0 Then

            ' An empty point list means PuntiTopo was not filled for a record, so there is nothing
            ' to write to the [punti] block.
            MessageBox.Show("Selezionare un libretto elaborato.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' Both files are overwritten, not appended, and use the system default ANSI encoding.
        StreamPunti = New StreamWriter(FilePunti, False, System.Text.Encoding.Default)
        StreamDAT = New StreamWriter(FileDAT, False, System.Text.Encoding.Default)

        ' Chr(1) separates fields, so names and descriptions that contain spaces, commas or '|'
        ' stay in one field.
        Separatore = Chr(1)

        StreamPunti.WriteLine("[punti]")
        'scrittura delle testate
        StreamPunti.WriteLine("dm" & Separatore & PuntiTopo.GetUpperBound(0).ToString.Trim)

		' The upper bound equals the point count, because PuntiTopo was trimmed with ReDim
		' Preserve to the last filled index.
		DimPunti = System.Convert.ToInt16(PuntiTopo.GetUpperBound(0))

		For IdxPunti = 1 To DimPunti
			' One line per point: name, x, y, z, sqmX, sqmY, sqmZ, description, symbol. Commas are
			' replaced with dots, so under a comma-decimal culture x = 1234,5 is written as
			' 1234.5.
			Stringa = PuntiTopo(IdxPunti).Nome & Separatore & PuntiTopo(IdxPunti).Pos.x.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).Pos.y.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).Pos.z.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).sqmX.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).sqmY.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).sqmZ.ToString().Replace(",", ".") & Separatore & PuntiTopo(IdxPunti).Descrizione & Separatore & PuntiTopo(IdxPunti).Simbolo.ToString
			StreamPunti.WriteLine(Stringa)
		Next

		StreamPunti.WriteLine("eob" & Separatore & "0")        'fine blocco coordinate

        ' The [raster] block is written only when NodeMouseClick found a .png or .tif file. Its
        ' "er" line holds the path, the two scale factors, then Origine.x and Origine.y.
        If RasterEDM.FileRaster <> "" Then

            StreamPunti.WriteLine("[raster]")
            StreamPunti.WriteLine("dm" & Separatore & "1")
            StreamPunti.WriteLine("er" & Separatore & RasterEDM.FileRaster & Separatore & RasterEDM.FattScalaX.ToString.Trim.Replace(",", ".") & Separatore & RasterEDM.FattScalaY.ToString.Trim.Replace(",", ".") & Separatore & RasterEDM.Origine.x.ToString.Trim.Replace(",", ".") & Separatore & RasterEDM.Origine.y.ToString.Trim.Replace(",", "."))
            StreamPunti.WriteLine("eob" & Separatore & "0")      'fine blocco di disegno raster EDM

        End If

        ' The base block carries 0 unless the checkbox below sets it to 1.
        TipoSfondo = 0

        If CheckBoxBase.Checked Then

            TipoSfondo = 1

        End If

        StreamPunti.WriteLine("[base]")
        StreamPunti.WriteLine("dm" & Separatore & "2")
        ' The record is named year_protocol, for example lbl_anno "2021" and lbl_prot "123" give
        ' "2021_123", followed by the 0/1 TipoSfondo flag.
        StreamPunti.WriteLine("er" & Separatore & lbl_anno.Text & "_" & lbl_prot.Text & Separatore & TipoSfondo.ToString)
        StreamPunti.WriteLine("eob" & Separatore & "0")

        StreamPunti.Close()
        StreamPunti.Dispose()

        ' The FileDAT content has the same layout as dattemp.tmp, which TreeLib_NodeMouseClick
        ' writes.
        StreamDAT.Write(txtDAT.Text & vbCrLf)
        StreamDAT.Write(txtEdm.Text)

        StreamDAT.Close()
        StreamDAT.Dispose()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the description for a point name from dattemp.tmp, or "Punto Pregeo" when no type
    ''' "2" or "5" record carries a usable one. The file is reopened and read from the start on
    ''' every call, so it must already be written and closed.
    ''' </summary>
    Private Function TrovaDescrizione(ByVal NomePunto As String) As String

        Dim StreamR As StreamReader
        Dim Stringa As String
        Dim DimEstratto As Short

        StreamR = New StreamReader(ThpTempDir & "\dattemp.tmp", System.Text.Encoding.Default)

        Do While StreamR.EndOfStream = False

            Stringa = StreamR.ReadLine
            ' The return value of estrai is used as the field count, and StrEstr is read as the
            ' fields of the line split on '|'.
            DimEstratto = estrai("|", Stringa)

			If StrEstr(0) = "2" Or StrEstr(0) = "5" Then

				If StrEstr(1) = NomePunto Then

					' Only the first record that matches the name decides. The field two before
					' the end is used only when it is non-blank and Val gives 0, so "SPIGOLO" is
					' returned but "12.5" falls back to "Punto Pregeo".
					If StrEstr(DimEstratto - 2).Trim <> "" And Val(StrEstr(DimEstratto - 2)) = 0 Then

						TrovaDescrizione = StrEstr(DimEstratto - 2)
						StreamR.Close()
						StreamR.Dispose()
						Exit Function

					Else

						TrovaDescrizione = "Punto Pregeo"
						StreamR.Close()
						StreamR.Dispose()
						Exit Function

					End If

				End If

			End If

        Loop

        ' No matching record: the default text is returned.
        TrovaDescrizione = "Punto Pregeo"

        StreamR.Close()
        StreamR.Dispose()

    End Function

    ''' <summary>
    ''' Reads the scale factors and raster origin from the type "6" INQUADRAMENTO record in
    ''' dattemp.tmp into RasterEDM. It must run after dattemp.tmp has been written and closed for
    ''' the current record.
    ''' </summary>
    Private Sub TrovaInquadramento()

        Dim StreamR As StreamReader
        Dim Stringa As String

        StreamR = New StreamReader(ThpTempDir & "\dattemp.tmp", System.Text.Encoding.Default)

        RasterEDM.Origine = Nothing
        RasterEDM.FattScalaX = 0
        RasterEDM.FattScalaY = 0

        Do While StreamR.EndOfStream = False

            Stringa = StreamR.ReadLine

            ' The count check runs first through AndAlso, so StrEstr indexes 0 to 4 are read only
            ' from lines with more than four fields.
            If estrai("|", Stringa) > 4 AndAlso (StrEstr(0) = "6" And StrEstr(1) = "INQUADRAMENTO") Then

                ' Field 3 goes to Origine.x and field 2 to Origine.y. A single value in field 4
                ' sets both scale factors. When no INQUADRAMENTO record is found, the origin and
                ' the scale factors stay 0, not the previous submission's values.
                RasterEDM.Origine.x = Val(StrEstr(3))
                RasterEDM.Origine.y = Val(StrEstr(2))
                RasterEDM.FattScalaX = System.Convert.ToSingle(Val(StrEstr(4)))
                RasterEDM.FattScalaY = System.Convert.ToSingle(Val(StrEstr(4)))

                ' The first matching record wins; any later INQUADRAMENTO lines are ignored.
                Exit Do

            End If

        Loop

        StreamR.Close()
        StreamR.Dispose()

    End Sub

    ''' <summary>
    ''' After a confirmation, deletes every row of the selected id from eight tables, then reloads
    ''' the tree.
    ''' </summary>
    Private Sub EliminaLibretto()

        Dim Stringa As String

        'Controllo della selezione del libretto 
        If idLibretto = "" Then

            MessageBox.Show("Selezionare un libretto dalla lista.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' Nothing is deleted unless the user answers Yes.
        If MessageBox.Show("Eliminare definitivamente il libretto Prot. " & lbl_prot.Text.Trim & " dell'anno " & lbl_anno.Text.Trim & " ?", "Elimina libretto Pregeo", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            ' One connection is opened and closed again around each table's DELETE. A failure
            ' shows a message naming the table and closes the connection, so the next table is
            ' still tried.
            Using conSQL As New SQLiteConnection(DbConnect)

                'eliminazione record nell'archivio (arch2)
                Stringa = "DELETE FROM [arch2] WHERE IDLibretto=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (arch2)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (graficiPDF)
                Stringa = "DELETE FROM [GraficiPDF] WHERE IDlib=@IdLibretto"

                ' GraficiPDF, SoggettiPDF and StatoPDF key the record by an IDlib column. arch2,
                ' Punti, Vettori, Distanze and PV use IDLibretto.
                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (graficiPDF)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (soggettiPDF)
                Stringa = "DELETE FROM [SoggettiPDF] WHERE IDlib=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (soggettiPDF)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (StatoPDF)
                Stringa = "DELETE FROM [StatoPDF] WHERE IDlib=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (StatoPDF)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (punti)
                Stringa = "DELETE FROM [Punti] WHERE IDLibretto=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (Punti)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (vettori)
                Stringa = "DELETE FROM [Vettori] WHERE IDLibretto=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (Vettori)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (distanze)
                Stringa = "DELETE FROM [Distanze] WHERE IDLibretto=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (Distanze)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

                'eliminazione record nell'archivio (PV)
                Stringa = "DELETE FROM [PV] WHERE IDLibretto=@IdLibretto"

                conSQL.Open()

                Using cmd As New SQLiteCommand(Stringa, conSQL)

                    cmd.Parameters.AddWithValue("@IdLibretto", idLibretto)

                    Try
                        cmd.ExecuteNonQuery()
                        conSQL.Close()

                    Catch ex As Exception

                        MessageBox.Show("Errore inaspettato nella cancellazione dei record dell'archivio (PV)" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        conSQL.Close()

                    End Try

                End Using

            End Using

			' Reloading the tree also sets idLibretto to "", so the deleted record cannot be acted
			' on again.
			AggiornaListaLibretti()
			Cursor.Current = Cursors.Default

		End If

	End Sub

	''' <summary>
	''' Writes txtEdm to edmante.tmp and shows it in frmAnteEDM as a modal dialog.
	''' </summary>
	Private Sub AnteprimaEDM()

		'Controllo della selezione del libretto 
		If idLibretto = "" Then

			MessageBox.Show("Selezionare un libretto dalla lista.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub

		End If

		' Text shorter than 13 characters after trimming counts as no associated extract.
		If txtEdm.Text.Trim.Length < 13 Then

			MessageBox.Show("Il libretto selezionato non dispone di estratto di mappa associato.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Exit Sub

        End If

        ' Any earlier preview file is removed before the new one is written.
        If File.Exists(ThpTempDir & "\edmante.tmp") Then

            File.Delete(ThpTempDir & "\edmante.tmp")

        End If

        Using SW As New StreamWriter(ThpTempDir & "\edmante.tmp", False, System.Text.Encoding.Default)

            SW.Write(txtEdm.Text)

        End Using

        Dim frmAnte As New frmAnteEDM

        ' FileEMP is set before ShowDialog, and the form is disposed when the dialog closes.
        frmAnte.FileEMP = ThpTempDir & "\edmante.tmp"
        frmAnte.ShowDialog()
        frmAnte.Dispose()

    End Sub

    ''' <summary>
    ''' Builds printdat.rep from the DAT text as ADDTEXT blocks and opens it with VisualizzaStampa.
    ''' </summary>
    Private Sub StampaDAT()

        If txtDAT.Text.Trim = "" Then

            MessageBox.Show("Nessun libretto selezionato o file DAT mancante", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' The text is written to libdat.tmp and read back line by line, so each line of the text
        ' box becomes its own ADDTEXT block.
        Using swDumpDAT As New StreamWriter(ThpTempDir & "\libdat.tmp", False, System.Text.Encoding.Default)

            swDumpDAT.Write(txtDAT.Text)
            swDumpDAT.Close()

        End Using

		Dim SW As New StreamWriter(ThpTempDir & "\printdat.rep", False, System.Text.Encoding.Default)
		Dim SR As New StreamReader(ThpTempDir & "\libdat.tmp", System.Text.Encoding.Default)
		Dim Stringa As String

		' Title block at size 16, bold, with alignment code 2 ("ce"), followed by a blank row of
		' size 16.
		FormattedText(SW, "Libretto Pregeo", "Arial", 16, "&HFF0000FF", "&HFFFFFFFF", 1, 0, 0, 2)
		EmpityRow(SW, 16)
		Do While Not SR.EndOfStream

			Stringa = SR.ReadLine
			' Each DAT line is written in Courier New at size 10 with alignment code 1 ("sx").
			FormattedText(SW, Stringa, "Courier New", 10, "&HFF000000", "&HFFFFFFFF", 0, 0, 0, 1)

		Loop

		SW.Close()
		SR.Close()
		SW.Dispose()
		SR.Dispose()

		VisualizzaStampa(ThpTempDir & "\printdat.rep")

	End Sub

    ''' <summary>
    ''' Opens a print command file in ShowEditor with mode 2, passing ThpResDir. A missing file does
    ''' nothing.
    ''' </summary>
    Private Sub VisualizzaStampa(ByVal FileStampa As String)

        If File.Exists(FileStampa) Then

            Using ShowEditor As New ThEditor.ShowEditor

                ShowEditor.ThpResDir = ThpResDir
                ShowEditor.VisualizzaEditor(FileStampa, 2, New Point(0, 0), 0, 0) '1=Documento, 2=Stampa
                Cursor = Cursors.Default

            End Using

        End If

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click

		Me.Close()

	End Sub

    Private Sub frm_gestlib_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Disposes the form after it closes, so a closed instance cannot be shown again.
        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' Loads a record when a child node is clicked: DAT text, labels, diagnostics, extract, the
    ''' dattemp.tmp work file, raster data, points and stored graphics. Root nodes have no ';' in
    ''' their key, so the load is skipped for them.
    ''' </summary>
    Private Sub TreeLib_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeLib.NodeMouseClick

        Dim StreamWDat As StreamWriter
        Dim Stringa As String

        Dim conSQL As SQLiteConnection
        Dim dr As SQLiteDataReader

        idLibretto = e.Node.Name

        ' The key "A2021;AB12" yields idLibretto "ab12". A ';' is never at index 0, because keys
        ' start with "A".
        If idLibretto.IndexOf(";") > 0 Then

            'ricerca dell'idlibretto
            idLibretto = idLibretto.Substring(idLibretto.IndexOf(";") + 1).ToLower

            'Preparazione del file di lavoro delle informazioni complementari
            StreamWDat = New StreamWriter(ThpTempDir & "\dattemp.tmp", False, System.Text.Encoding.Default)

            conSQL = Nothing
            dr = Nothing

            conSQL = New SQLiteConnection(DbConnect)
            conSQL.Open()
            Stringa = "SELECT * FROM arch2"
            Dim cmd As New SQLiteCommand(Stringa, conSQL)
            dr = cmd.ExecuteReader

            Try

                Do While dr.Read

                    ' arch2 is read in full and filtered here with a trimmed, lower-cased
                    ' comparison, so case and padding in the id column do not matter.
                    If idLibretto = dr("idlibretto").ToString.Trim.ToLower Then

                        txtDAT.Text = dr("dat").ToString.Trim
                        lbl_prot.Text = dr("protocollo").ToString
                        lbl_anno.Text = dr("anno").ToString
                        txt_diagnostici.Text = dr("diagnostici").ToString
                        ' Diagnostics are stored with '~' as the line separator and shown with
                        ' CR/LF.
                        txt_diagnostici.Text = txt_diagnostici.Text.Replace("~", vbCrLf)
						txtEdm.Text = dr("agg").ToString
						lbl_emp.Text = dr("NomeFileEstrattoEMP").ToString

                        ' dattemp.tmp is written and closed before TrovaInquadramento and
                        ' TrovaDescrizione reopen it. Without the Close, they would not see the
                        ' flushed text.
                        StreamWDat.Write(txtDAT.Text & vbCrLf)
                        StreamWDat.Write(txtEdm.Text)
                        StreamWDat.Close()
                        StreamWDat.Dispose()

                        RasterEDM.FileRaster = dr("NomeFileEstrattoPNG").ToString.Trim
                        ' Drops the last three characters to strip the extension. "abc.png"
                        ' becomes "abc.", then "png" or "tif" is appended.
                        If RasterEDM.FileRaster.Length > 3 Then RasterEDM.FileRaster = RasterEDM.FileRaster.Substring(0, RasterEDM.FileRaster.Length - 3)

                        ' In the estratti folder under PregeoDir, .png is tried before .tif. When
                        ' neither exists, FileRaster is "" and CreaFileLavoro leaves out the
                        ' [raster] block.
                        If File.Exists(PregeoDir & "\estratti\" & RasterEDM.FileRaster & "png") Then

                            RasterEDM.FileRaster = Path.Combine(PregeoDir, "estratti", RasterEDM.FileRaster & "png")

                        Else

                            If File.Exists(PregeoDir & "\estratti\" & RasterEDM.FileRaster & "tif") Then

                                RasterEDM.FileRaster = Path.Combine(PregeoDir, "estratti", RasterEDM.FileRaster & "tif")

                            Else

                                RasterEDM.FileRaster = ""

                            End If

                        End If

                        TrovaInquadramento()

						Exit Do

					End If

				Loop

                dr.Close()

                'Aggiornamento della lista dei punti
                ReDim PuntiTopo(2000)

                ' PuntiTopo was just resized to 2001 slots, so points are stored at indexes 1 to
                ' 2000, with Punto as the running count.
                Stringa = "select * from Punti"
                cmd = New SQLiteCommand(Stringa, conSQL)
                dr = cmd.ExecuteReader

                Dim Punto As Short
                ListCoord.Items.Clear()
                Punto = 0
                ListCoord.Items.Clear()
                Dim descrizione As String = "Punto Pregeo"

                Do While dr.Read

                    ' Points are filtered the same way as arch2: the whole Punti table is read and
                    ' matched on the trimmed, lower-cased id.
                    If idLibretto = dr("idlibretto").ToString.Trim.ToLower Then

                        Punto = CType(Punto + 1, Int16)

                        ListCoord.Items.Add(dr("Punto").ToString.Trim.ToUpper)

                        'Assegnazione descrizione dell'array simbologia
                        If txtDAT.Text.Trim <> "" Then

                            ' The description is looked up only when the record has DAT text;
                            ' otherwise every point keeps "Punto Pregeo".
                            descrizione = TrovaDescrizione(dr("Punto").ToString.Trim)

                        End If

                        ' ListView items are 0-based and PuntiTopo is 1-based, so the third point
                        ' is list item 2 and PuntiTopo(3).
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("x").ToString.Trim.Replace(",", "."))
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("y").ToString.Trim.Replace(",", "."))
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("q").ToString.Trim.Replace(",", "."))
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("sqmx").ToString.Trim.Replace(",", "."))       'tolleranza N
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("sqmy").ToString.Trim.Replace(",", "."))       'tolleranza E
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(dr("sqmz").ToString.Trim.Replace(",", "."))       'tolleranza Q
                        ListCoord.Items.Item(Punto - 1).SubItems.Add(descrizione)

                        PuntiTopo(Punto).Nome = dr("Punto").ToString.Trim.ToUpper
                        ' Val parses only '.' as the decimal sign, so the comma replacement is
                        ' needed. Val("1234,5") would give 1234, while Val("1234.5") gives 1234.5.
                        PuntiTopo(Punto).Pos.x = Val(dr("x").ToString.Trim.Replace(",", "."))
                        PuntiTopo(Punto).Pos.y = Val(dr("y").ToString.Trim.Replace(",", "."))
                        PuntiTopo(Punto).Pos.z = Val(dr("q").ToString.Trim.Replace(",", "."))
                        PuntiTopo(Punto).sqmX = CType(Val(dr("sqmx").ToString.Trim.Replace(",", ".")), Single)       'tolleranza N
                        PuntiTopo(Punto).sqmY = CType(Val(dr("sqmy").ToString.Trim.Replace(",", ".")), Single)       'tolleranza E
                        PuntiTopo(Punto).sqmZ = CType(Val(dr("sqmz").ToString.Trim.Replace(",", ".")), Single)       'tolleranza Q
                        PuntiTopo(Punto).Descrizione = descrizione
                        ' Names starting with "PF" get symbol 3 and all others get 1. For example,
                        ' "PF12" gives 3 and "100" gives 1.
                        If PuntiTopo(Punto).Nome.StartsWith("PF") Then

                            PuntiTopo(Punto).Simbolo = 3

                        Else

                            PuntiTopo(Punto).Simbolo = 1

                        End If
                        PuntiTopo(Punto).Code = dr("Npunto").ToString

                    End If

                Loop

                ' Trims the array to the points actually read, so GetUpperBound gives the count.
                ReDim Preserve PuntiTopo(Punto)
                dr.Close()

                'inserimento schemi nella lista dei libretti (Stampe Schemi)
                Stringa = "select * from GraficiPDF"
                cmd = New SQLiteCommand(Stringa, conSQL)
                dr = cmd.ExecuteReader

                Dim BlobImage As Object
                Dim SchemaImage As String

				' Punto is reused as one running counter for every graphic type, so the temp file
				' names stay unique.
				Punto = 0
				ListSchemi.Items.Clear()

				Do While dr.Read

					If idLibretto = dr("IDLib").ToString.Trim.ToLower Then

                        Punto = CType(Punto + 1, Int16)
                        ' The BlobInfo column is written unchanged as an .emf file in ThpTempDir.
                        BlobImage = dr("BlobInfo")

                        Select Case dr("TipoGrafico").ToString.Trim.ToUpper

                            Case "E"

                                ' Name is type prefix plus counter. If an "E" row comes first and
                                ' a "G" row second, the files are estratto1.emf and schema2.emf.
                                SchemaImage = Path.Combine(ThpTempDir, "estratto" & Punto.ToString.Trim & ".emf")
                                If (File.Exists(SchemaImage)) Then
                                    File.Delete(SchemaImage)
                                End If

                                Using bw As New BinaryWriter(File.Open(SchemaImage, FileMode.Create))
                                    Try
                                        bw.Write(BlobImage)
                                    Finally
                                        bw.Close()
                                    End Try
                                End Using
                                ' Item text is a label, '|', then the file path.
                                ' ListSchemi_SelectedIndexChanged reads the path back from the
                                ' part after the '|'.
                                ListSchemi.Items.Add("Estratto associato                    |" & SchemaImage)

                            Case "G"

                                SchemaImage = Path.Combine(ThpTempDir, "schema" & Punto.ToString.Trim & ".emf")
                                If (File.Exists(SchemaImage)) Then
                                    File.Delete(SchemaImage)
                                End If

                                Using bw As New BinaryWriter(File.Open(SchemaImage, FileMode.Create))
                                    Try
                                        bw.Write(BlobImage)
                                    Finally
                                        bw.Close()
                                    End Try
                                End Using

                                ListSchemi.Items.Add("Schema del rilievo                    |" & SchemaImage)

                            Case "S"

                                SchemaImage = Path.Combine(ThpTempDir, "sviluppo" & Punto.ToString.Trim & ".emf")
                                If (File.Exists(SchemaImage)) Then
                                    File.Delete(SchemaImage)
                                End If

                                Using bw As New BinaryWriter(File.Open(SchemaImage, FileMode.Create))
                                    Try
                                        bw.Write(BlobImage)
                                    Finally
                                        bw.Close()
                                    End Try
                                End Using

                                ListSchemi.Items.Add("Svilupo del rilievo                    |" & SchemaImage)

                            Case Else

                                SchemaImage = Path.Combine(ThpTempDir, "generico" & Punto.ToString.Trim & ".emf")
                                If (File.Exists(SchemaImage)) Then
                                    File.Delete(SchemaImage)
                                End If

                                Using bw As New BinaryWriter(File.Open(SchemaImage, FileMode.Create))
                                    Try
                                        bw.Write(BlobImage)
                                    Finally
                                        bw.Close()
                                    End Try
                                End Using

                                ListSchemi.Items.Add("Schema generico                    |" & SchemaImage)

                        End Select

                    End If

                Loop

                dr.Close()

                ' Clear set the index to -1, so setting it to 0 raises SelectedIndexChanged and
                ' previews the first item. "Non presenti" has no '|', so the preview is cleared
                ' instead.
                If ListSchemi.Items.Count > 0 Then

                    ListSchemi.SelectedIndex = 0

                Else

                    ListSchemi.Items.Add("Non presenti")
                    ListSchemi.SelectedIndex = 0

                End If

            Catch ex As Exception

                MessageBox.Show("Errore imprevisto nelle selezione del libretto" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                dr.Close()
                conSQL.Close()

            End Try

            ' Closes the reader and connection, then disposes the command and connection.
            dr.Close()
            conSQL.Close()
            cmd.Dispose()
            conSQL.Dispose()

        End If

    End Sub

    Private Sub btn_importa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_importa.Click

        Call CreaFileLavoro()

    End Sub

    ''' <summary>
    ''' Saves only the DAT text, without the txtEdm part, to a file the user picks, in the system
    ''' default encoding.
    ''' </summary>
    Private Sub BtnSaveDAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaveDAT.Click

        If txtDAT.Text.Trim = "" Then

            MessageBox.Show("Nessun libretto selezionato o file DAT mancante", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        Dim SD As New SaveFileDialog
        SD.FileName = ""
        SD.Filter = "File DAT Pregeo (*.dat)|*.dat"
        SD.FilterIndex = 0

        If SD.ShowDialog = DialogResult.OK Then

            Dim NomeFile As String = SD.FileName
            Dim SW As StreamWriter

            SW = New StreamWriter(NomeFile, False, System.Text.Encoding.Default)

            SW.Write(txtDAT.Text)
            SW.Close()
            SW.Dispose()

        End If

        SD.Dispose()

    End Sub

    ''' <summary>
    ''' Sizes the window to end 6 pixels past the right and bottom edges of btn_close, then fills
    ''' the tree.
    ''' </summary>
    Private Sub frm_gestlib_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Controllo dimensioni finestra
		Dim wX As Short
		Dim wY As Short

		' Border size is the outer size minus the client size. For example, Width 816, client 800,
		' btn_close Left 700 and Width 90 give a form Width of 700+90+16+6 = 812.
		wX = CType(Me.Width - Me.ClientRectangle.Width, Int16)
		wY = CType(Me.Height - Me.ClientRectangle.Height, Int16)
		Me.Width = btn_close.Left + btn_close.Width + wX + 6
		Me.Height = btn_close.Top + btn_close.Height + wY + 6

		' Aggiornamento della lista delle stampe associate ai libretti
		Call AggiornaListaLibretti()

	End Sub

    Private Sub BtnElimLib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnElimLib.Click

        Call EliminaLibretto()

    End Sub

	Private Sub BtnAnteEdm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnteEdm.Click

        Call AnteprimaEDM()

    End Sub

    Private Sub BtnStampaDAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStampaDAT.Click

        Call StampaDAT()

    End Sub

    ''' <summary>
    ''' Shows the selected graphic. The path comes after the '|' in the item text and is also kept
    ''' in LblEMF for StampaGrafico.
    ''' </summary>
    Private Sub ListSchemi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListSchemi.SelectedIndexChanged

        Dim Stringa As String
        Dim ImgMetaFile As Imaging.Metafile

        Stringa = ListSchemi.SelectedItem.ToString

        ' Items with more than one '|' field have a file; an item such as "Non presenti" falls to
        ' the Else branch.
        If estrai("|", Stringa) > 1 Then

            Stringa = StrEstr(1)

            Try

                ImgMetaFile = New Imaging.Metafile(Stringa)
                ' Kept in the PictureBox as a bitmap of its size, so a repaint shows it again.
                PicEMF.Image = New Bitmap(ImgMetaFile, PicEMF.Size)
                LblEMF.Text = Stringa

            Catch ex As Exception

                MessageBox.Show("Errore imprevisto nelle selezione del libretto" & vbCrLf & ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a load failure LblEMF is empty, so StampaGrafico prints nothing.
                LblEMF.Text = ""

            End Try

        Else

            ' No file for this item: the preview and the stored path are cleared.
            PicEMF.Image = Nothing
            LblEMF.Text = ""

        End If

    End Sub

    Private Sub BtnStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStampa.Click

        Call StampaGrafico()

    End Sub

    ''' <summary>
    ''' Prints the previewed graphic by writing imgpregeo.tmp (page size, margins, title, blank row
    ''' and an ADDIMAGE of the LblEMF file) and opening it in ShowEditor with mode 2.
    ''' </summary>
    Private Sub StampaGrafico()

        If LblEMF.Text.Trim <> "" Then

            If File.Exists(LblEMF.Text) Then

                Using SWprt As New StreamWriter(ThpTempDir & "\imgpregeo.tmp", False, System.Text.Encoding.Default)

                    ' PAGESIZE is followed by two values and PAGEMARGIN by four, one per line.
                    SWprt.WriteLine("PAGESIZE")
                    SWprt.WriteLine("210")
                    SWprt.WriteLine("297")
                    SWprt.WriteLine("PAGEMARGIN")
                    SWprt.WriteLine("15")
                    SWprt.WriteLine("15")
                    SWprt.WriteLine("10")
                    SWprt.WriteLine("15")
                    FormattedText(SWprt, "GRAFICO PREGEO", "Courier New", 12, "&HFF0000FF", "&HFFFFFFFF", 1, 0, 0, 2)
                    EmpityRow(SWprt, 10)
                    ' ADDIMAGE is followed by two size values, then the image path.
                    SWprt.WriteLine("ADDIMAGE")
                    SWprt.WriteLine("660")
                    SWprt.WriteLine("966")
                    SWprt.WriteLine(LblEMF.Text)

                    SWprt.Close()

                End Using

                Using Editor As New ThEditor.ShowEditor

                    Editor.VisualizzaEditor(ThpTempDir & "\imgpregeo.tmp", 2, New Point(0, 0), 0, 0) '1=Documento, 2=Stampa

                End Using

            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes one ADDTEXT block: text, font, size times 20, text and back colour strings, the bold,
    ''' italic and underline flags, then an alignment code.
    ''' </summary>
    Private Sub FormattedText(ByVal MyStreamW As StreamWriter, ByVal MyText As String, ByVal MyFont As String, ByVal DimFont As Short, ByVal FontColor As String, ByVal FontBackColor As String, ByVal Bold As Short, ByVal Italic As Short, ByVal Underline As Short, ByVal Allin As Short)

        MyStreamW.WriteLine("ADDTEXT")        'inserimento testo
        MyStreamW.WriteLine(MyText)        'Etichetta
        MyStreamW.WriteLine(MyFont)
        ' Size is multiplied by 20, so 10 is written as 200 and 16 as 320.
        MyStreamW.WriteLine((DimFont * 20).ToString.Trim)
        MyStreamW.WriteLine(FontColor)
        MyStreamW.WriteLine(FontBackColor)
        MyStreamW.WriteLine(Bold.ToString.Trim)
        MyStreamW.WriteLine(Italic.ToString.Trim)
        MyStreamW.WriteLine(Underline.ToString.Trim)

        ' Alignment 0 to 3 maps to "dx", "sx", "ce" and "gi". Any other value writes no alignment
        ' line, so the block is one line shorter.
        Select Case Allin

            Case 0
                MyStreamW.WriteLine("dx")
            Case 1
                MyStreamW.WriteLine("sx")
            Case 2
                MyStreamW.WriteLine("ce")
            Case 3
                MyStreamW.WriteLine("gi")

        End Select

    End Sub

    ''' <summary>
    ''' Writes an ADDTEXT block holding a single space, with both colour strings set to
    ''' "&amp;HFFFFFFFF". DimRow times 20 sets the row height, so 10 gives 200.
    ''' </summary>
    Private Sub EmpityRow(ByVal MyStreamW As StreamWriter, ByVal DimRow As Short)

        MyStreamW.WriteLine("ADDTEXT")        'inserimento testo
        MyStreamW.WriteLine(" ")        'Etichetta
        MyStreamW.WriteLine("Arial")
        MyStreamW.WriteLine((DimRow * 20).ToString.Trim)
        MyStreamW.WriteLine("&HFFFFFFFF")
        MyStreamW.WriteLine("&HFFFFFFFF")
        MyStreamW.WriteLine("0")
        MyStreamW.WriteLine("0")
        MyStreamW.WriteLine("0")
        MyStreamW.WriteLine("sx")

    End Sub

    ''' <summary>
    ''' Has no body; records are loaded in TreeLib_NodeMouseClick.
    ''' </summary>
    Private Sub TreeLib_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeLib.AfterSelect

    End Sub

End Class
