' Dialog where the user picks the orientation point for a station from its field book and sees or
' recalculates the starting azimuth. The caller fills the public fields, shows the form and reads
' them back after it hides, with Annulla telling a cancel apart from Avanti. On load the listed
' points of FieldBook(IndStazione - 1) fill the list, and the preselected point's data is copied
' into the private P fields, which SituazionePartenza can restore at any time. With known
' coordinates set, the azimuth comes from the two points' coordinates; otherwise it equals the
' horizontal reading.
Imports AppShared.MsgLoader
Imports RefSystemDatum.Geodesia


Public Class frm_OrientamentoPartenza
    Public NomeStazione As String
    Public NomeOrientamento As String
    Public Est_stazione As Double
    Public Nord_stazione As Double
    Public Quota_stazione As Double
    Public Est_orientamento As Double
    Public Nord_orientamento As Double
    Public Quota_orientamento As Double
    ''' <summary>
    ''' IndStazione is 1-based, since every FieldBook access subtracts one; IndOrientamento is also
    ''' stored 1-based when a point is picked from the list.
    ''' </summary>
    Public IndStazione As Integer
    Public IndOrientamento As Integer
    Public Lettura As Double
    Public AzimutPartenza As Double
    Public Origine As Double
    Public ComeRappresento As Short
    ''' <summary>
    ''' When True, CalcolaAzimut derives the azimuth from station and orientation coordinates
    ''' instead of copying Lettura.
    ''' </summary>
    Public SetCoordinateOrientamento As Boolean
    Public SetCoordinateNote As Boolean
    ''' <summary>
    ''' Snapshot of the starting values taken in Load; SituazionePartenza copies these back into the
    ''' public fields.
    ''' </summary>
    Dim NomeOrientamentoP As String
    Dim Est_stazioneP As Double
    Dim Nord_stazioneP As Double
    Dim Quota_stazioneP As Double
    Dim Est_orientamentoP As Double
    Dim Nord_orientamentoP As Double
    Dim Quota_orientamentoP As Double
    Dim IndStazioneP As Integer
    Dim IndOrientamentoP As Integer
    Dim LetturaP As Double
    Dim AzimutPartenzaP As Double
    Dim OrigineP As Double
    ''' <summary>
    ''' True only while Load runs, so that the CheckedChanged handler ignores the programmatic
    ''' unchecking done by SituazionePartenza.
    ''' </summary>
    Dim Nocheck As Boolean
    ''' <summary>
    ''' Set only by the cancel button; Avanti leaves it as the caller set it.
    ''' </summary>
    Public Annulla As Boolean
    Private Sub frm_OrientamentoPartenza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NumPunti As Integer
        Dim I As Integer
        Call ApplicaMessaggi()
        Nocheck = True
        lst_punti.Items.Clear()
        NumPunti = FieldBook(IndStazione - 1).NomePunto.Length

        For I = 1 To NumPunti
            ' Only points with AttivoPunto above -10 and a non-empty name are listed, so list
            ' positions need not match FieldBook indices and the selection handler searches by
            ' name instead.
            If FieldBook(IndStazione - 1).AttivoPunto(I - 1) > -10 And FieldBook(IndStazione - 1).NomePunto(I - 1) <> "" Then
                lst_punti.Items.Add(FieldBook(IndStazione - 1).NomePunto(I - 1))
            End If
        Next I
        NumPunti = lst_punti.Items.Count
        For I = 1 To NumPunti
            If lst_punti.Items(I - 1) = NomeOrientamento Then
                ' Setting SelectedIndex raises SelectedIndexChanged, which reloads reading,
                ' coordinates and Origine from the field book before the snapshot below; if no
                ' name matches, the caller's values are kept.
                lst_punti.SelectedIndex = I - 1
                Exit For
            End If
        Next I

        NomeOrientamentoP = NomeOrientamento
        Est_stazioneP = Est_stazione
        Nord_stazioneP = Nord_stazione
        Quota_stazioneP = Quota_stazione
        Est_orientamentoP = Est_orientamento
        Nord_orientamentoP = Nord_orientamento
        Quota_orientamentoP = Quota_orientamento

        LetturaP = Lettura
        IndOrientamentoP = IndOrientamento
        OrigineP = Origine

        ' The azimuth is computed before it is snapshotted so that AzimutPartenzaP agrees with the
        ' snapshotted coordinates and reading.
        Call CalcolaAzimut()
        AzimutPartenzaP = AzimutPartenza

        Call SituazionePartenza()
        Nocheck = False
    End Sub
    ''' <summary>
    ''' Restores the Load snapshot into the display and the public fields. Outside Load, unchecking
    ''' the box fires its handler, which also resets SetCoordinateOrientamento to False and disables
    ''' the confirm button.
    ''' </summary>
    Sub SituazionePartenza()
        chk_puntoNoto.Checked = False
        btn_confermaCoordinate.Enabled = False
        Call ScriveCoordinate(NomeOrientamentoP, Est_stazioneP, Nord_stazioneP, Quota_stazioneP, Est_orientamentoP, Nord_orientamentoP, Quota_orientamentoP, LetturaP, AzimutPartenzaP)
        NomeOrientamento = NomeOrientamentoP
        Est_stazione = Est_stazioneP
        Nord_stazione = Nord_stazioneP
        Quota_stazione = Quota_stazioneP
        Est_orientamento = Est_orientamentoP
        Nord_orientamento = Nord_orientamentoP
        Quota_orientamento = Quota_orientamentoP
        Lettura = LetturaP
        AzimutPartenza = AzimutPartenzaP
        IndOrientamento = IndOrientamentoP
        Origine = OrigineP
        txt_coord_x.ReadOnly = True
        txt_coord_y.ReadOnly = True
        txt_coord_z.ReadOnly = True
        txt_coord_or_x.ReadOnly = True
        txt_coord_or_y.ReadOnly = True
        txt_coord_or_z.ReadOnly = True
    End Sub

    Private Sub frm_OrientamentoPartenza_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim MyBrush As New SolidBrush(Color.White)

        ' Paints a white band from y 20 to 60 behind the instruction label and gives the label the
        ' same colour so it blends in.
        e.Graphics.FillRectangle(MyBrush, 0, 20, Me.ClientRectangle.Width, 40)
        lbl_istruz.BackColor = MyBrush.Color

        e.Graphics.DrawImage(My.Resources.LibrettoEsistente32, 10, 25, 30, 30)
        MyBrush.Dispose()
    End Sub
    Sub ScriveCoordinate(ByVal Nome As String, ByVal EstS As Double, ByVal NordS As Double, ByVal QuotaS As Double, ByVal EstO As Double, ByVal NordO As Double, ByVal QuotaO As Double, ByVal LetturaO As Double, ByVal Az As Double)
        Dim StrTemp As String
        txt_nome_stazione.Text = NomeStazione
        txt_coord_x.Text = MyOutFormat(EstS, Dec_Coord, False)
        txt_coord_y.Text = MyOutFormat(NordS, Dec_Coord, False)
        txt_coord_z.Text = MyOutFormat(QuotaS, Dec_Coord, False)
        txt_nome_punto.Text = Nome
        txt_coord_or_x.Text = MyOutFormat(EstO, Dec_Coord, False)
        txt_coord_or_y.Text = MyOutFormat(NordO, Dec_Coord, False)
        txt_coord_or_z.Text = MyOutFormat(QuotaO, Dec_Quota, False)


        StrTemp = ""
        ' ComeRappresento 0 shows the reading as a decimal number; any other value shows it as a
        ' sexagesimal string.
        If ComeRappresento = 0 Then
            StrTemp = MyOutFormat(LetturaO, Dec_LO, False)
        Else
            Call ConverteInSessagesimale(LetturaO, Dec_Sec, StrTemp)
        End If
        txt_letturaOrizzontale.Text = StrTemp
        If ComeRappresento = 0 Then
            StrTemp = MyOutFormat(Az, Dec_LO, False)
        Else
            Call ConverteInSessagesimale(Az, Dec_Sec, StrTemp)
        End If
        txt_azimutPartenza.Text = StrTemp
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Hide()
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Updates only AzimutPartenza; callers must refresh the text box themselves.
    ''' </summary>
    Sub CalcolaAzimut()

        Dim Angolo As Double
        Dim DeltaY As Double
        Dim DeltaX As Double
        If SetCoordinateOrientamento = True Then
            DeltaX = Est_orientamento - Est_stazione
            DeltaY = Nord_orientamento - Nord_stazione
            Call ThDir(Angolo, DeltaX, DeltaY)
            ' Multiplying by 200/π maps radians to a 400-per-turn scale: an angle of π/2 gives 100
            ' and a full turn of 2π gives 400.
            AzimutPartenza = Angolo * 200 / Math.PI
        Else
            AzimutPartenza = Lettura
        End If
    End Sub

    Private Sub lst_punti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_punti.SelectedIndexChanged
        Dim NomePunto As String
        Dim IndPunto As Integer
        Dim NumPunti As Integer
        Dim I As Integer

        IndPunto = lst_punti.SelectedIndex
        If IndPunto >= 0 Then
            NomePunto = lst_punti.Items(IndPunto)
            NumPunti = FieldBook(IndStazione - 1).NomePunto.Length
            For I = 1 To NumPunti
                ' The first entry with a matching name wins, so a repeated name always resolves to
                ' its earliest occurrence.
                If NomePunto = FieldBook(IndStazione - 1).NomePunto(I - 1) Then
                    NomeOrientamento = FieldBook(IndStazione - 1).NomePunto(I - 1)
                    Lettura = FieldBook(IndStazione - 1).LOcalcolo(I - 1)
                    Est_orientamento = FieldBook(IndStazione - 1).CoordinatePunto(I - 1).x
                    Nord_orientamento = FieldBook(IndStazione - 1).CoordinatePunto(I - 1).y
                    Quota_orientamento = FieldBook(IndStazione - 1).CoordinatePunto(I - 1).z
                    IndOrientamento = I
                    Call CalcolaAzimut()
                    Call ScriveCoordinate(NomeOrientamento, Est_stazione, Nord_stazione, Quota_stazione, Est_orientamento, Nord_orientamento, Quota_orientamento, Lettura, AzimutPartenza)
                    ' Origine takes the raw horizontal reading, not the computed azimuth.
                    Origine = Lettura
                    Exit For
                End If
            Next I
        End If
    End Sub

    Private Sub chk_puntoNoto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_puntoNoto.CheckedChanged

        If Nocheck = False Then
            If chk_puntoNoto.Checked Then
                txt_coord_x.ReadOnly = False
                txt_coord_y.ReadOnly = False
                txt_coord_z.ReadOnly = False
                txt_coord_or_x.ReadOnly = False
                txt_coord_or_y.ReadOnly = False
                txt_coord_or_z.ReadOnly = False
                btn_confermaCoordinate.Enabled = True
                SetCoordinateOrientamento = True
                ' Recomputes straight away from the values currently shown, so the azimuth box
                ' switches to the coordinate-based value as soon as the box is ticked.
                Call AssegnaAzimut()
            Else
                txt_coord_x.ReadOnly = True
                txt_coord_y.ReadOnly = True
                txt_coord_z.ReadOnly = True
                txt_coord_or_x.ReadOnly = True
                txt_coord_or_y.ReadOnly = True
                txt_coord_or_z.ReadOnly = True
                btn_confermaCoordinate.Enabled = False
                SetCoordinateOrientamento = False

            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the edited text boxes back into the public fields, recomputes the azimuth and shows
    ''' it. It returns False only when the station and orientation points coincide.
    ''' </summary>
    Public Function AssegnaAzimut() As Boolean

        Dim StrTemp As String

        Try
            ' Equal east and north texts mean zero distance between the points, so no direction
            ' exists; the comparison is on the trimmed text, not on the parsed numbers.
            If chk_puntoNoto.Checked = True AndAlso (txt_coord_x.Text.Trim = txt_coord_or_x.Text.Trim And txt_coord_y.Text.Trim = txt_coord_or_y.Text.Trim) Then
                MessageBox.Show(GetMsg(40259), GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Commas become dots because Val only accepts a dot as decimal separator, so "12,5"
            ' gives 12.5; text with no leading number gives 0. Height boxes are not read back.
            Est_stazione = Val(Replace(txt_coord_x.Text, ",", "."))
            Nord_stazione = Val(Replace(txt_coord_y.Text, ",", "."))
            Est_orientamento = Val(Replace(txt_coord_or_x.Text, ",", "."))
            Nord_orientamento = Val(Replace(txt_coord_or_y.Text, ",", "."))
            Call CalcolaAzimut()
            StrTemp = ""
            If ComeRappresento = 0 Then
                StrTemp = MyOutFormat(AzimutPartenza, Dec_LO, False)
            Else
                Call ConverteInSessagesimale(AzimutPartenza, Dec_Sec, StrTemp)
            End If
            txt_azimutPartenza.Text = StrTemp
        Catch ex As Exception

        End Try
        Return True
    End Function

    Private Sub btn_confermaCoordinate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_confermaCoordinate.Click
        Call AssegnaAzimut()
    End Sub

    Private Sub pct_ripristina_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pct_ripristina.Click
        Call SituazionePartenza()
    End Sub
    Private Sub ApplicaMessaggi()

        ' Fills every caption and tooltip from the message catalogue by numeric id, so the east,
        ' north and height ids are shared by the station and orientation labels.
        lbl_istruz.Text = GetMsg(40260)
        ToolTip.SetToolTip(pct_ripristina, GetMsg(40261))
        btn_confermaCoordinate.Text = GetMsg(40262)
        chk_puntoNoto.Text = GetMsg(40263)
        lbl_azimutPartenza.Text = GetMsg(40264)
        lbl_letturaOrizzontale.Text = GetMsg(40265)
        lbl_coord_or_x.Text = GetMsg(40118) 'est
        lbl_coord_or_z.Text = GetMsg(40116) 'quota
        lbl_nome_orientamento.Text = GetMsg(40266)
        lbl_coord_or_y.Text = GetMsg(40117) 'nord
        lbl_selezionaOrienzatmento.Text = GetMsg(40267)
        lbl_coordx.Text = GetMsg(40118)
        lbl_coordz.Text = GetMsg(40116)
        lbl_nome_stazione.Text = GetMsg(40158)
        lbl_coordy.Text = GetMsg(40117)
        btnAnnulla.Text = GetMsg(40104)
        btnAvanti.Text = GetMsg(40105)

        ToolTip.ToolTipTitle = GetMsg(40268)
        Me.Text = GetMsg(40269) ' "Orientamento di partenza"

    End Sub

End Class
