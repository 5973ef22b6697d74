''' <summary>
''' Modal colour picker that lets the user choose an index into GlobalColorTable.ColorTable and
''' hands it back through IndexColorSel. On its first paint, PicColor gets a grid of table entries
''' 10–249. Separate buttons cover index 0, indices 1–9, the 250–255 and 256–261 ranges, three
''' survey shortcuts and a "by layer" choice. Every choice ends up in LblColSel: its Text holds the
''' index or a localized sentinel message, and setting its BackColor raises BackColorChanged, which
''' fixes the text contrast and the RGB readout. IndexColorSel hides rows according to Tipo, shows
''' the form modally, turns LblColSel.Text into a number and then closes and disposes the form.
''' </summary>
Public Class frm_colori
#Region "Variabili Form"
    Public sfondografica As Short ' Stabilisce se lo sfondo della grafica è nero o bianco -1 = bianco
    ''' <summary>
    ''' Filled by estrai with every piece of the last split string, empty pieces included; each call
    ''' replaces the previous contents.
    ''' </summary>
    Public StrEstr() As String  ' serve per l'apertura del file sorgente di configurazione
    ''' <summary>
    ''' Gate for LblColSel_BackColorChanged: while False the handler returns at once without reading
    ''' the label.
    ''' </summary>
    Public checkEvents As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
        ApplicaMessaggi()
        ' Enabled last, after the controls exist and ApplicaMessaggi has written the sentinel text
        ' into LblColSel, so BackColor changes made during setup cannot run the handler against
        ' designer text that Convert.ToInt16 might not parse.
        checkEvents = True
    End Sub

#Region "MakeColorTable"

    ''' <summary>
    ''' Paints the colour grid into an off-screen bitmap, hands a copy to PicColor, and recolours
    ''' the fixed buttons from the same table. PicColor_Paint calls it once, when PicColor has no
    ''' image yet.
    ''' </summary>
    Public Sub MakeColorTable()
        Dim colorbrush As New Drawing.SolidBrush(Drawing.Color.Black)
        Dim tmppoint As Point
        Dim X As Integer
        Dim I As Integer

        ' The bitmap takes PicColor's size and the resolution of its screen graphics; the squares
        ' reach x=528 and y=174, the same bounds PicColor_MouseClick tests against.
        Dim tmpBmp As New Bitmap(PicColor.Size.Width, PicColor.Size.Height, PicColor.CreateGraphics)
        Dim Grafica As Drawing.Graphics = Drawing.Graphics.FromImage(tmpBmp)
        Grafica.Clear(PicColor.BackColor)

        'Codice colore variabile
        'Disegno tabella generale dei colori (quadratino di 20 pixel)
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        ' The grid has ten rows of 24 squares, each 20x15 on a 22-pixel pitch, and index = row
        ' base + 10 * column. The row bases run 19,17,15,13,11 and then 10,12,14,16,18, so every
        ' index from 10 to 249 appears exactly once. For example, row 6, column 3 is 10 + 20 = 30,
        ' drawn at x=46, y=91.
        I = 19
        Do While I <= 249
            tmppoint.Y = 2
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 2
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 17
        Do While I <= 247
            tmppoint.Y = 19
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 3
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 15
        Do While I <= 245
            tmppoint.Y = 36
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 4
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 13
        Do While I <= 243
            tmppoint.Y = 53
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 5
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 11
        Do While I <= 241
            tmppoint.Y = 70
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 6
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        ' Row 6 starts at y=91 instead of 87, leaving a 6-pixel gap between the odd-based upper
        ' block and the even-based lower block; the click ranges in PicColor_MouseClick follow
        ' this offset.
        I = 10
        Do While I <= 240
            tmppoint.Y = 91
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 7
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 12
        Do While I <= 242
            tmppoint.Y = 108
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 8
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 14
        Do While I <= 244
            tmppoint.Y = 125
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 9
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 16
        Do While I <= 246
            tmppoint.Y = 142
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop
        'Disegno riga 10
        X = 2 '2 pixel di spazio a sinistra iniziale Per la prima linea
        I = 18
        Do While I <= 248
            tmppoint.Y = 159
            tmppoint.X = X
            X += 22 '1 + LarghQuadrato + 1
            colorbrush.Color = GlobalColorTable.ColorTable(I)
            Grafica.FillRectangle(colorbrush, tmppoint.X, tmppoint.Y, 20, 15)
            I += 10
        Loop

        'Assegna immagine su control
        PicColor.Image = tmpBmp.Clone

        'Libero risorse
        colorbrush.Dispose()
        ' Image was given a clone just above, so the working bitmap and its Graphics can be
        ' released without leaving PicColor pointing at a disposed image.
        tmpBmp.Dispose()
        Grafica.Dispose()

        'Aggiorno colori principali
        btn_1.BackColor = GlobalColorTable.ColorTable(1)
        btn_2.BackColor = GlobalColorTable.ColorTable(2)
        btn_3.BackColor = GlobalColorTable.ColorTable(3)
        btn_4.BackColor = GlobalColorTable.ColorTable(4)
        btn_5.BackColor = GlobalColorTable.ColorTable(5)
        btn_6.BackColor = GlobalColorTable.ColorTable(6)
        btn_7.BackColor = GlobalColorTable.ColorTable(7)
        btn_8.BackColor = GlobalColorTable.ColorTable(8)
        btn_9.BackColor = GlobalColorTable.ColorTable(9)

        btn_250.BackColor = GlobalColorTable.ColorTable(250)
        btn_251.BackColor = GlobalColorTable.ColorTable(251)
        btn_252.BackColor = GlobalColorTable.ColorTable(252)
        btn_253.BackColor = GlobalColorTable.ColorTable(253)
        btn_254.BackColor = GlobalColorTable.ColorTable(254)
        btn_255.BackColor = GlobalColorTable.ColorTable(255)

        'Colori logici
        btn_256.BackColor = GlobalColorTable.ColorTable(256)
        btn_257.BackColor = GlobalColorTable.ColorTable(257)
        btn_258.BackColor = GlobalColorTable.ColorTable(258)
        btn_259.BackColor = GlobalColorTable.ColorTable(259)
        btn_260.BackColor = GlobalColorTable.ColorTable(260)
        btn_261.BackColor = GlobalColorTable.ColorTable(261)

    End Sub

