' Runs a four-page wizard that imports survey points from a delimited text file. Page 0 picks the
' file and the point type. Page 1 sets the separator, start row and fields to drop, then
' CaricaFile loads up to six fields per line into ListDati. Page 2 lets the user tag each ListDati
' column with a role through a context menu, and CostruzioneTabella copies the tagged cells into
' ListDefi in a fixed order. Finishing fills the public arrays and Tipo from ListDefi and hides
' the form. The field passo holds the page, and both navigation handlers switch on it, so panel,
' label and passo must change together.
Imports System.IO
Imports ThEditor
Imports CubeDoc
Imports AppShared

Public Class FrmImpASCII_graf

    ''' <summary>
    ''' Filled only by ImportaTabellaPunti, each array sized to the row count plus one; index 0
    ''' stays unused and imported row k sits at index k.
    ''' </summary>
    Public NomiP() As String
    Public Cx() As Double
    Public Cy() As Double
    Public Cz() As Double
    Public Descr() As String
    Public CodeP() As String
    ''' <summary>
    ''' Set to 0 when OpPuntiTopo is checked and to 1 for OpPuntiCAD; if neither is checked it keeps
    ''' its previous value.
    ''' </summary>
    Public Tipo As Short

    ''' <summary>
    ''' Set only by btnAnnulla_Click; the finishing path hides the form without touching it.
    ''' </summary>
    Public Annulla As Boolean

    ''' <summary>
    ''' Current wizard page, 0 to 3; btnAvanti advances it after validating and btnIndietro steps it
    ''' back.
    ''' </summary>
    Dim passo As Short
    ''' <summary>
    ''' Index of the ListDati column last clicked, read by every role menu handler that follows.
    ''' </summary>
    Dim ColClick As Short

    Private Sub btnSelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelFile.Click
        Dim Filedlg As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Filedlg.FileName = ""
        Filedlg.Filter = MsgLoader.GetMsg(10537) & " (*.*)|*.*"
        If Filedlg.ShowDialog() = Windows.Forms.DialogResult.OK Then txt_file.Text = Filedlg.FileName
        Filedlg.Dispose()
    End Sub

    Private Sub btnEditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditFile.Click
        ' A path that does not exist makes the click do nothing.
        If System.IO.File.Exists(txt_file.Text) Then
            Dim Edit As New ShowEditor
            Edit.VisualizzaEditor(txt_file.Text, 4, Nothing, 0, 0)
        End If
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        Select Case passo
            Case 0
                ' accade quando impostiamo la selezione del file da importare
                If txt_file.Text.Trim() = "" Then
                    MessageBox.Show(MsgLoader.GetMsg(10538), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                End If
                If Not System.IO.File.Exists(txt_file.Text) Then
                    MessageBox.Show(MsgLoader.GetMsg(10540), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                End If
                ' Rebuilt on every pass so all 20 entries start unchecked; CaricaFile reads them
                ' by index, and a checked entry drops that field from every line.
                ListElim.Items.Clear()

                Dim i As Short
                For i = 1 To 20
                    ListElim.Items.Add(MsgLoader.GetMsg(10541) & " " & i.ToString.Trim())
                Next
                Box1.BringToFront()
                passo += 1
                btnIndietro.Enabled = True
                lbl_istruz.Text = MsgLoader.GetMsg(10542)

            Case 1
                ' accade quando andiamo ad impostare come separare le colonne            
                If op_sep9.Checked And txt_sep.Text = "" Then MessageBox.Show(MsgLoader.GetMsg(10543), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                Cursor.Current = Cursors.WaitCursor
                ListDati.SuspendLayout()
                ' CaricaFile clears and refills ListDati, so going back and forward again rereads
                ' the file with the current options.
                CaricaFile()
                ListDati.ResumeLayout()
                Cursor.Current = Cursors.Default
                ' An empty result, such as a file of blank lines or a start row past the end,
                ' keeps the wizard on this page.
                If ListDati.Items.Count = 0 Then MessageBox.Show(MsgLoader.GetMsg(10544), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                Box2.BringToFront()
                passo += 1
                lbl_istruz.Text = MsgLoader.GetMsg(10545) & vbNewLine & MsgLoader.GetMsg(10546)

            Case 2
                ' accade quando impostiamo che cosa i dati rappresentano
                If Not ControlloColonne() Then Exit Sub
                Cursor.Current = Cursors.WaitCursor
                ListDefi.SuspendLayout()
                CostruzioneTabella()
                ListDefi.ResumeLayout()
                Cursor.Current = Cursors.Default
                Box3.BringToFront()
                passo += 1
                lbl_istruz.Text = MsgLoader.GetMsg(10547)
                ' The button gets a finishing label for the last page; btnIndietro puts back the
                ' normal label.
                btnAvanti.Text = MsgLoader.GetMsg(10548)
            Case 3
                ' accade quando restituisco i punti al programma 
                ImportaTabellaPunti()
                ' Hide keeps this instance alive, so its public arrays and Tipo can still be read
                ' after the form disappears.
                Me.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' Each column gets the default header built from message 2501 plus its 1-based number. That
    ''' exact text marks a column as untagged for ControlloColonne, the role menu handlers and
    ''' CancellaToolStripMenuItem_Click.
    ''' </summary>
    Private Sub ImpostaLista()
        ' impostiamo la lista        
        With ListDati
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = False
            .CheckBoxes = False
            .Items.Clear()
            .Columns.Clear()
            .Columns.Add(MsgLoader.GetMsg(2501) & " 1", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(2501) & " 2", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(2501) & " 3", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(2501) & " 4", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(2501) & " 5", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(2501) & " 6", 70, HorizontalAlignment.Left)
        End With
    End Sub

    Private Sub CostruzioneTabella()
        With ListDefi
            Dim i, j As Integer
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .MultiSelect = False
            .CheckBoxes = False
            .Items.Clear()
            .Columns.Clear()
            .Columns.Add(MsgLoader.GetMsg(10549), 70, HorizontalAlignment.Left)
            .Columns.Add("X", 70, HorizontalAlignment.Left)
            .Columns.Add("Y", 70, HorizontalAlignment.Left)
            .Columns.Add("Z", 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(10550), 70, HorizontalAlignment.Left)
            .Columns.Add(MsgLoader.GetMsg(10551), 70, HorizontalAlignment.Left)
            ' Every cell starts as "nn", so a role that no column carries still has text; later
            ' Val("nn") turns it into 0.
            For i = 0 To ListDati.Items.Count - 1
                ListDefi.Items.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ListDefi.Items(i).SubItems.Add("nn")
                ' Columns are matched by header text, scanning left to right. If two columns carry
                ' the same role, the rightmost one's value is kept.
                For j = 0 To ListDati.Columns.Count - 1
                    Select Case ListDati.Columns(j).Text
                        Case MsgLoader.GetMsg(10549)
                            If j = 0 Then
                                ListDefi.Items(i).Text = ListDati.Items(i).Text
                            Else
                                ListDefi.Items(i).Text = ListDati.Items(i).SubItems(j).Text
                            End If
                        Case "X"
                            If j = 0 Then
                                ' Val only accepts a period as decimal mark, so commas are swapped
                                ' here. Example: "12,5" becomes "12.5", and Val later reads 12.5
                                ' instead of 12.
                                ListDefi.Items(i).SubItems(1).Text = ListDati.Items(i).Text.Replace(",", ".")
                            Else
                                ListDefi.Items(i).SubItems(1).Text = ListDati.Items(i).SubItems(j).Text.Replace(",", ".")
                            End If
                        Case "Y"
                            If j = 0 Then
                                ListDefi.Items(i).SubItems(2).Text = ListDati.Items(i).Text.Replace(",", ".")
                            Else
                                ListDefi.Items(i).SubItems(2).Text = ListDati.Items(i).SubItems(j).Text.Replace(",", ".")
                            End If
                        Case "Z"
                            If j = 0 Then
                                ListDefi.Items(i).SubItems(3).Text = ListDati.Items(i).Text.Replace(",", ".")
                            Else
                                ListDefi.Items(i).SubItems(3).Text = ListDati.Items(i).SubItems(j).Text.Replace(",", ".")
                            End If
                        Case MsgLoader.GetMsg(10550)
                            If j = 0 Then
                                ListDefi.Items(i).SubItems(4).Text = ListDati.Items(i).Text
                            Else
                                ListDefi.Items(i).SubItems(4).Text = ListDati.Items(i).SubItems(j).Text
                            End If
                        Case MsgLoader.GetMsg(10551)
                            If j = 0 Then
                                ListDefi.Items(i).SubItems(5).Text = ListDati.Items(i).Text
                            Else
                                ListDefi.Items(i).SubItems(5).Text = ListDati.Items(i).SubItems(j).Text
                            End If
                    End Select
                Next
            Next
        End With
    End Sub

    Private Sub CaricaFile()
        '
        ' Qui leggiamo il file e 
        '
        ImpostaLista()
        ' If no option is checked, SepChar stays empty. op_sep8 uses "|" because SistemaRiga first
        ' turns runs of spaces into that character.
        Dim SepChar As String = ""
        If Me.op_sep1.Checked = True Then
            'virgola
            SepChar = ","
        ElseIf Me.op_sep2.Checked = True Then
            'punto e virgola
            SepChar = ";"
        ElseIf Me.op_sep3.Checked = True Then
            'slash
            SepChar = "/"
        ElseIf Me.op_sep4.Checked = True Then
            'backslash
            SepChar = "\"
        ElseIf Me.op_sep5.Checked = True Then
            'due punti
            SepChar = ":"
        ElseIf Me.op_sep6.Checked = True Then
            'tabulazione
            SepChar = vbTab
        ElseIf Me.op_sep7.Checked = True Then
            'spazio
            SepChar = " "
        ElseIf Me.op_sep8.Checked = True Then
            'insieme di spazi
            SepChar = "|"
        ElseIf Me.op_sep9.Checked = True Then
            'altro
            SepChar = txt_sep.Text
        End If

        Dim ns, nc, i, j As Integer
        Dim Buffer As String
        ' The main reader opens the file only after GetFileEncoding has closed its own reader.
        Dim t1 As New System.IO.StreamReader(txt_file.Text, GetFileEncoding(txt_file.Text))
        ' Val of blank or non-numeric text gives 0, so any value up to 1 starts from the first
        ' non-blank line.
        nc = CInt(Val(txt_riga.Text))
        ns = 0
        Do While Not t1.EndOfStream
            Buffer = t1.ReadLine()
            ' Blank lines are neither counted toward the start row nor loaded.
            If Buffer.Trim() <> "" Then
                ns += 1
                ' nc is the 1-based start row (blank or 0 reads from the first line). Example: start
                ' row 3 puts the third non-blank line in item 0.
                If nc <= ns Then
                    If op_sep8.Checked Then SistemaRiga(Buffer)
                    ' The trailing separator terminates the last field as well.
                    Buffer = Buffer & SepChar
                    j = estrai(SepChar, Buffer)
                    Buffer = ""
                    ' Capping at 19 keeps the index into ListElim inside its 20 entries; any
                    ' fields past the nineteenth are dropped.
                    If j > 19 Then j = 19
                    ' Unchecked fields are joined into a new line and split again, so the kept
                    ' fields are renumbered. Example: "P1,10,20,30" with entry 3 checked becomes
                    ' "P1,10,30,", which gives P1, 10 and 30.
                    For i = 0 To j - 1
                        If ListElim.GetItemCheckState(i) = CheckState.Unchecked Then Buffer = Buffer & StrEstr(i) & SepChar
                    Next
                    j = estrai(SepChar, Buffer)
                    ' Field 0 becomes the item text and fields 1 to 5 become subitems. Missing
                    ' fields are padded with "", so every row has six cells for ControlloColonne
                    ' and CostruzioneTabella to index.
                    ListDati.Items.Add(StrEstr(0))
                    For i = 2 To 6
                        If i <= j Then
                            ListDati.Items(ListDati.Items.Count - 1).SubItems.Add(StrEstr(i - 1))
                        Else
                            ListDati.Items(ListDati.Items.Count - 1).SubItems.Add("")
                        End If
                    Next
                End If
            End If
        Loop
        t1.Close()
        t1.Dispose()
    End Sub

    ''' <summary>
    ''' StreamReader checks for a byte order mark only when it first reads, so one character is read
    ''' before asking for CurrentEncoding. A file without a mark, or an empty one, reports the
    ''' reader's default UTF-8.
    ''' </summary>
    Private Function GetFileEncoding(ByVal filePath As String) As System.Text.Encoding
        Using reader As New StreamReader(filePath, True)
            reader.Read()
            Return reader.CurrentEncoding
        End Using
    End Function

    ''' <summary>
    ''' Replaces space runs of 50 down to 2 with "|", longest first, so a run becomes one separator
    ''' while single spaces stay. Example: five spaces become "|" when n reaches 5. A run of 53
    ''' becomes "|" plus three spaces at n=50, then "||" at n=3.
    ''' </summary>
    Private Sub SistemaRiga(ByRef va As String)
        Dim n As Short = 50
        Do
            Dim sp As String = Space(n)
            va = va.Replace(sp, "|")
            n -= 1
        Loop Until n < 2
    End Sub

    ''' <summary>
    ''' Only the first data row is checked: any column still under its default header that holds
    ''' text there blocks the step. Example: column 3 untagged with "5.2" in row 0 shows the message
    ''' for 3 and returns False.
    ''' </summary>
    Private Function ControlloColonne() As Boolean
        ' Column 0 is checked by itself through the item text; the loop below covers columns 2
        ' onward through their subitems.
        If ListDati.Columns(0).Text = MsgLoader.GetMsg(2501) & " 1" And ListDati.Items(0).Text <> "" Then
            MessageBox.Show(MsgLoader.GetMsg(10552), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
        End If
        Dim i As Short
        For i = 2 To ListDati.Columns.Count
            If ListDati.Columns(i - 1).Text = MsgLoader.GetMsg(2501) & " " & i.ToString.Trim And ListDati.Items(0).SubItems(i - 1).Text <> "" Then
                MessageBox.Show(MsgLoader.GetMsg(10553) & " " & i.ToString.Trim() & " " & MsgLoader.GetMsg(10554), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads ListDefi, which CostruzioneTabella already laid out as name, X, Y, Z, description and
    ''' code, so the column order of the source file no longer matters.
    ''' </summary>
    Private Sub ImportaTabellaPunti()

        '
        ' Restituzione punti alla funzione che ha effettuato la chiamata
        '
        If OpPuntiTopo.Checked Then
            Tipo = 0
        ElseIf OpPuntiCAD.Checked Then
            Tipo = 1
        End If
        Dim opord As Boolean = False
        If RadioButtonOrdine1.Checked Then opord = True
        ' Size Count gives indices 0 to Count; rows fill 1 to Count.
        ReDim NomiP(ListDefi.Items.Count)
        ReDim Cx(ListDefi.Items.Count)
        ReDim Cy(ListDefi.Items.Count)
        ReDim Cz(ListDefi.Items.Count)
        ReDim Descr(ListDefi.Items.Count)
        ReDim CodeP(ListDefi.Items.Count)
        Dim j As Integer
        For i As Integer = 0 To ListDefi.Items.Count - 1
            ' X is always SubItems(1) of ListDefi, whatever the order. With "X,Y,Z" the points are
            ' named by their 1-based row number.
            If opord = True Then
                NomiP(i + 1) = ListDefi.Items(i).Text.ToUpper()
                j = 0
            Else
                NomiP(i + 1) = (i + 1).ToString()
                j = 0
            End If
            ' Val reads the leading number and ignores the rest, so a cell still holding "nn"
            ' imports as 0.
            Cx(i + 1) = Val(ListDefi.Items(i).SubItems(j + 1).Text)
            Cy(i + 1) = Val(ListDefi.Items(i).SubItems(j + 2).Text)
            Cz(i + 1) = Val(ListDefi.Items(i).SubItems(j + 3).Text)
            ' An untagged description or code comes through as the literal "nn".
            Descr(i + 1) = ListDefi.Items(i).SubItems(j + 4).Text
            CodeP(i + 1) = ListDefi.Items(i).SubItems(j + 5).Text
        Next
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each case undoes the matching page change in btnAvanti_Click: it restores the previous
    ''' panel, passo and instruction text. Leaving page 1 also disables this button again.
    ''' </summary>
    Private Sub btnIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIndietro.Click
        Select Case passo
            Case 1
                Box0.BringToFront()
                passo -= 1
                btnIndietro.Enabled = False
                lbl_istruz.Text = MsgLoader.GetMsg(10502)
            Case 2
                Box1.BringToFront()
                passo -= 1
                lbl_istruz.Text = MsgLoader.GetMsg(10542)
            Case 3
                Box2.BringToFront()
                passo -= 1
                lbl_istruz.Text = MsgLoader.GetMsg(10545) & vbNewLine & MsgLoader.GetMsg(10546)
                btnAvanti.Text = MsgLoader.GetMsg(10555)
        End Select
    End Sub

    Private Sub ListDati_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListDati.ColumnClick
        ColClick = e.Column
        ' The menu opens at the mouse; the chosen item then acts on the column saved in ColClick.
        ContextMenuPunti.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub NomePuntoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NomePuntoToolStripMenuItem.Click
        ' Only a column still under its default header can be tagged. A tagged column must be
        ' reset with CancellaToolStripMenuItem_Click before it can get another role.
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = MsgLoader.GetMsg(10549)
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub CoordinataXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordinataXToolStripMenuItem.Click
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = "X"
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub CoordinataYToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordinataYToolStripMenuItem.Click
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = "Y"
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub CoordinataZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoordinataZToolStripMenuItem.Click
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = "Z"
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub DescrizioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescrizioneToolStripMenuItem.Click
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = MsgLoader.GetMsg(10550)
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub CodiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodiceToolStripMenuItem.Click
        If ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ListDati.Columns(ColClick).Text = MsgLoader.GetMsg(10551)
        Else
            MessageBox.Show(MsgLoader.GetMsg(10556), MsgLoader.GetMsg(10539), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub CancellaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaToolStripMenuItem.Click
        If Not ListDati.Columns(ColClick).Text.StartsWith(MsgLoader.GetMsg(2501)) Then
            ' Rebuilds the default header from the 1-based column number, matching ImpostaLista,
            ' so ControlloColonne and the role handlers treat the column as untagged again.
            ListDati.Columns(ColClick).Text = MsgLoader.GetMsg(2501) & " " & (ColClick + 1).ToString.Trim
        End If
    End Sub

    Private Sub frm_imp_ascii_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim brush As New SolidBrush(Color.White)
        ' Paints a white band 60 pixels tall across the top and gives the instruction label the
        ' same color, so the label blends into it.
        e.Graphics.FillRectangle(brush, 0, 0, Me.ClientRectangle.Width, 60)
        lbl_istruz.BackColor = brush.Color
        e.Graphics.DrawImage(My.Resources.wizard, 10, 4, 47, 53)
        brush.Dispose()
    End Sub

    Private Sub frm_imp_ascii_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicaMessaggi()
        ' con  questo aggiusto la misura della forma e dell'area grafica
        Dim xb As Short = Me.Width - Me.ClientRectangle.Width
        Dim yb As Short = Me.Height - Me.ClientRectangle.Height
        Me.Width = btnAnnulla.Left + btnAnnulla.Width + xb + 6
        Me.Height = btnAnnulla.Top + btnAnnulla.Height + yb + 6
        ' The naming option starts checked, so by default the points take their names from the
        ' tagged name column.
        RadioButtonOrdine1.Checked = True
        Box0.BringToFront()
    End Sub

    Private Sub Box0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Box0.Enter

    End Sub

    ''' <summary>
    ''' Sets every caption, label and menu text from MsgLoader by message number.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        Me.lbl_istruz.Text = MsgLoader.GetMsg(10502)
        Me.Text = MsgLoader.GetMsg(10503)
        Me.btnAnnulla.Text = MsgLoader.GetMsg(10504)
        Me.btnIndietro.Text = MsgLoader.GetMsg(10505)
        Me.btnAvanti.Text = MsgLoader.GetMsg(10506)
        Me.Box0.Text = MsgLoader.GetMsg(10507)
        Me.OpPuntiCAD.Text = MsgLoader.GetMsg(10508)
        Me.Label5.Text = MsgLoader.GetMsg(10509)
        Me.OpPuntiTopo.Text = MsgLoader.GetMsg(10510)
        Me.Label4.Text = MsgLoader.GetMsg(10511)
        Me.btnEditFile.Text = MsgLoader.GetMsg(10512)
        Me.Box1.Text = MsgLoader.GetMsg(10513)
        Me.RadioButtonOrdine1.Text = MsgLoader.GetMsg(10514)
        Me.Label3.Text = MsgLoader.GetMsg(10515) & vbNewLine & MsgLoader.GetMsg(10516)
        Me.Label2.Text = MsgLoader.GetMsg(10517)
        Me.op_sep9.Text = MsgLoader.GetMsg(10518)
        Me.op_sep8.Text = MsgLoader.GetMsg(10519)
        Me.op_sep7.Text = MsgLoader.GetMsg(10520)
        Me.op_sep6.Text = MsgLoader.GetMsg(10521)
        Me.op_sep5.Text = MsgLoader.GetMsg(10522)
        Me.op_sep4.Text = MsgLoader.GetMsg(10523)
        Me.op_sep3.Text = MsgLoader.GetMsg(10524)
        Me.op_sep2.Text = MsgLoader.GetMsg(10525)
        Me.op_sep1.Text = MsgLoader.GetMsg(10526)
        Me.Label1.Text = MsgLoader.GetMsg(10527)
        Me.Box2.Text = MsgLoader.GetMsg(10528)
        Me.Box3.Text = MsgLoader.GetMsg(10529)
        Me.NomePuntoToolStripMenuItem.Text = MsgLoader.GetMsg(10530)
        Me.CoordinataXToolStripMenuItem.Text = MsgLoader.GetMsg(10531)
        Me.CoordinataYToolStripMenuItem.Text = MsgLoader.GetMsg(10532)
        Me.CoordinataZToolStripMenuItem.Text = MsgLoader.GetMsg(10533)
        Me.DescrizioneToolStripMenuItem.Text = MsgLoader.GetMsg(10534)
        Me.CodiceToolStripMenuItem.Text = MsgLoader.GetMsg(10535)
        Me.CancellaToolStripMenuItem.Text = MsgLoader.GetMsg(10536)
    End Sub

End Class
