' Lets the user set up a local reference system from a list of points that carry both geographic
' and local coordinates, then rewrites the local coordinates of every point. The constructor takes
' the document's reference-system parameters and forces them to the local type. Load either offers
' defaults (no geoid, WGS 84, mean height) or restores the saved local settings. CercaFile and
' Leggeellissoidi fill the geoid and ellipsoid choices. btnAvanti_Click projects each point around
' the chosen origin point, stores the results back into the shared point list and saves the
' settings into the reference system, while Annulla tells the caller that the dialog was
' dismissed.
Imports System.IO
Imports System.Math
Imports AppShared
Imports CubeDoc
Imports RefSystemDatum
Imports System.Data.SQLite

Public Class frm_Locale
    ''' <summary>
    ''' Semi-major axes in metres, kept in step with ComboBoxEllissoide.Items: index 0 is the "Null"
    ''' entry, and index k is the k-th row read from the database.
    ''' </summary>
    Private asse() As Double
    ''' <summary>
    ''' Inverse flattening values, indexed the same way as asse and the ellipsoid combo items.
    ''' </summary>
    Private Schiacciamento() As Double
    ''' <summary>
    ''' Set while Leggeellissoidi refills the ellipsoid combo, so that
    ''' ComboBoxEllissoide_SelectedIndexChanged does not look up values in half-built arrays.
    ''' </summary>
    Private noCheck As Boolean
    ''' <summary>
    ''' Set to True when the dialog ends without a computation (no points, or the cancel button).
    ''' The caller reads it after the form hides.
    ''' </summary>
    Public Annulla As Boolean = False
    ''' <summary>
    ''' Point count, read once in the constructor and used as the bound for every loop and for the
    ''' list-box index check.
    ''' </summary>
    Private AllPoint As Integer
    Private QuotaMedia As Integer

    Private editingCurrentLocalSystem As Boolean
    Private mDocument As CubeDocument = Nothing
    Private mRefSys As CubeRefSys = Nothing
    Private mGivenPts As GeoPlusLocalsPtList = Nothing ' puntatore alla lista dei punti
    Private mRSParams As CubeRefSys.RefSysParams = Nothing

    ''' <summary>
    ''' The point list is held by reference, so btnAvanti_Click changes the caller's records through
    ''' SetAt. If the reference system is not local yet, its type is switched and the local
    ''' parameters are initialised before the form is built.
    ''' </summary>
    Public Sub New(ByVal editingCurrentLocalSystem As Boolean, ByRef doc As CubeDocument, ByRef givenPoints As GeoPlusLocalsPtList)
        Me.editingCurrentLocalSystem = editingCurrentLocalSystem

        mDocument = doc
        mGivenPts = givenPoints
        mRefSys = doc.GetRefSys
        mRSParams = mRefSys.GetRefSysParams(True)
        If mRSParams.refSysType <> CubeRefSys.RefSysTypeEnum.Local Then
            mRSParams.refSysType = CubeRefSys.RefSysTypeEnum.Local
            mRSParams.InitLocalParams()
        End If
        AllPoint = 0
        If Not IsNothing(mGivenPts) Then AllPoint = mGivenPts.GetCount
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frm_Locale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The labels are filled first. In new-system mode, the instruction label set here is
        ' overwritten further down.
        ApplicaMessaggi()

        ' With no points there is no origin to choose, so the form reports it and returns Cancel
        ' before any UI is filled.
        If AllPoint = 0 Then
            MessageBox.Show(MsgLoader.GetMsg(11323), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Annulla = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim DirGeoidi As String = FolderSetter.GetDataFolder() + "Geoids"
        ListBoxPunti.Items.Clear()

        ' New system: geoid "Null", ellipsoid WGS 84, the first point as default origin, and the
        ' mean height computed from the points.
        If editingCurrentLocalSystem = False Then


            CercaFile(DirGeoidi, "Null")

            Leggeellissoidi("WGS 84")

            Dim CountQuota As Integer = 0
            Dim aLocPtRec As GeoPlusLocalsPtList.GeoPlusLocalsPtRec

            Dim i As Integer
            QuotaMedia = 0
            For i = 0 To AllPoint - 1
                aLocPtRec = mGivenPts.GetAt(i, True)
                ListBoxPunti.Items.Add(aLocPtRec.name) ' aggiunge un punto alla lista
                ' The count rises only when the local z is valid, but the value summed is the
                ' geographic altitude of that point.
                If aLocPtRec.loc.IsValidZ Then
                    CountQuota += 1
                    QuotaMedia += aLocPtRec.geo.Alt
                End If
            Next i
            ' Floor(x + 0.5) rounds halves up, for example 12.5 becomes 13. The divisor is
            ' CountQuota, the count of points with a valid height. QuotaMedia is an Integer, so each addition stores
            ' a whole number.
            If CountQuota > 0 Then QuotaMedia = CInt(Math.Floor(QuotaMedia / CountQuota + 0.5))

            ' The first point becomes the default origin. Its local east and north, and its
            ' geographic altitude, are the starting values for the origin fields.
            aLocPtRec = mGivenPts.GetAt(0, True)
            TextBoxNome.Text = aLocPtRec.name
            TextBoxEst.Text = MyOutFormat(aLocPtRec.loc.x, "0.000")
            TextBoxNord.Text = MyOutFormat(aLocPtRec.loc.y, "0.000")
            TextBoxQuota.Text = MyOutFormat(aLocPtRec.geo.Alt, "0.000")
            TextBoxQ.Text = QuotaMedia.ToString
            lbl_istruz.Text = MsgLoader.GetMsg(11319)
            RadioButtonGeodeticheRettangolariQuotaZero.Checked = True

        Else

            ' Editing an existing system: the saved geoid, ellipsoid, origin, mean height and
            ' method are put back into the controls.
            CercaFile(DirGeoidi, mRSParams.gps_local.Geoide)
            Leggeellissoidi(mRSParams.gps_local.Elissoide)

            Dim i As Integer
            Dim aLocPtRec As GeoPlusLocalsPtList.GeoPlusLocalsPtRec
            For i = 0 To AllPoint - 1
                aLocPtRec = mGivenPts.GetAt(i, True)
                ListBoxPunti.Items.Add(aLocPtRec.name) ' aggiunge un punto alla lista
            Next

            TextBoxNome.Text = mRSParams.gps_local.NomePunto
            TextBoxEst.Text = mRSParams.gps_local.EstPt
            TextBoxNord.Text = mRSParams.gps_local.NordPt
            TextBoxQuota.Text = mRSParams.gps_local.QuotaPt

            ComboBoxGeoide.Text = mRSParams.gps_local.Geoide
            ComboBoxEllissoide.Text = mRSParams.gps_local.Elissoide
            TextBoxAsseMaggiore.Text = mRSParams.gps_local.AsseMaggiore
            Dim diffAssi As Double = mRSParams.gps_local.AsseMaggiore - mRSParams.gps_local.AsseMinore

            ' Inverse flattening rebuilt from the saved axes as a/(a−b). For example, a=6378137
            ' and b=6356752.314 give 6378137/21384.686 ≈ 298.257. Equal axes give 0, which
            ' btnAvanti_Click reads as a sphere.
            Dim myFlatness As Double = If(diffAssi <> 0, (mRSParams.gps_local.AsseMaggiore / diffAssi), 0)
            TextBoxSchiacciamento.Text = MyOutFormat(myFlatness, "0.00000000")

            TextBoxQ.Text = mRSParams.gps_local.QuotaMedia


            RadioButtonGeodeticheRettangolariQuotaZero.Checked = mRSParams.gps_local.GeodeticheRettQuotaZero
            RadioButtongeodeticheRettangolariInQuota.Checked = mRSParams.gps_local.GeodeticheRettInQuota
            RadioButtonPianoTangentePolare.Checked = mRSParams.gps_local.PianoTangPolare
            RadioButtonPianoTangenteOrtogonale.Checked = mRSParams.gps_local.PianoTangOrto
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Fills the geoid combo with "Null" followed by the sorted file names in Cartella, and selects
    ''' the entry that matches geoideAttivo case-insensitively. If the folder cannot be listed, a
    ''' message is shown and the combo is left as it was.
    ''' </summary>
    Sub CercaFile(ByVal Cartella As String, ByVal geoideAttivo As String)
        Dim objArrFileInfo As New ArrayList()
        Dim Files() As String = Nothing
        Dim i As Integer

        ' ottiene la lista dei file della cartella
        Try
            Files = Directory.GetFiles(Cartella)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        ' effettua l'ordinamento della lista ottenuta
        Try
            objArrFileInfo.Clear()
            ' The names are copied into an ArrayList only to sort them, then copied back into
            ' Files in the same positions.
            For i = 1 To Files.Length
                objArrFileInfo.Add(Files(i - 1))
            Next i

            objArrFileInfo.Sort()

            For i = 1 To Files.Length
                Files(i - 1) = objArrFileInfo.Item(i - 1)
            Next i

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try


        ' An empty name means no geoid. Otherwise only the file name is kept, because the combo
        ' lists names without folders.
        If geoideAttivo = "" Then
            geoideAttivo = "Null"
        Else
            geoideAttivo = Path.GetFileName(geoideAttivo)
        End If

        Try
            ComboBoxGeoide.Items.Clear()
            ComboBoxGeoide.Items.Add("Null")
            ComboBoxGeoide.Text = ComboBoxGeoide.Items(0)
            ' Because "Null" sits at index 0, the item at index i is Files(i−1). That is why the
            ' comparison reads Items(i).
            For i = 1 To Files.Length
                ComboBoxGeoide.Items.Add(Path.GetFileName(Files(i - 1)))
                If String.Compare(ComboBoxGeoide.Items(i), geoideAttivo, True) = 0 Then
                    ComboBoxGeoide.Text = geoideAttivo
                End If
            Next i

        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads the ellipsoid table from the data folder's SQLite database into the combo and the
    ''' asse/Schiacciamento arrays, then shows the axis and flattening for ellAttivo. If the
    ''' database file is missing, it returns with the combo untouched.
    ''' </summary>
    Sub Leggeellissoidi(ByVal ellAttivo As String)
        Dim fileName As String = FolderSetter.GetDataFolder() + "ReferenceSystemsData.db3"

        If File.Exists(fileName) = False Then Return

        'crea la connessione aperta al DB
        Dim strCn = "Data Source=" + fileName + ";Version=3"
        Dim Cn As New SQLiteConnection()
        Dim Cmd As New SQLiteCommand()
        Cn.ConnectionString = strCn
        Cn.Open()

        Cmd.Connection = Cn
        Dim strCmd As String = "Select * FROM Ellipsoides;"
        Cmd.CommandText = strCmd
        Dim RecSet As SQLiteDataReader = Cmd.ExecuteReader()

        Dim strNome As String
        Dim iCount As Integer = 0
        noCheck = True
        ComboBoxEllissoide.Items.Clear()
        ComboBoxEllissoide.Items.Add("Null")

        ' Slot 0 goes with the "Null" item and holds the WGS 84 semi-major axis and inverse
        ' flattening. Choosing "Null" therefore still gives usable numbers.
        ReDim Preserve asse(0)
        asse(0) = 6378137.0
        ReDim Preserve Schiacciamento(0)
        Schiacciamento(0) = 298.257223563

        Dim i As Integer
        ' The loop stops on an empty ID, or when Read has no more rows and reading a column
        ' throws. The exception is caught and ends the loop, which acts as the normal end of the
        ' table.
        While True

            Try
                RecSet.Read()
                If CStr(RecSet.Item(RecSet.GetOrdinal("ID"))) = "" Then Exit While

                strNome = RecSet.Item(RecSet.GetOrdinal("NAME"))

                ComboBoxEllissoide.Items.Add(strNome)
                iCount = iCount + 1
                ReDim Preserve asse(iCount)
                ' Val is used instead of CDbl, so a non-numeric field becomes 0 and does not stop
                ' the loop.
                asse(iCount) = Val(RecSet.Item(RecSet.GetOrdinal("AXIS")))
                ReDim Preserve Schiacciamento(iCount)
                Schiacciamento(iCount) = Val(RecSet.Item(RecSet.GetOrdinal("FLAT")))
            Catch ex As System.Exception
                Exit While
            End Try

        End While
        RecSet.Close()
        Cn.Close()

        ' An empty saved name falls back to WGS 84. Text is set even if no item matches, and then
        ' the axis and flattening fields keep their previous contents.
        If ellAttivo = "" Then ellAttivo = "WGS 84"

        ComboBoxEllissoide.Text = ellAttivo
        For i = 1 To ComboBoxEllissoide.Items.Count
            If String.Compare(ellAttivo, ComboBoxEllissoide.Items(i - 1), True) = 0 Then
                TextBoxAsseMaggiore.Text = asse(i - 1)
                TextBoxSchiacciamento.Text = MyOutFormat(Schiacciamento(i - 1), "0.00000000")
            End If
        Next i
        noCheck = False
    End Sub


    ''' <summary>
    ''' The form is hidden, not closed, so the caller can still read Annulla and the form's state.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Annulla = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Paints a white band 60 pixels high across the top, gives the instruction label the same
    ''' background, and draws the globe icon inside the band.
    ''' </summary>
    Private Sub frm_Locale_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'Al termine della chiamate a queste procedure, grafica adattata

        Dim spazzola As New SolidBrush(Color.White) 'Creation nouvel toolbrush pour la propriété ‘FillRectangle’
        e.Graphics.FillRectangle(spazzola, 0, 0, Me.ClientRectangle.Width, 60) 'La fenêtre est remplie de votre couleur, vous devrez changer quelques variables pour ajuster vos besoins, les chiffres peuvent être placés dans le code de votre caprice, ils représentent la taille en pixels d'un objet.
        lbl_istruz.BackColor = spazzola.Color
        e.Graphics.DrawImage(My.Resources.Globo48, 10, 4, 53, 53)

        'suppressione dell'oggetto con il termine dell'immagine
        spazzola.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the selected ellipsoid's axis and inverse flattening into the editable fields. The
    ''' match here is case-sensitive, while Leggeellissoidi compares case-insensitively.
    ''' </summary>
    Private Sub ComboBoxEllissoide_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxEllissoide.SelectedIndexChanged
        If noCheck = True Then Return

        Dim Ellissoide As String = ComboBoxEllissoide.Text
        Dim i As Integer

        For i = 1 To ComboBoxEllissoide.Items.Count
            If Ellissoide = ComboBoxEllissoide.Items(i - 1) Then
                TextBoxAsseMaggiore.Text = asse(i - 1).ToString
                TextBoxSchiacciamento.Text = MyOutFormat(Schiacciamento(i - 1), "0.00000000")
                Return
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Reads the ellipsoid and the origin, converts every point's latitude, longitude and altitude
    ''' into local east, north and height, writes them back into mGivenPts, and saves all settings.
    ''' The settings are saved only after every point has been processed.
    ''' </summary>
    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click

        Dim istruz As String = MsgLoader.GetMsg(11320)
        Dim titolo As String = MsgLoader.GetMsg(11321)
        Dim errMsg As String = MsgLoader.GetMsg(11322)

        Dim x As Integer

        Dim asseMaggiore As Double, valSchiacciamento As Double, asseMinore As Double
        Dim Ellissoide As String

        Try
            Ellissoide = ComboBoxEllissoide.Text

            ' Commas become dots because Val reads only a dot as the decimal sign, and it stops at
            ' the first character it cannot parse.
            asseMaggiore = Val(TextBoxAsseMaggiore.Text.Replace(",", "."))

            valSchiacciamento = Val(TextBoxSchiacciamento.Text.Replace(",", "."))
            ' Semi-minor axis b = a(1 − 1/f). For a=6378137 and f=298.257223563, b ≈ 6356752.314.
            ' A flattening of 0 is taken as a sphere with b = a.
            asseMinore = If(valSchiacciamento <> 0, asseMaggiore * (1 - 1 / valSchiacciamento), asseMaggiore)

        Catch ex As System.Exception
            MessageBox.Show(istruz, titolo, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return
        End Try

        Dim compute As Boolean
        Dim rGeoid As String = ComboBoxGeoide.Text
        If rGeoid <> "Null" Then
            ' If the geoid file cannot be set, rGeoid falls back to "Null". The per-point geoid
            ' lookup is then skipped, and "Null" is the value saved.
            compute = GeoidesOffice.SetGeoide(FolderSetter.GetDataFolder() + "Geoids\" + rGeoid)
            If Not compute Then rGeoid = "Null"
        End If


        ' First eccentricity squared, (a²−b²)/a². It is about 0.00669438 for the WGS 84 values.
        Dim e2 As Double = (asseMaggiore * asseMaggiore - asseMinore * asseMinore) / (asseMaggiore * asseMaggiore)
        Dim quotalnQuota As Boolean = RadioButtongeodeticheRettangolariInQuota.Checked
        Dim pianoTangPolare As Boolean = RadioButtonPianoTangentePolare.Checked
        Dim pianoTangOrto As Boolean = RadioButtonPianoTangenteOrtogonale.Checked


        Dim somePointOnGeoid As Boolean = False
        Dim pointName As String = Trim(TextBoxNome.Text)

        Dim loc_geoRec As GeoPlusLocalsPtList.GeoPlusLocalsPtRec = Nothing
        If AllPoint > 0 Then
            ' The origin is the point named in TextBoxNome. If that name is not in the list,
            ' loc_geoValid stays False and the error message ends the method.
            loc_geoRec = mGivenPts.GetByName(pointName, True)
            somePointOnGeoid = Not IsNothing(loc_geoRec)
        End If

        Dim Q As Double, rlat As Double, rlon As Double, l1 As Double, l2 As Double, l3 As Double
        Dim U As Double, V As Double, Ng As Double, t As Double, yf As Double, Hml As Double
        Dim Zero As Double
        Dim Q0 As Double, N0 As Double, rlat0 As Double, rlon0 As Double
        Dim dist As Double, dz As Double
        Dim locEstPti As Double, locNordPti As Double, locQuotaPti As Double
        Dim locGeoAlt As Double, locGeoQuota As Double


        Dim loc_geoValid As Boolean = False
        Dim H0loc As Double
        Dim lat As Double = 0
        Dim lon As Double = 0
        If somePointOnGeoid Then

            H0loc = loc_geoRec.geo.Alt
            rlat0 = loc_geoRec.geo.Lat * PI / 180
            rlon0 = loc_geoRec.geo.Lon * PI / 180

            l1 = Sin(rlat0)
            l2 = 1 - e2 * l1 * l1
            l3 = Sqrt(l2)
            ' Q0 is the meridian radius of curvature and N0 the prime-vertical radius at the
            ' origin latitude. Ng = a·√(1−e²)/(1−e²sin²φ) equals √(Q0·N0), the mean radius used
            ' for the plane corrections.
            Q0 = asseMaggiore * (1 - e2) / (l3 * l3 * l3)
            N0 = asseMaggiore / l3
            t = 3 * Sin(2 * rlat0) * e2 / (4 * l3 * l3)
            Ng = asseMaggiore * Sqrt(1 - e2) / (l3 * l3)
            loc_geoValid = True


            locEstPti = Val(TextBoxEst.Text.Replace(",", "."))
            locNordPti = Val(TextBoxNord.Text.Replace(",", "."))
            locQuotaPti = Val(TextBoxQuota.Text.Replace(",", "."))

            ' Height offset between the local and the ellipsoidal frames, taken at the origin and
            ' added to every point. For example, local height 100 and altitude 148 give −48, so a
            ' point at altitude 150 gets 102.
            Zero = locQuotaPti - H0loc
        End If

        If Not loc_geoValid Then
            MessageBox.Show(errMsg, titolo, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return
        End If


        ' In the "in height" method, the reference height for the scale factor is the typed mean
        ' height, not the origin's altitude.
        If quotalnQuota Then
            Try
                H0loc = Val(TextBoxQ.Text)
            Catch
                H0loc = 0
            End Try
        End If

        ' The origin's radii (Q0, N0, Ng, t) stay fixed while each point's own radii are computed
        ' from its latitude.
        For x = 0 To AllPoint - 1

            loc_geoRec = mGivenPts.GetAt(x, True)
            locGeoAlt = loc_geoRec.geo.Alt
            Dim locGeoAlt_H As Double = locGeoAlt

            lat = loc_geoRec.geo.Lat
            lon = loc_geoRec.geo.Lon

            rlat = lat * PI / 180
            rlon = lon * PI / 180
            l1 = Sin(rlat)

            l2 = 1 - e2 * l1 * l1
            l3 = Sqrt(l2)
            yf = asseMaggiore / l3
            Q = asseMaggiore * (1 - e2) / (l3 * l3 * l3)
            ' l1 is the east offset Δλ·N·cosφ. l3 is the latitude difference from the origin plus
            ' a Δλ² correction. l2 is the north offset Q0·Δφ·(1 + t·Δφ).
            l1 = (rlon - rlon0) * yf * Cos(rlat)
            l3 = rlat + (rlon - rlon0) * (rlon - rlon0) * yf * Sin(2 * rlat) / (4 * Q) - rlat0
            l2 = Q0 * l3 * (1 + t * l3)
            Hml = locGeoAlt_H + Zero


            If quotalnQuota Then
                ' Scales the plane offsets up to the mean height; with Ng near 6 380 000 m and a
                ' height of 100 m the factor is about 1.0000157, so 1000 m becomes about 1000.016
                ' m.
                l1 = (Ng + H0loc) / Ng * l1
                l2 = (Ng + H0loc) / Ng * l2
            End If

            ' Polar tangent plane: the offsets are turned into a distance and a direction angle U,
            ' taken from Geodesia.ThDir. The arc is then projected onto the plane tangent at the
            ' origin. dz is how far the sphere of radius Ng drops below that plane at that
            ' distance, and the height is reduced by it.
            If pianoTangPolare Then
                V = l1 * l2 / (6 * Q0 * N0)
                l3 = l1 + V * l2
                l1 = l2 - 2 * V * l1
                l2 = Sqrt(l3 * l3 + l1 * l1)
                Geodesia.ThDir(U, l3, l1)
                l3 = l2 / Ng
                yf = Ng * Tan(l3)
                dz = Sqrt(Ng * Ng + yf * yf) - Ng
                V = (Hml - dz) * Sin(l3)
                Hml = (Hml - dz) * Cos(l3)
                yf = yf + V
                l1 = yf * Sin(U)
                l2 = yf * Cos(U)
            End If

            ' Orthogonal tangent plane: from the same distance and angle U, series terms in
            ' dist/N0 and dist/Q0 give the plane coordinates and the height correction. yf is the
            ' radius of curvature used for the direction U.
            If pianoTangOrto Then
                V = l1 * l2 / (6 * Q0 * N0)
                l3 = l1 + V * l2
                l1 = l2 - 2 * V * l1
                dist = Sqrt(l3 * l3 + l1 * l1)
                Geodesia.ThDir(U, l3, l1)

                yf = N0 / (1 + e2 * Cos(rlat) * Cos(rlat) * Cos(U) * Cos(U))
                l1 = dist * Sin(U) * (1 - dist * dist / (6 * N0 * yf) + dist * dist * dist / (3 * N0 * N0 * yf) * e2 * Sin(rlat) * Cos(rlat) * Cos(U) / (1 - e2))
                ' Exact east or west directions skip the formula, which divides by Cos(U). Only
                ' exact equality avoids the division.
                If U = Math.PI / 2 Or U = 3 * Math.PI / 2 Then
                    l2 = 0
                Else
                    l2 = dist * Cos(U) * (1 - dist * dist / (6 * Q0 * yf) + dist * dist * dist / (24 * Q0 * yf) * e2 / (1 - e2) * Sin(rlat) * Cos(rlat) / Cos(U) * (9 * Cos(U) * Cos(U) / Q0 + Sin(U) * Sin(U) / N0))
                End If
                Hml = Hml - dist * (dist / (2 * yf) - dist * dist / (2 * N0 * yf) * e2 / (1 - e2) * Sin(rlat) * Cos(rlat) * Cos(U))
            End If

            ' When a geoid is active and the lookup succeeds, the height it returns replaces the
            ' height computed above for that point.
            If rGeoid <> "Null" Then
                compute = GeoidesOffice.LetturaGeoide(lat, lon, locGeoAlt, locGeoQuota)
                If compute = True Then
                    Hml = locGeoQuota
                End If
            End If

            ' The origin's typed local east and north are added, so the origin point keeps those
            ' coordinates and every other point is placed relative to it.
            l1 = l1 + locEstPti
            l2 = l2 + locNordPti

            loc_geoRec.loc.x = l1
            loc_geoRec.loc.y = l2
            loc_geoRec.loc.z = Hml

            mGivenPts.SetAt(x, loc_geoRec, True)
        Next

        Me.Cursor = Cursors.Default

        ' Each input is saved, so that reopening the dialog in edit mode restores the same
        ' choices. rGeoid may already have been reset to "Null" above.
        mRSParams.gps_local.NomePunto = Trim(TextBoxNome.Text)
        mRSParams.gps_local.EstPt = locEstPti
        mRSParams.gps_local.NordPt = locNordPti
        mRSParams.gps_local.QuotaPt = locQuotaPti
        mRSParams.gps_local.Geoide = rGeoid
        mRSParams.gps_local.Elissoide = Ellissoide
        mRSParams.gps_local.AsseMaggiore = asseMaggiore
        mRSParams.gps_local.AsseMinore = asseMinore
        mRSParams.gps_local.QuotaMedia = Val(TextBoxQ.Text)
        mRSParams.gps_local.GeodeticheRettQuotaZero = RadioButtonGeodeticheRettangolariQuotaZero.Checked
        mRSParams.gps_local.GeodeticheRettInQuota = RadioButtongeodeticheRettangolariInQuota.Checked
        mRSParams.gps_local.PianoTangPolare = RadioButtonPianoTangentePolare.Checked
        mRSParams.gps_local.PianoTangOrto = RadioButtonPianoTangenteOrtogonale.Checked

        mRefSys.SetRefSysParams(mRSParams)

        Me.Hide()
    End Sub


    ''' <summary>
    ''' Formats a value with a .NET pattern, then turns commas into dots so the text uses a dot
    ''' whatever the culture's decimal sign. If Campo is positive, the text is padded with trailing
    ''' spaces to that width. For example, 12.5 with "0.000" and 8 gives "12.500" followed by two
    ''' spaces.
    ''' </summary>
    Public Shared Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, Optional ByVal Campo As Integer = 0) As String

        Dim stringa As String = Format(MyValue, MyDecimal)
        stringa = stringa.Replace(",", ".")
        If Campo > 0 And stringa.Length < Campo Then
            stringa += Space(Campo - stringa.Length)
        End If
        Return stringa
    End Function

    ''' <summary>
    ''' Clicking a point makes it the candidate origin. The name, altitude and local east/north are
    ''' copied into the origin fields, and btnAvanti_Click later looks the point up by that name.
    ''' </summary>
    Private Sub ListBoxPunti_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxPunti.SelectedIndexChanged

        If IsNothing(mGivenPts) Then Return
        Dim x As Integer = Me.ListBoxPunti.SelectedIndex
        ' Indices outside the cached point count are ignored, and so is −1 when nothing is
        ' selected.
        If x < 0 Or x >= AllPoint Then Return

        TextBoxNome.Text = ListBoxPunti.Items(x)

        Dim pointName As String = TextBoxNome.Text
        Dim loc_rec As GeoPlusLocalsPtList.GeoPlusLocalsPtRec = Nothing
        loc_rec = mGivenPts.GetByName(pointName, True)
        If IsNothing(loc_rec) Then Return

        TextBoxQuota.Text = MyOutFormat(loc_rec.geo.Alt, "0.000")
        TextBoxEst.Text = MyOutFormat(loc_rec.loc.x, "0.000")
        TextBoxNord.Text = MyOutFormat(loc_rec.loc.y, "0.000")

    End Sub


    ''' <summary>
    ''' Fills every caption from the message table, so the form shows text in the loaded language.
    ''' </summary>
    Private Sub ApplicaMessaggi()

        btnAnnulla.Text = MsgLoader.GetMsg(11300)
        btnAvanti.Text = MsgLoader.GetMsg(11301)
        lbl_istruz.Text = MsgLoader.GetMsg(11302)
        LabelQuotaMedia.Text = MsgLoader.GetMsg(11303)
        LabelGeoide.Text = MsgLoader.GetMsg(11304)
        GroupBoxOrigine.Text = MsgLoader.GetMsg(11305)

        LabelEst.Text = MsgLoader.GetMsg(11306)
        LabelNord.Text = MsgLoader.GetMsg(11307)
        LabelQuota.Text = MsgLoader.GetMsg(11308)
        LabelNomePunto.Text = MsgLoader.GetMsg(11309)
        LabelPunti.Text = MsgLoader.GetMsg(11310)
        RadioButtonPianoTangenteOrtogonale.Text = MsgLoader.GetMsg(11311)
        LabelEllissoide.Text = MsgLoader.GetMsg(11312)
        RadioButtonPianoTangentePolare.Text = MsgLoader.GetMsg(11313)
        LabelAsseMaggiore.Text = MsgLoader.GetMsg(11314)
        RadioButtongeodeticheRettangolariInQuota.Text = MsgLoader.GetMsg(11315)
        LabelSchiacciamento.Text = MsgLoader.GetMsg(11316)
        RadioButtonGeodeticheRettangolariQuotaZero.Text = MsgLoader.GetMsg(11317)

        Me.Text = MsgLoader.GetMsg(11318)
        GroupBoxMetodoCalcolo.Text = MsgLoader.GetMsg(10635)

    End Sub

End Class