#End Region

    ''' <summary>
    ''' Splits StriTot on the separator cr into StrEstr and returns the number of pieces, so callers
    ''' can then read the pieces from StrEstr.
    ''' </summary>
    Public Function estrai(ByVal cr As String, ByVal StriTot As String) As Integer
        Dim NumeroVettori As Integer

        ' StringSplitOptions.None keeps empty pieces: splitting "a;;b" on ";" gives 3 elements,
        ' and an empty StriTot gives one empty element, so the count is at least 1 for any
        ' non-null input.
        StrEstr = StriTot.Split(New String() {cr}, StringSplitOptions.None)
        Try
            NumeroVettori = StrEstr.GetUpperBound(0) + 1
        Catch ex As Exception
            NumeroVettori = 0
        End Try

        'Torno in NumVariabili Il Numero Di Variabili Dichiarate nella stringa
        estrai = NumeroVettori

    End Function

#Region "PicColor"

    ''' <summary>
    ''' Maps a click on the grid back to a table index with the same geometry MakeColorTable draws:
    ''' the Y band chooses the row base, then the X band adds 10 for each column. The result is
    ''' written to LblColSel, with Text set before BackColor.
    ''' </summary>
    Public Sub PicColor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PicColor.MouseClick
        Dim coloredit As Short
        'Identifico riga del quadratino
        If e.Y >= 2 And e.Y <= 17 Then coloredit = 19
        If e.Y >= 19 And e.Y <= 34 Then coloredit = 17
        If e.Y >= 36 And e.Y <= 51 Then coloredit = 15
        If e.Y >= 53 And e.Y <= 68 Then coloredit = 13
        If e.Y >= 70 And e.Y <= 85 Then coloredit = 11
        If e.Y >= 91 And e.Y <= 106 Then coloredit = 10
        If e.Y >= 108 And e.Y <= 123 Then coloredit = 12
        If e.Y >= 125 And e.Y <= 140 Then coloredit = 14
        If e.Y >= 142 And e.Y <= 157 Then coloredit = 16
        If e.Y >= 159 And e.Y <= 174 Then coloredit = 18
        'Identifico riquadrino
        If e.X >= 2 And e.X <= 22 Then
            LblColSel.Text = coloredit.ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit)
        End If
        If e.X >= 24 And e.X <= 44 Then
            LblColSel.Text = (coloredit + 10).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 10)
        End If
        If e.X >= 46 And e.X <= 66 Then
            LblColSel.Text = (coloredit + 20).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 20)
        End If
        If e.X >= 68 And e.X <= 88 Then
            LblColSel.Text = (coloredit + 30).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 30)
        End If
        If e.X >= 90 And e.X <= 110 Then
            LblColSel.Text = (coloredit + 40).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 40)
        End If
        If e.X >= 112 And e.X <= 132 Then
            LblColSel.Text = (coloredit + 50).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 50)
        End If
        If e.X >= 134 And e.X <= 154 Then
            LblColSel.Text = (coloredit + 60).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 60)
        End If
        If e.X >= 156 And e.X <= 176 Then
            LblColSel.Text = (coloredit + 70).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 70)
        End If
        If e.X >= 178 And e.X <= 198 Then
            LblColSel.Text = (coloredit + 80).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 80)
        End If
        If e.X >= 200 And e.X <= 220 Then
            LblColSel.Text = (coloredit + 90).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 90)
        End If
        If e.X >= 222 And e.X <= 242 Then
            LblColSel.Text = (coloredit + 100).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 100)
        End If
        If e.X >= 244 And e.X <= 264 Then
            LblColSel.Text = (coloredit + 110).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 110)
        End If
        If e.X >= 266 And e.X <= 286 Then
            LblColSel.Text = (coloredit + 120).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 120)
        End If
        If e.X >= 288 And e.X <= 308 Then
            LblColSel.Text = (coloredit + 130).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 130)
        End If
        If e.X >= 310 And e.X <= 330 Then
            LblColSel.Text = (coloredit + 140).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 140)
        End If
        If e.X >= 332 And e.X <= 352 Then
            LblColSel.Text = (coloredit + 150).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 150)
        End If
        If e.X >= 354 And e.X <= 374 Then
            LblColSel.Text = (coloredit + 160).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 160)
        End If
        If e.X >= 376 And e.X <= 396 Then
            LblColSel.Text = (coloredit + 170).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 170)
        End If
        If e.X >= 398 And e.X <= 418 Then
            LblColSel.Text = (coloredit + 180).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 180)
        End If
        If e.X >= 420 And e.X <= 440 Then
            LblColSel.Text = (coloredit + 190).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 190)
        End If
        If e.X >= 442 And e.X <= 462 Then
            LblColSel.Text = (coloredit + 200).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 200)
        End If
        If e.X >= 464 And e.X <= 484 Then
            LblColSel.Text = (coloredit + 210).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 210)
        End If
        If e.X >= 486 And e.X <= 506 Then
            LblColSel.Text = (coloredit + 220).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 220)
        End If
        If e.X >= 508 And e.X <= 528 Then
            LblColSel.Text = (coloredit + 230).ToString.Trim
            LblColSel.BackColor = GlobalColorTable.ColorTable(coloredit + 230)
        End If

    End Sub

    Private Sub PicColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicColor.Paint
        ' Builds the grid lazily on the first paint; after that Image is set and later paints
        ' leave it alone.
        If PicColor.Image Is Nothing Then MakeColorTable()
    End Sub

#End Region

#Region "Colori Principali Cliccati"

    Public Sub btn_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_1.Click
        ' Text is set before BackColor in every selection handler because the BackColor change
        ' raises LblColSel_BackColorChanged, which parses Text to find the index it displays.
        LblColSel.Text = "1"
        LblColSel.BackColor = GlobalColorTable.ColorTable(1)
    End Sub
    Public Sub btn_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_2.Click
        LblColSel.Text = "2"
        LblColSel.BackColor = GlobalColorTable.ColorTable(2)
    End Sub
    Public Sub btn_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_3.Click
        LblColSel.Text = "3"
        LblColSel.BackColor = GlobalColorTable.ColorTable(3)
    End Sub
    Private Sub btn_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_4.Click
        LblColSel.Text = "4"
        LblColSel.BackColor = GlobalColorTable.ColorTable(4)
    End Sub
    Public Sub btn_5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_5.Click
        LblColSel.Text = "5"
        LblColSel.BackColor = GlobalColorTable.ColorTable(5)
    End Sub
    Public Sub btn_6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_6.Click
        LblColSel.Text = "6"
        LblColSel.BackColor = GlobalColorTable.ColorTable(6)
    End Sub
    Private Sub btn_7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_7.Click
        LblColSel.Text = "7"
        LblColSel.BackColor = GlobalColorTable.ColorTable(7)
    End Sub
    Public Sub btn_8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_8.Click
        LblColSel.Text = "8"
        LblColSel.BackColor = GlobalColorTable.ColorTable(8)
    End Sub
    Public Sub btn_9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_9.Click
        LblColSel.Text = "9"
        LblColSel.BackColor = GlobalColorTable.ColorTable(9)
    End Sub
    Private Sub BtnAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAnnulla.Click
        ' IndexColorSel reads this "none" message as cancel and returns -10, and DialogResult lets
        ' ShowDialog return (Hide left the calling dialog disabled under Mono). Only Text changes here, so the RGB label keeps its last value.
        LblColSel.Text = MsgLoader.GetMsg(1325)
        DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' OK only ends the modal loop; the result is whatever LblColSel holds at that moment,
    ''' including the initial sentinel from ApplicaMessaggi if nothing was picked.
    ''' </summary>
    Public Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        DialogResult = DialogResult.OK
    End Sub
#End Region

#Region "LblColSel_BackColorChanged"

    ''' <summary>
    ''' Keeps the selection label readable and shows the chosen entry's RGB components. It only runs
    ''' when BackColor actually changes, after the clicked handler has already written the new Text.
    ''' </summary>
    Public Sub LblColSel_BackColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LblColSel.BackColorChanged
        Dim Colore As Short
        If checkEvents = False Then Exit Sub
        ' "By layer" has no single table entry, so the RGB readout shows a placeholder instead of
        ' numbers.
        If LblColSel.Text = MsgLoader.GetMsg(10327) Then
            lbl_rgb.Text = "R=### ; G=### ; B=###"
            Exit Sub
        End If
        ' The none/cancel sentinel leaves both the text colour and the RGB readout as they were.
        If LblColSel.Text = MsgLoader.GetMsg(1325) Then Exit Sub
        ' Any other text is expected to be a numeric index written by one of the click handlers.
        Colore = Convert.ToInt16(LblColSel.Text)
        checkBackgroundColor(Colore, LblColSel)
        ' Reads the three components from the same table entry that was just set as the label's
        ' BackColor.
        lbl_rgb.Text = "R=" + GlobalColorTable.ColorTable(Colore).R.ToString.Trim + " ;  G=" + GlobalColorTable.ColorTable(Colore).G.ToString.Trim + " ;  B=" + GlobalColorTable.ColorTable(Colore).B.ToString.Trim
    End Sub

    ''' <summary>
    ''' Sets the label's text colour to table entry 255 for indices 0, 7, 256, 257 and 258, and to
    ''' entry 0 for every other index. Both arguments are ByRef, but neither is reassigned.
    ''' </summary>
    Public Sub checkBackgroundColor(ByRef color As Short, ByRef label As Label)
        '256=indefinito,257=indefinito,258=indefinito,0=nero,7=bianco
        If color = 0 Or color = 256 Or color = 257 Or color = 258 Or color = 7 Then
            label.ForeColor = GlobalColorTable.ColorTable(255)
        Else
            label.ForeColor = GlobalColorTable.ColorTable(0)
        End If
    End Sub

#End Region

    '
    '#0 Gestione click scala dei grigi (250-255)
    '
#Region "Scala dei grigi Cliccati"

    ''' <summary>
    ''' Grey-scale buttons for indices 250–255, which lie just past the grid's last index, 249.
    ''' </summary>
    Public Sub btn_250_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_250.Click
        LblColSel.Text = "250"
        LblColSel.BackColor = GlobalColorTable.ColorTable(250)
    End Sub
    Public Sub btn_251_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_251.Click
        LblColSel.Text = "251"
        LblColSel.BackColor = GlobalColorTable.ColorTable(251)
    End Sub
    Public Sub btn_252_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_252.Click
        LblColSel.Text = "252"
        LblColSel.BackColor = GlobalColorTable.ColorTable(252)
    End Sub
    Private Sub btn_253_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_253.Click
        LblColSel.Text = "253"
        LblColSel.BackColor = GlobalColorTable.ColorTable(253)
    End Sub
    Public Sub btn_254_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_254.Click
        LblColSel.Text = "254"
        LblColSel.BackColor = GlobalColorTable.ColorTable(254)
    End Sub
    Public Sub btn_255_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_255.Click
        LblColSel.Text = "255"
        LblColSel.BackColor = GlobalColorTable.ColorTable(255)
    End Sub

