' PregeoCls works against a Pregeo SQLite database file and a fixed-width comuni.dat table. Each
' database operation first calls GetDatabaseParam, which checks that the file exists and opens,
' and gets the connection string from it. Two of those operations then show the frm_gestlib
' dialog, set up either for managing or for importing, and a third reads one arch2 row into ByRef
' arguments. MonografiaWEB instead splits a point name with estrai and reads the module-level
' StrEstr array that estrai fills. The three directory properties must be set before the dialogs
' or the web lookup are used.
Imports Pregeo1060.VarGlobal
Imports System.Data.SQLite

Public Class PregeoCls
    Implements IDisposable

    Public Property DrasanexDirTemp As String
    Public Property CartellaPregeo As String
    Public Property DrasanexDirRes As String

    ''' <summary>
    ''' Opens the dialog in management mode, with the delete button shown, the import button hidden
    ''' and a 323-high diagnostics box. The dialog is modal and is disposed after it closes.
    ''' </summary>
    Public Sub GestioneLibretti(ByVal FileDbPregeo As String)
        Dim stringaConn As String = ""
        Dim pwdPregeo As String = ""

        ' The wait cursor covers the database check only. It is reset on both branches before
        ' anything is shown, so neither the dialog nor the warning appears with a busy cursor.
        Cursor.Current = Cursors.WaitCursor

        If GetDatabaseParam(stringaConn, FileDbPregeo, pwdPregeo) Then

            Dim sform As New frm_gestlib
            sform.Text = "Gestione libretti Pregeo"
            sform.PregeoDir = CartellaPregeo
            sform.DbConnect = stringaConn
            sform.ThpTempDir = DrasanexDirTemp
            sform.PwdPregeo = pwdPregeo
            sform.txt_diagnostici.Height = 323
            sform.BtnElimLib.Visible = True
            sform.btn_importa.Visible = False

            Cursor.Current = Cursors.Default
            sform.ShowDialog()
            sform.Dispose()
        Else
            Cursor.Current = Cursors.Default
            MessageBox.Show("Accesso al database Pregeo non riuscito. Il file del database potrebbe essere mancante o corrotto.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same flow as GestioneLibretti but in import mode. The form also gets FileDAT and FilePunti,
    ''' the import button is shown, the delete button is hidden and the diagnostics box is 369 high.
    ''' </summary>
    Public Sub ImportaLavoroPregeo(ByVal FileDbPregeo As String, ByVal FileDAT As String, ByVal FilePunti As String)
        Dim stringaConn As String = ""
        Dim PwdPregeo As String = ""

        Cursor.Current = Cursors.WaitCursor

        If GetDatabaseParam(stringaConn, FileDbPregeo, PwdPregeo) Then
            Dim sform As New frm_gestlib

            sform.Text = "Importa lavoro Pregeo"
            sform.PregeoDir = CartellaPregeo
            sform.DbConnect = stringaConn
            sform.FilePunti = FilePunti
            sform.FileDAT = FileDAT
            sform.ThpTempDir = DrasanexDirTemp
            sform.PwdPregeo = PwdPregeo
            sform.txt_diagnostici.Height = 369
            sform.BtnElimLib.Visible = False
            sform.btn_importa.Visible = True

            Cursor.Current = Cursors.Default
            sform.ShowDialog()
            sform.Dispose()
        Else
            Cursor.Current = Cursors.Default
            MessageBox.Show("Accesso al database Pregeo non riuscito. Il file del database potrebbe essere mancante o corrotto.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' NomePF must start with "PF" and hold exactly three parts separated by "/". Otherwise a
    ''' warning is shown and nothing else happens.
    ''' </summary>
    Public Sub MonografiaWEB(ByVal NomePF As String, ByVal StriConnect As String)
        If NomePF.StartsWith("PF") = False Then MessageBox.Show("Selezionare un punto fiduciale (PF)", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
        If IO.File.Exists(DrasanexDirRes + "\misurate\comuni.dat") = False Then MessageBox.Show("Non trovo il file dei Comuni, ricerca impossibile", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub

        Dim nrstr As Int16
        ' estrai overwrites the shared StrEstr array. The reads of StrEstr(1) and StrEstr(2) below
        ' depend on no other estrai call happening in between.
        nrstr = estrai("/", NomePF)
        If nrstr <> 3 Then MessageBox.Show("Nome PF non corretto, deve essere nel formato numero/foglio/codice", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' comuni.dat is read with the system default encoding and treated as fixed-width lines.
        Dim fileDatComu As New IO.StreamReader(DrasanexDirRes + "\misurate\comuni.dat", System.Text.Encoding.Default)
        Try
            Dim coNumerico, StriAppo, StriProd, StriComune, StriProvin, nfoglio As String
            ' A five-character third part keeps only its first four characters, e.g. "A123B"
            ' becomes "A123". Parts of any other length are compared as they stand.
            coNumerico = StrEstr(2)
            If coNumerico.Length = 5 Then
                coNumerico = coNumerico.Substring(0, 4)
            End If
            ' The sheet part is cut to at most three characters. Then up to two leading zeros are
            ' dropped, so "007" becomes "7" and "012" becomes "12".
            StrEstr(1) = Microsoft.VisualBasic.Left(StrEstr(1), 3)
            If StrEstr(1).StartsWith("0") Then
                StrEstr(1) = StrEstr(1).Substring(1)
            End If
            If StrEstr(1).StartsWith("0") Then
                StrEstr(1) = StrEstr(1).Substring(1)
            End If
            nfoglio = StrEstr(1)

            Do While Not fileDatComu.EndOfStream
                StriAppo = fileDatComu.ReadLine
                ' Characters 56 to 60 of each line are compared with the code, characters 6 to 55
                ' give the name, and the last three give the province. Only the first matching
                ' line opens a URL. If no line matches, nothing opens and no message is shown.
                If coNumerico = UCase(Trim(Mid(StriAppo, 56, 5))) Then
                    StriComune = UCase(Trim(Mid(StriAppo, 6, 50)))
                    StriProvin = UCase(Trim(Microsoft.VisualBasic.Right(StriAppo, 3)))
                    ' StriConnect is used as the URL prefix, and the values are appended without
                    ' any encoding.
                    StriProd = StriConnect + "provincia=" + StriProvin + "&comune=" + StriComune & "&co=" + coNumerico + "&foglio=" + nfoglio
                    ApriURL(StriProd)
                    Exit Do
                End If
            Loop
        Finally
            fileDatComu.Close()
            fileDatComu.Dispose()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True only when a row with the given IDLibretto is found, and only then are the ByRef
    ''' arguments written. Null columns become "" or 0. If the database check fails, a warning is
    ''' shown and False is returned.
    ''' </summary>
    Public Function LeggeCampiMDB_Pregeo(ByVal FileDbPregeo As String, ByVal idLibPregeo As Integer, Optional ByRef Stato As String = "", Optional ByRef Protocollo As String = "", Optional ByRef Natura As String = "", Optional ByRef EstrattoAssociato As Integer = 0, Optional ByRef NomeFileEstrattoEMP As String = "", Optional ByRef Nomedat As String = "", Optional ByRef Datae As String = "", Optional ByRef dat As String = "", Optional ByRef Diagnostici As String = "", Optional ByRef StriAgg As String = "") As Boolean

        Dim stringaConn As String = ""
        Dim pwdPregeo As String = ""

        Cursor.Current = Cursors.WaitCursor

        If GetDatabaseParam(stringaConn, FileDbPregeo, pwdPregeo) Then
            Dim SQLLiteConn As New SQLiteConnection(stringaConn)
            SQLLiteConn.Open()

            Dim q2 = "select * from arch2"
            Dim SQLLiteCmd = New SQLiteCommand(q2, SQLLiteConn)

            ' The whole arch2 table is read, and the matching row is found by comparing each row's
            ' IDLibretto here rather than in the SQL.
            Dim fil2 As SQLiteDataReader = SQLLiteCmd.ExecuteReader()
            Dim trovato As Boolean = False
            Try

                Do While fil2.Read
                    If fil2("IDLibretto") = idLibPregeo Then
                        Stato = If(IsDBNull(fil2("Stato")), "", fil2("Stato"))
                        Protocollo = If(IsDBNull(fil2("Protocollo")), "", fil2("Protocollo"))
                        Natura = If(IsDBNull(fil2("Natura")), "", fil2("Natura"))
                        EstrattoAssociato = If(IsDBNull(fil2("EstrattoAssociato")), 0, fil2("EstrattoAssociato"))
                        NomeFileEstrattoEMP = If(IsDBNull(fil2("NomeFileEstrattoEMP")), "", fil2("NomeFileEstrattoEMP"))
                        Nomedat = If(IsDBNull(fil2("Nomedat")), "", fil2("Nomedat"))
                        Datae = If(IsDBNull(fil2("Datae")), "", fil2("Datae"))
                        dat = If(IsDBNull(fil2("dat")), "", fil2("dat"))
                        Diagnostici = If(IsDBNull(fil2("diagnostici")), "", fil2("diagnostici"))
                        ' The diagnostics text is stored with "~" as its line separator, and each
                        ' one is turned back into CRLF.
                        Diagnostici = Diagnostici.Replace("~", vbCrLf)
                        StriAgg = If(IsDBNull(fil2("agg")), "", fil2("agg"))
                        trovato = True
                        Exit Do
                    End If
                Loop

            Finally
                ' The reader is closed before the command and the connection are released, whether
                ' or not a row was found.
                fil2.Close()
                SQLLiteCmd.Dispose()
                SQLLiteConn.Close()
                SQLLiteConn.Dispose()
            End Try

            Cursor.Current = Cursors.Default
            Return trovato
        Else
            Cursor.Current = Cursors.Default
            MessageBox.Show("Accesso al database Pregeo non riuscito. Il file del database potrebbe essere mancante o corrotto.", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

    End Function

    ''' <summary>
    ''' A missing file returns False without a message, so callers show only their own generic
    ''' warning. If opening fails, the exception text is shown first, so the user sees two messages.
    ''' </summary>
    Private Function GetDatabaseParam(ByRef StringaConn As String, ByVal FileDbPregeo As String, ByRef PwdPregeo As String) As Boolean
        ' Controllo la presenza e l'accessibilità del db Pregeo,
        ' ottengo la stringa di connessione da passare al database

        If IO.File.Exists(FileDbPregeo) = False Then
            Return False
        End If

        ' The connection string is built from the file path alone, using SQLite format version 3,
        ' with no password.
        StringaConn = "Data Source=" & FileDbPregeo & ";Version=3;"
        PwdPregeo = ""

        ' controllo se riesco ad accedere
        Dim SQLLiteConn As New SQLiteConnection(StringaConn)
        Try
            ' apertura connessione
            Dim pregConnAccess As New SQLiteConnection(StringaConn)
            ' The connection is opened and closed at once, only to prove the file is readable as
            ' SQLite.
            pregConnAccess.Open()
            pregConnAccess.Close()
            pregConnAccess.Dispose()

            Return True
        Catch ex As Exception
            MessageBox.Show("Errore accesso database" & Chr(13) & Chr(10) & ex.Message, "Accesso Pregeo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            PwdPregeo = ""
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the text keeping only lines that are not blank, each ending in CRLF. For example,
    ''' "a" CRLF CRLF "b" becomes "a" CRLF "b" CRLF. Like MonografiaWEB, it overwrites the shared
    ''' StrEstr array.
    ''' </summary>
    Private Sub TogliRigheVuote(ByRef StriPass As String)

        Dim i As Int16
        Dim nr As Int16
        nr = estrai(vbCrLf, StriPass)
        StriPass = ""
        For i = 0 To nr - 1
            If StrEstr(i).Trim <> "" Then
                StriPass = StriPass + StrEstr(i) + vbCrLf
            End If
        Next
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' StrEstr and FileScambio are module-level, so disposing any one instance clears them for
        ' all code that uses them.
        If Not Me.disposedValue Then
            If disposing Then
                StrEstr = Nothing
                FileScambio = ""
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Sub Dispose(disposing As Boolean).
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object, since cleanup has already been
        ' done.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