#End Region

#Region "Gestione click colori logici (256-261)"
    ''' <summary>
    ''' Logical colours 256–261; IndexColorSel hides these buttons whenever Tipo is 1 or less.
    ''' </summary>
    Public Sub btn_256_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_256.Click
        LblColSel.Text = "256"
        LblColSel.BackColor = GlobalColorTable.ColorTable(256)
    End Sub
    Public Sub btn_257_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_257.Click
        LblColSel.Text = "257"
        LblColSel.BackColor = GlobalColorTable.ColorTable(257)
    End Sub
    Public Sub btn_258_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_258.Click
        LblColSel.Text = "258"
        LblColSel.BackColor = GlobalColorTable.ColorTable(258)
    End Sub
    Public Sub btn_259_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_259.Click
        LblColSel.Text = "259"
        LblColSel.BackColor = GlobalColorTable.ColorTable(259)
    End Sub
    Private Sub btn_260_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_260.Click
        LblColSel.Text = "260"
        LblColSel.BackColor = GlobalColorTable.ColorTable(260)
    End Sub
    Public Sub btn_261_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_261.Click
        LblColSel.Text = "261"
        LblColSel.BackColor = GlobalColorTable.ColorTable(261)
    End Sub
#End Region

#Region "Gestione click 'da layer' o quadratini del pregeo"

    ''' <summary>
    ''' Stores the message shown on btn_da_layer as the selection text, which IndexColorSel later
    ''' turns into -1. The background uses table entry 7 as a neutral swatch, and the change handler
    ''' shows the placeholder RGB for this text.
    ''' </summary>
    Public Sub btn_da_layer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_da_layer.Click
        LblColSel.Text = MsgLoader.GetMsg(10327)
        LblColSel.BackColor = GlobalColorTable.ColorTable(7)
    End Sub

    ''' <summary>
    ''' The three survey shortcuts map to the fixed indices 1, 7 and 3 (btn_prg_r, btn_prg_n,
    ''' btn_prg_v).
    ''' </summary>
    Public Sub btn_prg_r_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_prg_r.Click
        LblColSel.Text = "1"
        LblColSel.BackColor = GlobalColorTable.ColorTable(1)
    End Sub
    Public Sub btn_prg_n_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_prg_n.Click
        LblColSel.Text = "7"
        LblColSel.BackColor = GlobalColorTable.ColorTable(7)
    End Sub
    Public Sub btn_prg_v_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_prg_v.Click
        LblColSel.Text = "3"
        LblColSel.BackColor = GlobalColorTable.ColorTable(3)
    End Sub
#End Region

#Region "Gestione click 'nero' e Load"

    ''' <summary>
    ''' The grid starts at index 10 and btn_1 to btn_9 cover 1–9, so index 0 has its own button.
    ''' </summary>
    Public Sub btn_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_0.Click
        LblColSel.Text = "0"
        LblColSel.BackColor = GlobalColorTable.ColorTable(0)
    End Sub
    ''' <summary>
    ''' Sizes the window so its client area ends 9 pixels past BtnOk's right and bottom edges. xAdj
    ''' and yAdj are the border and title-bar overhead, found as the outer size minus the client
    ''' size.
    ''' </summary>
    Public Sub frm_colori_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim xAdj, yAdj As Integer
        xAdj = Me.Width - Me.ClientRectangle.Width
        yAdj = Me.Height - Me.ClientRectangle.Height
        Me.Width = BtnOk.Left + BtnOk.Width + xAdj + 9
        Me.Height = BtnOk.Top + BtnOk.Height + yAdj + 9
    End Sub
#End Region

#Region "Form Paint"

    ''' <summary>
    ''' Draws a 1-pixel dark grey line across the top of the client area, then fills the button
    ''' strip with a gradient.
    ''' </summary>
    Public Sub frm_colori_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim r As Rectangle

        Using pnShadow As New System.Drawing.Pen(System.Drawing.Color.DarkGray, 1)
            e.Graphics.DrawLine(pnShadow, 0, 0, ClientRectangle.Width, 0)
        End Using


        'Colorazione Pulsanti
        r = New Rectangle(0, BtnAnnulla.Top - 6, ClientRectangle.Width, ClientRectangle.Height - (BtnAnnulla.Top) + 6)

        ' The strip starts 6 pixels above BtnAnnulla and runs to the bottom of the client area; at
        ' 90 degrees the gradient goes from white at the top to grey at the bottom.
        Using Gb As New Drawing2D.LinearGradientBrush(r, Color.FromArgb(255, 255, 255, 255), Color.FromArgb(255, 180, 180, 180), 90.0F, False)
            e.Graphics.FillRectangle(Gb, r)
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Loads the localized captions. It runs in the constructor before checkEvents is enabled, so
    ''' setting LblColSel's text here does not trigger the colour handler.
    ''' </summary>
    Private Sub ApplicaMessaggi()
        Label1.Text = MsgLoader.GetMsg(1320)
        Label2.Text = MsgLoader.GetMsg(1321)
        Label3.Text = MsgLoader.GetMsg(1322)
        BtnOk.Text = MsgLoader.GetMsg(1323)
        BtnAnnulla.Text = MsgLoader.GetMsg(1324)
        ' This message is also the none/cancel sentinel, so the dialog starts in the state
        ' IndexColorSel maps to -10.
        LblColSel.Text = MsgLoader.GetMsg(1325)
        Label4.Text = MsgLoader.GetMsg(1326)
        lbl_logici.Text = MsgLoader.GetMsg(1328)
        LblPregeo.Text = MsgLoader.GetMsg(1330)
        Me.Text = MsgLoader.GetMsg(1335)
        btn_prg_n.Text = MsgLoader.GetMsg(1331)
        btn_prg_r.Text = MsgLoader.GetMsg(1332)
        btn_prg_v.Text = MsgLoader.GetMsg(1333)
        lbl_sfondo.Text = MsgLoader.GetMsg(1334)
        ' The button's caption is the same message that LblColSel_BackColorChanged and
        ' IndexColorSel compare against to recognise a "by layer" choice.
        btn_da_layer.Text = MsgLoader.GetMsg(10327)
    End Sub
    '
    ' Tipo=0 se chiamata da Form Dialogo
    Public Function IndexColorSel(ByVal Tipo As Short) As Short
        ' The logical row (btn_256-261 with lbl_sfondo) and the survey row (btn_prg_* with
        ' LblPregeo) sit on the same coordinates, so exactly one of them must stay hidden. Tipo 0
        ' and 1 hide the logical row (as do the callers' -1), Tipo 2 hides the survey row, and Tipo 1
        ' and 2 also hide "by layer".
        If Tipo <= 0 Then
            btn_256.Visible = False
            btn_257.Visible = False
            btn_258.Visible = False
            btn_259.Visible = False
            btn_260.Visible = False
            btn_261.Visible = False
            lbl_sfondo.Visible = False
        ElseIf Tipo = 1 Then
            lbl_logici.Visible = False
            btn_da_layer.Visible = False
            btn_256.Visible = False
            btn_257.Visible = False
            btn_258.Visible = False
            btn_259.Visible = False
            btn_260.Visible = False
            btn_261.Visible = False
            lbl_sfondo.Visible = False
        ElseIf Tipo = 2 Then
            lbl_logici.Visible = False
            btn_da_layer.Visible = False
            btn_prg_n.Visible = False
            btn_prg_r.Visible = False
            btn_prg_v.Visible = False
            LblPregeo.Visible = False
        End If
        ' ShowDialog returns once a button sets DialogResult, so whatever LblColSel holds at that moment
        ' becomes the result.
        ShowDialog() 'apre la form
        ' The checks run in order: the none sentinel gives -10, the "by layer" message gives -1,
        ' and any other text is parsed as an index.
        If LblColSel.Text = MsgLoader.GetMsg(1325) Then
            IndexColorSel = -10
        ElseIf LblColSel.Text = MsgLoader.GetMsg(10327) Then
            IndexColorSel = -1
        Else
            ' Convert.ToInt16 throws on non-numeric text or a value outside the Int16 range, and
            ' both cases fall to -1, the same value "by layer" returns.
            Try
                'colore numerico
                IndexColorSel = Convert.ToInt16(LblColSel.Text)
            Catch ex As Exception
                'valore non numerico (da layer)
                IndexColorSel = -1
            End Try
        End If
        ' After Close and Dispose this instance cannot be shown again, so each selection needs a
        ' new frm_colori.
        Close()
        MyBase.Dispose()
    End Function

End Class
