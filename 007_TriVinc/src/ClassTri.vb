Imports System.IO
Imports System.Windows.Forms
Imports AppShared

'*******************************************************************************
' DICHIARAZIONE DELLA CLASSE
'*******************************************************************************
Public Class ClassTri

#Region "DICHIARAZIONE VARIABILI INTERNE ALLA CLASSE"
    ''' <summary>
    ''' One exclusion ring, vertices 1..count, with the last repeating the first when the ring is
    ''' closed.
    ''' </summary>
    Private Structure Contorni
        '< Struttura Contorni >

        Dim vertex() As co2d

    End Structure

    ''' <summary>
    ''' Edge by point indices; 0 in both ends marks a cleared edge.
    ''' </summary>
    Private Structure EDGE
        '< Struttura lato triangolazione (indice dei vertici> (tipo EDGE)
        Dim p1 As Integer
        Dim p2 As Integer
    End Structure

    Public Delegate Sub LabelInfoEventHandler(ByVal Info As String)
    ''' <summary>
    ''' Progress values run from 0 to 100 within each stage; each stage restarts the count.
    ''' </summary>
    Public Delegate Sub ProgBarEventHandler(ByVal Progress As Short)

    '<variabili per triangolaz (basate su programma in fortran)>
    Private Structure triangle
        ''' <summary>
        ''' Triangle by point indices into the sorted point array; index 0 in any corner marks a
        ''' removed triangle.
        ''' </summary>
        Dim p1, p2, p3 As Integer
    End Structure

    Private Structure co2d
        Dim X As Double
        Dim Y As Double
    End Structure

    Private Structure co3d
        Dim X As Double
        Dim Y As Double
        Dim z As Double
    End Structure

    '< Formato dei decimali per la creazione della superficie (0.000 dec default)
    Private Const dec_coord As String = "0.000"

    '< Tolleranza	(0.0001 default) in genere 10m indica distanze fra punti inferiori a 10m 
    '< 	vengono considerati coincidenti
    Private Const teta As Single = 0.0001

    Private annulla As Boolean
    Private _FileLog As String '< Percorso e nome per la creazione del file di LOG
    Private _ErroreTri As Boolean '< Riporta il risultato dell'analisi esplorativa file da triangolare
#End Region

#Region "PROPERTIES"
    '< Proprietà per il file di log
    ''' <summary>
    ''' Imposta o Restituisce il percorso e nome del file di log formato txt
    ''' </summary>
    ''' <value>stringa | null</value>
    ''' <returns>stringa</returns>
    ''' <remarks>è utilizzato solo nella fase di creazione del DEM, nella funzione TriangolaPunti</remarks>
    Public Property FileLog As String
        Get

            Return _FileLog
        End Get
        Set(ByVal Value As String)

            _FileLog = Value
        End Set
    End Property
    '< Proprietà utilizzata per riportare il risultato dell'analisi del Triangolatore (True=Errore; False=Ok)
    ''<summary>
    ''<para>Property che prende il valore di TRUE in caso di errore dell'algoritmo di triangolazione</para>
    ''</summary>
    ''<returns>boolean</returns>
    Public Property ErroreTri As Boolean
        Get
            ErroreTri = _ErroreTri
        End Get
        Set(ByVal Value As Boolean)

            _ErroreTri = Value

        End Set

    End Property

#End Region

#Region "EVENTS"
    '< Evento definito all'interno della classe per pilotare una eventuale Barra di avanzamento
    Public Event ProgBar As ProgBarEventHandler
    '< Evento definito all'interno della classe per restituire atttraverso un Controllo Label della Form, 
    '< l'output della routine Tri_Points
    Public Event LabelInfo As LabelInfoEventHandler

#End Region


#Region "METODI PUBBLICI"
    '*******************************************************************************
    ' DICHIARAZIONE DEI METODI PUBBLICI DELLA CLASSE
    '*******************************************************************************

    Private MyStream As StreamWriter
    ''' <summary>
    ''' Funzione decentrata alla triangolazione dei punti obbligati e inclusione
    ''' </summary>
    ''' <param name="PtiX">array x</param>
    ''' <param name="PtiY">array y</param>
    ''' <param name="PtiZ">array z</param>
    ''' <param name="IndiciVincoli">array degli indici</param>
    ''' <param name="Inclusione">intero del numero di vertici</param>
    ''' <param name="ArrayEsclusione">vettore degli indici parentesi</param>
    ''' <param name="ArrayVincoli">array delle posizioni dei vincoli</param>
    ''' <param name="XTri">coordinate X triangolate</param>
    ''' <param name="YTri">coordinate Y triangolate</param>
    ''' <param name="ZTri">coordinate Z triangolate</param>
    ''' <param name="SiDoppi">si doppi brk=true, orig=False</param>
    ''' <returns>booleano</returns>
    Public Function TriangolaPunti(ByVal PtiX() As Double, ByVal PtiY() As Double, ByVal PtiZ() As Double, _
                                    ByVal IndiciVincoli() As Integer, ByVal Inclusione As Integer, _
                                    ByVal ArrayEsclusione() As Integer, ByVal ArrayVincoli() As Integer, _
                                ByRef XTri() As Double, ByRef YTri() As Double, ByRef ZTri() As Double, Optional ByVal SiDoppi As Short = Nothing) As Boolean

        ' Arrays are 1-based: entry 0 of the coordinate and index arrays is never read. The
        ' function returns False when the boundary has 1 or 2 vertices, when coincident points are
        ' found, or when no triangle remains. ErroreTri is set whenever a constraint conflict is
        ' logged, and the call can still return True.
        Dim ip_tr, ttt, tt, tf As Integer
        Dim ip_vi, vertices As Integer

        Dim pointsvinc(), pti_inclusione() As co2d

        Dim punti() As co3d
        Dim itrig_m, n As Integer

        Dim v() As triangle
        Dim dt As Double

        Dim Contorni() As Contorni

        Static sa(4) As co2d

        ' One or two vertices cannot enclose an area; zero means no outer boundary. This exit
        ' happens before the log file is touched.
        If Inclusione > 0 And Inclusione < 3 Then
            MessageBox.Show(MsgLoader.GetMsg(60000), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        If IO.File.Exists(_FileLog) Then
            IO.File.Delete(_FileLog)
        End If

        ' The log is open from here on and every later return closes it. The private methods write
        ' conflicts to it, so FileLog must name a writable path before the call.
        MyStream = New System.IO.StreamWriter(FileLog, False)
        MyStream.WriteLine(MsgLoader.GetMsg(60001))
        MyStream.WriteLine("=====================================")

        RaiseEvent LabelInfo(MsgLoader.GetMsg(60002))

        '< Caricamento dell'array dei punti
        ip_tr = UBound(PtiX)
        ReDim punti(ip_tr)

        For tt = 1 To ip_tr
            punti(tt).X = PtiX(tt)
            punti(tt).Y = PtiY(tt)
            punti(tt).z = PtiZ(tt)
        Next

        ReDim pti_inclusione(Inclusione)

        For tt = 1 To Inclusione
            pti_inclusione(tt).X = punti(IndiciVincoli(tt)).X
            pti_inclusione(tt).Y = punti(IndiciVincoli(tt)).Y
        Next

        ' pointsvinc holds each constraint segment as a pair: the odd entry is the start, the even
        ' entry the end, and ttt is the last end written. It grows by 500 slots whenever ttt
        ' passes its size. A boundary of 4 vertices gives 3 segments and ttt = 6.
        ttt = 0
        ip_vi = 500
        ReDim pointsvinc(ip_vi)

        ' Only segments between consecutive listed vertices are added, so a ring closes only if
        ' its last listed vertex repeats the first.
        For tt = 1 To Inclusione - 1
            ttt = ttt + 2

            If ttt > ip_vi Then
                ip_vi += 500
                ReDim Preserve pointsvinc(ip_vi)
            End If

            pointsvinc(ttt - 1).X = punti(IndiciVincoli(tt)).X
            pointsvinc(ttt - 1).Y = punti(IndiciVincoli(tt)).Y
            pointsvinc(ttt).X = punti(IndiciVincoli(tt + 1)).X
            pointsvinc(ttt).Y = punti(IndiciVincoli(tt + 1)).Y
        Next

        ' IndiciVincoli is read as one run: Inclusione boundary vertices, then ArrayEsclusione(n)
        ' vertices for each exclusion area, then ArrayVincoli(n) vertices for each break line.
        ' vertices tracks the last entry consumed.
        vertices = Inclusione          '< Indice che indica il numero di vertici effettivi

        '< Indici dei contorni con Array parentesi
        ReDim Contorni(0)
        For n = 1 To ArrayEsclusione.GetUpperBound(0)
            ReDim Preserve Contorni(n)
            ReDim Preserve Contorni(n).vertex(ArrayEsclusione(n))

            For tf = 1 To ArrayEsclusione(n) - 1
                vertices += 1
                ttt += 2

                If ttt > ip_vi Then
                    ip_vi += 500
                    ReDim Preserve pointsvinc(ip_vi)
                End If

                pointsvinc(ttt - 1).X = punti(IndiciVincoli(vertices)).X
                pointsvinc(ttt - 1).Y = punti(IndiciVincoli(vertices)).Y
                pointsvinc(ttt).X = punti(IndiciVincoli(vertices + 1)).X
                pointsvinc(ttt).Y = punti(IndiciVincoli(vertices + 1)).Y

                '< Caricamento dell'array Contorni
                Contorni(n).vertex(tf).X = punti(IndiciVincoli(vertices)).X
                Contorni(n).vertex(tf).Y = punti(IndiciVincoli(vertices)).Y

            Next
            ' Brings vertices onto this area's last vertex. The next area's first increment then
            ' lands on its own first vertex, so no segment bridges two areas.
            vertices += 1

            Contorni(n).vertex(ArrayEsclusione(n)).X = punti(IndiciVincoli(vertices)).X
            Contorni(n).vertex(ArrayEsclusione(n)).Y = punti(IndiciVincoli(vertices)).Y

        Next


        '< Indici dei vincoli con Array dei vincoli
        For n = 1 To UBound(ArrayVincoli)
            For tf = 1 To ArrayVincoli(n) - 1
                vertices += 1
                ttt += 2

                If ttt > ip_vi Then
                    ip_vi += 500
                    ReDim Preserve pointsvinc(ip_vi)
                End If

                pointsvinc(ttt - 1).X = punti(IndiciVincoli(vertices)).X
                pointsvinc(ttt - 1).Y = punti(IndiciVincoli(vertices)).Y
                pointsvinc(ttt).X = punti(IndiciVincoli(vertices + 1)).X
                pointsvinc(ttt).Y = punti(IndiciVincoli(vertices + 1)).Y

            Next
            ' Same step for break lines: consecutive lines are never joined by a segment.
            vertices += 1
        Next

        ' Trims pointsvinc to the segments used; Triangola takes ttt as its length.
        ReDim Preserve pointsvinc(ttt)

        ReDim v(0)

        ' punti goes by reference: OrdinaPunti sorts it in place and Triangola appends three extra
        ' points to it. After this call the indices in v refer to the sorted array.
        OrdinaPunti(punti, ip_tr, pointsvinc, ttt, pti_inclusione, v, SiDoppi)

        If annulla Then
            ' annulla is set only by the duplicate check; clearing it lets the next call start
            ' clean.
            annulla = False        '< Viene riportato ai valori originali la Global Variable
            '< Chiude il Writer
            MyStream.Close()
            MyStream.Dispose()
            Return False
        End If

        itrig_m = UBound(v)
        If itrig_m = 0 Then
            '< Chiude il Writer
            MyStream.Close()
            MyStream.Dispose()
            Return False
        End If

        Dim p_bar As Int16
        '< Eliminazione triangoli esterni ai contorni
        For n = 1 To Contorni.GetUpperBound(0)
            '< Per avviare la barra di avanzamento
            p_bar = Convert.ToInt16((n / Contorni.GetUpperBound(0)) * 100)
            RaiseEvent ProgBar(p_bar)

            escludi_triangoli(v, itrig_m, Contorni(n).vertex, punti)

        Next
        '< Fine eliminazione triangoli esterni ai contorni

        '< Eliminazione dei triangoli esterni		
        If Inclusione > 0 Then
            triangoli_out(v, itrig_m, pti_inclusione, punti)
        End If
        n = 0
        '< Riordinamento della struttura dei triangoli			
        Do
            n = n + 1
            If v(n).p1 = 0 Or v(n).p2 = 0 Or v(n).p3 = 0 Then
                v(n) = v(itrig_m)
                n = n - 1
                itrig_m = itrig_m - 1
            End If
        Loop Until n >= itrig_m

        ReDim Preserve v(itrig_m)

        If itrig_m = 0 Then
            '< Chiude il Writer
            MyStream.Close()
            MyStream.Dispose()
            Return False
        End If

        ' Triangle n occupies entries 3n-2, 3n-1 and 3n, and entry 0 stays unused; triangle 2
        ' fills 4, 5 and 6.
        ReDim XTri(itrig_m * 3)
        ReDim YTri(itrig_m * 3)
        ReDim ZTri(itrig_m * 3)

        RaiseEvent LabelInfo(MsgLoader.GetMsg(60003))
        n = 0
        '< Caricamento Array triangoli	
        Do
            n = n + 1
            sa(1).X = punti(v(n).p1).X
            sa(1).Y = punti(v(n).p1).Y
            sa(2).X = punti(v(n).p2).X
            sa(2).Y = punti(v(n).p2).Y
            sa(3).X = punti(v(n).p3).X
            sa(3).Y = punti(v(n).p3).Y
            ' sa(4) repeats sa(1) so the edge sum below covers all three edges with tt running 1
            ' to 3.
            sa(4).X = punti(v(n).p1).X
            sa(4).Y = punti(v(n).p1).Y

            dt = 0
            For tt = 1 To 3
                dt = dt + (sa(tt + 1).X - sa(tt).X) * (sa(tt).Y + sa(tt + 1).Y) / 2
            Next

            '< triangoli con numerazione antiarioria 
            If dt >= 0 Then
                XTri(n * 3 - 2) = punti(v(n).p1).X
                YTri(n * 3 - 2) = punti(v(n).p1).Y
                ZTri(n * 3 - 2) = punti(v(n).p1).z

                XTri(n * 3 - 1) = punti(v(n).p2).X
                YTri(n * 3 - 1) = punti(v(n).p2).Y
                ZTri(n * 3 - 1) = punti(v(n).p2).z

                XTri(n * 3) = punti(v(n).p3).X
                YTri(n * 3) = punti(v(n).p3).Y
                ZTri(n * 3) = punti(v(n).p3).z
            End If

            '< Triangoli con numerazione oraria
            If dt < 0 Then
                XTri(n * 3 - 2) = punti(v(n).p1).X
                YTri(n * 3 - 2) = punti(v(n).p1).Y
                ZTri(n * 3 - 2) = punti(v(n).p1).z

                XTri(n * 3 - 1) = punti(v(n).p3).X
                YTri(n * 3 - 1) = punti(v(n).p3).Y
                ZTri(n * 3 - 1) = punti(v(n).p3).z

                XTri(n * 3) = punti(v(n).p2).X
                YTri(n * 3) = punti(v(n).p2).Y
                ZTri(n * 3) = punti(v(n).p2).z
            End If

        Loop Until n >= itrig_m

        '< Annullamento eventuale memoria occupata
        pointsvinc = Nothing
        v = Nothing
        Contorni = Nothing
        pti_inclusione = Nothing
        punti = Nothing

        '< Chiude il Writer
        MyStream.Close()
        MyStream.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Clears every triangle whose centroid lies inside the exclusion ring (code 4). Triangles
    ''' already cleared are skipped and centroids on the ring are kept. A ring with fewer than 3
    ''' vertices clears nothing.
    ''' </summary>
    Private Sub escludi_triangoli(ByRef v() As triangle, ByVal ntri_i As Integer, _
                                    ByVal vincoli() As co2d, ByVal punti() As co3d)
        '<Questa funzione elimina dal contenitore v tutti i triangoli   */
        '<non garantiti dal vincolo passato come array.                 */

        Dim baric As co2d
        Dim tr, nvert As Integer
        Dim istr As Short

        nvert = vincoli.GetUpperBound(0)
        For tr = 1 To ntri_i       'per tutti i triangoli
            If v(tr).p1 = 0 Or v(tr).p2 = 0 Or v(tr).p3 = 0 Then Continue For
            'calcolo l' baricentro del triangolo su esaminare
            baric.X = (punti(v(tr).p1).X + punti(v(tr).p2).X + punti(v(tr).p3).X) / 3
            baric.Y = (punti(v(tr).p1).Y + punti(v(tr).p2).Y + punti(v(tr).p3).Y) / 3
            inside(vincoli, nvert, baric.X, baric.Y, istr)

            If istr = 4 Then 'baricentro  interno al contorno esterno
                v(tr).p1 = Nothing
                v(tr).p2 = Nothing
                v(tr).p3 = Nothing
            End If

        Next
    End Sub

    ''' <summary>
    ''' Clears every triangle whose centroid is outside the boundary ring (code 1 or below).
    ''' Centroids on the ring (2 or 3) are kept.
    ''' </summary>
    Private Sub triangoli_out(ByRef v() As triangle, ByVal ntri_i As Integer, _
                                ByVal vincoli() As co2d, ByVal punti() As co3d)
        '<Questa funzione elimina dal contenitore v tutti i triangoli   */
        '<non garantiti dal vincolo passato come array.                 */

        Dim baric As co2d
        Dim tr, nvert As Integer
        Dim istr As Short

        nvert = vincoli.GetUpperBound(0)
        For tr = 1 To ntri_i       'per tutti i triangoli
            If v(tr).p1 = 0 Or v(tr).p2 = 0 Or v(tr).p3 = 0 Then Continue For
            'calcolo l' baricentro del triangolo su esaminare
            baric.X = (punti(v(tr).p1).X + punti(v(tr).p2).X + punti(v(tr).p3).X) / 3
            baric.Y = (punti(v(tr).p1).Y + punti(v(tr).p2).Y + punti(v(tr).p3).Y) / 3

            inside(vincoli, nvert, baric.X, baric.Y, istr)
            If istr <= 1 Then  'baricentro esterno al contorno esterno
                v(tr).p1 = Nothing
                v(tr).p2 = Nothing
                v(tr).p3 = Nothing
            End If

        Next
    End Sub

#End Region

#Region "METODI PRIVATI"
    '*******************************************************************************
    ' DICHIARAZIONE DEI METODI PRIVATI DELLA CLASSE
    '*******************************************************************************
    Private Sub OrdinaPunti(ByRef punti() As co3d, ByRef ip_tr As Integer, _
                            ByRef vincoli() As co2d, ByRef ip_vi As Integer, _
                            ByRef PtiInclusione() As co2d, _
                            ByRef v() As triangle, ByRef SiDoppi As Short)
        '< Precede il processo di triangolazione ed ordina l'array dei punti secondo X crescenti
        '< inoltre controlla la presenza di punti appaiati, ovvero con stessa Z e X 

        Dim tt, ttm As Integer
        Dim sap As co3d
        Dim p_bar As Short
        Dim pappai As Integer

        ' SiDoppi defaults to 0, which runs this check; any nonzero value skips it and keeps
        ' coincident points.
        If SiDoppi = 0 Then '< Ricerca dei punti appaiati (con opportuna tolleranza)
            RaiseEvent LabelInfo(MsgLoader.GetMsg(60004))
            pappai = 0

            ' Counts pairs, not points: three coincident points add 3. The window is a square of
            ' 0.0001 in X and in Y.
            For tt = 1 To ip_tr - 1
                For ttm = tt + 1 To ip_tr
                    '< Il controllo è eseguito a meno di una Tolleranza (0.0001, valido per metri)
                    If (Math.Abs(punti(ttm).X - punti(tt).X) < 0.0001) And (Math.Abs(punti(ttm).Y - punti(tt).Y) < 0.0001) Then pappai += 1
                Next

                ' This loop runs only when ip_tr is at least 2, so the divisor is never zero.
                p_bar = Convert.ToInt16((tt / (ip_tr - 1)) * 100)
                RaiseEvent ProgBar(p_bar)

            Next

            ' Any coincident pair stops the run: annulla makes TriangolaPunti close the log and
            ' return False.
            If pappai > 0 Then
                MessageBox.Show(MsgLoader.GetMsg(60005) & " (" & pappai.ToString.Trim & "). " & MsgLoader.GetMsg(60006) & _
                              ControlChars.CrLf & "1) " & MsgLoader.GetMsg(60007) & ControlChars.CrLf & _
                              "2) " & MsgLoader.GetMsg(60008) & ControlChars.CrLf & _
                              "3) " & MsgLoader.GetMsg(60009) & ControlChars.CrLf & _
                              "4) " & MsgLoader.GetMsg(60010) & ControlChars.CrLf & _
                              "5) " & MsgLoader.GetMsg(60011) & ControlChars.CrLf & _
                              MsgLoader.GetMsg(60012), MsgLoader.GetMsg(458), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                annulla = True
                Exit Sub
            End If
        End If

        '< Ordinamento in ordine di X crescente 
        RaiseEvent LabelInfo(MsgLoader.GetMsg(60013))
        ' This ascending X order is what lets Triangola retire triangles whose circumcircle lies
        ' wholly left of the point being inserted. The boundary, exclusion and break-line data
        ' were copied as coordinates before this sort, because sorting moves points to new indices
        ' and the indices in IndiciVincoli would then name other points.
        For tt = 1 To ip_tr - 1
            For ttm = tt + 1 To ip_tr
                If punti(ttm).X < punti(tt).X Then
                    sap = punti(tt)
                    punti(tt) = punti(ttm)
                    punti(ttm) = sap
                End If
            Next

            p_bar = Convert.ToInt16((tt / (ip_tr - 1)) * 100)
            RaiseEvent ProgBar(p_bar)

        Next

        '< Ha inizio la triangolazione
        Triangola(ip_tr, punti, vincoli, ip_vi, PtiInclusione, v)
    End Sub

    ''' <summary>
    ''' Incremental Delaunay insertion (Bowyer–Watson). It starts from one large triangle around all
    ''' points. For each point it removes every triangle whose circumcircle contains that point and
    ''' fans the resulting cavity from the point. It then drops the triangles that use the outer
    ''' corners and inserts the constraint segments one by one.
    ''' </summary>
    Private Sub Triangola(ByRef nv As Integer, ByRef pxyz() As co3d, ByRef vincoli() As co2d, _
                            ByRef ip_vi As Integer, ByRef PtiInclusione() As co2d, _
                            ByRef v() As triangle)
        '< La routine successiva suddivide il primo rettangolo secondo le direzioni dei vincoli.
        '=================================================================
        '<    Se la variabile TRI, ad uscita, viene posta a uno significa  
        '< che un vincolo interseca un lato di un triangolo e non esiste un 
        '< triangolo che li separi, a tale vincolo corrisponde un punto in
        '< cui il vincolo interseca un lato di un triangolo; queste coordinate
        '< sono in PINT. Nel fac-simile di deve collegare questo punto con
        '< il vertice che individua il triangolo da può uscire; i due vertici 
        '< devono essere inseriti nella base dati del modello geometrico	
        '= = = = = = = = = = = = = = = = = = = = =

        Dim ltr() As Boolean
        Dim c As EDGE()
        Dim i1, itrig, istr, maxt, mint As Integer
        Dim x1, y1, xmax, ymax, dx, dy, xc, yc As Double

        Dim x1p, y1p, x2p, y2p, xcp, ycp, rp, dlt, dt As Double  '< Coordinate dei vertici del triangolo in esame
        Dim x3p, y3p As Double
        Dim k, maxv, ptri As Int16
        Dim p_bar As Short

        ReDim c(1000)
        ReDim ltr(1000)
        ReDim v(1000)

        Dim max_lati As Integer = 1000
        Dim max_tri As Integer = 1000

        ' x1/y1 become the minimum and xmax/ymax the maximum of X and Y. dx/dy then hold the
        ' extents and rp the larger of them.
        x1 = pxyz(1).X
        y1 = pxyz(1).Y
        xmax = x1
        ymax = y1
        For i1 = 2 To nv   '< Individuazione dei lati del 1° rettangolo
            If pxyz(i1).X < x1 Then x1 = pxyz(i1).X
            If pxyz(i1).X > xmax Then xmax = pxyz(i1).X 'xmax

            If pxyz(i1).Y < y1 Then y1 = pxyz(i1).Y
            If pxyz(i1).Y > ymax Then ymax = pxyz(i1).Y 'ymax
        Next
        dx = xmax - x1
        dy = ymax - y1

        If dx > dy Then
            rp = dx
        Else
            rp = dy
        End If

        xc = (xmax + x1) / 2
        yc = (ymax + y1) / 2

        ' pxyz is passed by reference from TriangolaPunti, so this enlarges the caller's punti as
        ' well.
        ReDim Preserve pxyz(nv + 3)
        '< Come triangolo iniziale scelgo dei triangoli molto larghi con vertice 
        '< opposto nella direzione in cui si sovrappone il lato minore del
        '< quadrilatero individuato. Creo i 3 triangoli contenenti i 4 punti
        '< e li memorizzo nell' array v().
        pxyz(nv + 1).X = xc - 20 * rp
        pxyz(nv + 1).Y = yc - rp * 20
        pxyz(nv + 1).z = 0

        pxyz(nv + 2).X = xc
        pxyz(nv + 2).Y = yc + rp * 20
        pxyz(nv + 2).z = 0

        pxyz(nv + 3).X = xc + 20 * rp
        pxyz(nv + 3).Y = yc - rp * 20
        pxyz(nv + 3).z = 0

        v(1).p1 = nv + 1
        v(1).p2 = nv + 2
        v(1).p3 = nv + 3
        ltr(1) = False
        itrig = 1

        RaiseEvent LabelInfo(MsgLoader.GetMsg(60014))

        For i1 = 1 To nv
            '< Ha inizio la triangolazione vera e propria per cui ad ogni punto del contorno si 
            '< controllano e correggono eventualmente i triangoli interessati 

            'Gestione della progressbar
            p_bar = Convert.ToInt16((i1 / nv) * 100)
            RaiseEvent ProgBar(p_bar)

            x1 = pxyz(i1).X
            y1 = pxyz(i1).Y

            k = 0
            istr = 0
            Do

                istr = istr + 1
                If ltr(istr) = False Then
                    'individuo il cerchio circoscritto al triangolo in esame
                    'per del i punto da inserire giace al di dentro del cerchio,
                    'a questo punto il triangolo non verifica il criterio di Delaunay
                    'e deve essere smontato                                         
                    '< NB. Il criterio di selezione iniziale e' piu' restrittivo
                    x1p = pxyz(v(istr).p1).X 'x
                    y1p = pxyz(v(istr).p1).Y 'y
                    x2p = pxyz(v(istr).p2).X
                    y2p = pxyz(v(istr).p2).Y
                    x3p = pxyz(v(istr).p3).X 'xp
                    y3p = pxyz(v(istr).p3).Y 'yp

                    ' rp is reused here as the circumradius; the extent stored in it earlier is no
                    ' longer needed.
                    calc_elem_cerch(x1p, y1p, x2p, y2p, x3p, y3p, xcp, ycp, rp)

                    'verifico se e' gia' verificato il criterio di selezione
                    'ed elimino il triangolo dalla lista triangoli attivi

                    If xcp + rp < x1 Then ltr(istr) = True

                    'prendo in esame solo triangoli con punto più a sinistra
                    'che non sia il primo
                    dx = xcp - x1
                    dy = ycp - y1

                    '< Se il punto appartiene al cerchio circoscritto verifica la condizione di 
                    '< appartenenza al cerchio circoscritto del punto in esame
                    '< Se e' verificata il tr è smontato
                    If Math.Sqrt(dx * dx + dy * dy) < rp Then
                        '< se necessario aumento le dimensioni degli array
                        ' che memorizzano i dati dei lati e ne inserisco 
                        'quelli che individuano il triangolo smontato 
                        If k + 3 > max_lati Then
                            max_lati += 1000
                            ReDim Preserve c(max_lati)
                        End If
                        c(k + 1).p1 = v(istr).p1
                        c(k + 1).p2 = v(istr).p2
                        c(k + 2).p1 = v(istr).p2
                        c(k + 2).p2 = v(istr).p3
                        c(k + 3).p1 = v(istr).p3
                        c(k + 3).p2 = v(istr).p1
                        k = k + 3
                        '< Faccio ora il cammino inverso lungo l' array dei triangoli
                        'in modo da sostituire i miei triangoli non buoni con quelli 
                        'che ho appena inserito
                        v(istr) = v(itrig)
                        ltr(istr) = ltr(itrig)
                        istr = istr - 1
                        itrig = itrig - 1

                    End If
                End If

            Loop Until istr >= itrig

            '< Ora i triangoli non buoni non esistono piu'; cerco nell' array
            'dei lati quelli appaiati che sono interni e li elimino
            maxt = k - 1
            ' Edges shared by two removed triangles lie inside the cavity, so both copies are
            ' cleared. Both orientations are checked because vertex order is not kept consistent
            ' between triangles. What remains is the cavity outline. Index 0 never names a point,
            ' so it marks a cleared edge.
            For istr = 1 To maxt
                For maxv = istr + 1 To k
                    If c(istr).p1 = c(maxv).p2 Then
                        If c(istr).p2 = c(maxv).p1 Then
                            c(istr).p1 = 0
                            c(istr).p2 = 0
                            c(maxv).p1 = 0
                            c(maxv).p2 = 0
                        End If
                    End If
                    If c(istr).p1 = c(maxv).p1 Then
                        If c(istr).p2 = c(maxv).p2 Then
                            c(istr).p1 = 0
                            c(istr).p2 = 0
                            c(maxv).p1 = 0
                            c(maxv).p2 = 0
                        End If
                    End If
                Next
            Next

            '< Riempimento del nuovo array e creazione dei triangoli
            For maxt = 1 To k
                If c(maxt).p1 <> 0 And c(maxt).p2 <> 0 Then
                    itrig = itrig + 1

                    If itrig > max_tri Then
                        max_tri += 1000
                        ReDim Preserve v(max_tri), ltr(max_tri)
                    End If

                    v(itrig).p1 = c(maxt).p1
                    v(itrig).p2 = c(maxt).p2
                    v(itrig).p3 = i1
                    ltr(itrig) = False

                End If
            Next
        Next

        '< Ho generato il primo inviluppo convesso ma posso avere dei triangoli
        'che hanno, ad esempio, almeno un vertice esterno al primo rettangolo.
        'Quei triangoli devono essere eliminati.
        mint = 0
        Do
            mint += 1
            ' Any index above nv is an outer corner; those triangles are dropped by the same
            ' swap-with-last compaction.
            If v(mint).p1 > nv Or v(mint).p2 > nv Or _
               v(mint).p3 > nv Then
                v(mint) = v(itrig)
                mint = mint - 1
                itrig = itrig - 1
            End If
        Loop Until mint >= itrig

        '< Ridimensionamento
        ReDim Preserve v(itrig)

        c = Nothing
        ltr = Nothing

        '< In ora triangolo considerando i vincoli
        RaiseEvent LabelInfo(MsgLoader.GetMsg(60015))

        Dim lmax As Integer
        ' ip_vi is always even (two entries per segment), so this is the exact segment count.
        ' Segments are handled in the order boundary, exclusion areas, break lines.
        lmax = CInt(ip_vi / 2)
        For i1 = 1 To lmax
            'Gestione della progressbar
            p_bar = Convert.ToInt16((i1 / (ip_vi / 2)) * 100)
            RaiseEvent ProgBar(p_bar)

            'ends inside contoured area
            inside(PtiInclusione, PtiInclusione.GetUpperBound(0), vincoli(i1 * 2 - 1).X, vincoli(i1 * 2 - 1).Y, ptri)
            If ptri = 1 Then Continue For

            inside(PtiInclusione, PtiInclusione.GetUpperBound(0), vincoli(i1 * 2).X, vincoli(i1 * 2).Y, ptri)
            If ptri = 1 Then Continue For

            dlt = Math.Abs(vincoli(i1 * 2).X - vincoli(i1 * 2 - 1).X)     'ampiezza vincolo in x
            dt = Math.Abs(vincoli(i1 * 2).Y - vincoli(i1 * 2 - 1).Y)     'ampiezza vincolo in y
            ' The branch is chosen by the larger extent so the slope used inside stays between -1
            ' and 1. A zero-length segment goes to the horizontal branch.
            If dlt >= dt Then      'valori vincoli esterni ai contorni?
                sistema_vincolo_oriz(vincoli(i1 * 2 - 1), vincoli(i1 * 2), v, itrig, pxyz)
            Else
                sistema_vincolo_vert(vincoli(i1 * 2 - 1), vincoli(i1 * 2), v, itrig, pxyz)
            End If
        Next

        vincoli = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the triangles crossed by a constraint whose X extent is at least its Y extent, so
    ''' the constraint becomes a chain of edges. Crossed triangles are collected and their vertices
    ''' split above and below the line. Each side is then retriangulated inside the outline of the
    ''' freed region.
    ''' </summary>
    Private Sub sistema_vincolo_oriz(ByVal v1 As co2d, ByVal v2 As co2d, ByRef v() As triangle, _
                                    ByRef ntri_i As Integer, ByVal punti() As co3d)
        '< punti -> insieme delle coordinate dei vertici	          */
        '< v1,v2 i due estremi del vincolo da verificare           */
        '< v -> insieme dei triangoli                     */
        '< NB. OK! itrig rimane l' indice dell' ultimo triangolo inserito    */
        '          lavora considerando i vincoli come corrette interpolazioni     */
        '          (ovvero non esistono numeri negativi validi come coordinate)   */

        Dim t(500) As Integer
        Dim vertici(500 * 3) As Integer
        Dim lati As EDGE()
        Dim tri As Integer
        Dim npv, itri_vin, nlati, idp31, ipd As Short
        Dim xi1, xi2, vs As Double
        Dim test As Boolean
        Dim ind_v1 As Integer
        Dim m5(), m6() As Integer
        Dim nppos1, nppos2, k As Short
        Dim k2 As co2d()
        Dim n6() As Integer
        Dim ind_v2 As Integer

        '< Inizializzazione valori
        itri_vin = 0

        Dim xmp As Double '< Variabile di appoggio

        '< Dichiarazione Array
        ReDim lati(1500)

        '< Creazione vettore normale
        If (v2.X - v1.X) = 0 Then
            ' Here |dx| >= |dy|, so dx is zero only for a zero-length segment, and this value is
            ' used as its slope.
            vs = 9 * 10 ^ 9
        Else
            vs = (v2.Y - v1.Y) / (v2.X - v1.X)
        End If

        npv = 0
        Dim max_tri As Integer = 500

        ' Each call can add one triangle with three vertices and three edges, so capacity is
        ' checked before every call.
        For tri = 1 To ntri_i       '< Per tutti i tr
            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p1).X, punti(v(tri).p1).Y, punti(v(tri).p2).X, punti(v(tri).p2).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)
            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p2).X, punti(v(tri).p2).Y, punti(v(tri).p3).X, punti(v(tri).p3).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)

            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p3).X, punti(v(tri).p3).Y, punti(v(tri).p1).X, punti(v(tri).p1).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)

        Next

        ' Zero means no triangle edge crosses the constraint away from its endpoints, so nothing
        ' is rebuilt.
        If itri_vin <> 0 Then
            '< In pratica se il numero dei triangoli è diverso da zero vuol dire che il vincolo 
            '< interseca almeno un lato di uno dei triangoli già presenti
            '< che andrà pertanto eliminato, insieme ad altri lati che in
            '< esso intersecano il vincolo
            '< Riduco i sottovettori

            ReDim Preserve t(itri_vin), vertici(itri_vin * 3), lati(itri_vin * 3)

            '< Elimino eventuali punti che interessano più triangoli 
Loop1:      For tri = 1 To npv - 1
                For nppos1 = tri + 1 To npv
                    If vertici(nppos1) = vertici(tri) Then
                        vertici(tri) = vertici(npv)
                        npv = npv - 1
                        GoTo Loop1
                    End If
                Next
            Next

Loop2:      For tri = 1 To itri_vin - 1
                For idp31 = tri + 1 To itri_vin
                    If t(idp31) = t(tri) Then
                        t(tri) = t(itri_vin)
                        itri_vin = itri_vin - 1
                        GoTo Loop2
                    End If
                Next
            Next

            '< Individuazione dei punti della coppia come punti della spezzata
            For tri = 1 To npv
                ' The vertices at the constraint's ends are taken out of the list and kept in
                ' ind_v1 and ind_v2. Both sub-polygons start with them.
                If Math.Abs(punti(vertici(tri)).X - v1.X) < 0.000001F And Math.Abs(punti(vertici(tri)).Y - v1.Y) < 0.000001F _
                Then ind_v1 = vertici(tri) : vertici(tri) = 0
                If Math.Abs(punti(vertici(tri)).X - v2.X) < 0.000001F And Math.Abs(punti(vertici(tri)).Y - v2.Y) < 0.000001F _
                Then ind_v2 = vertici(tri) : vertici(tri) = 0
            Next
            '< Elimino dal vettore vertici i punti che messo in ordine non individuano 
            ' la linea spezzata, anche se questi sono estremi; elimino quindi gli 
            '< estremi perchè vengono inseriti separatamente.

Loop3:      For tri = 1 To npv
                If vertici(tri) = 0 Then
                    vertici(tri) = vertici(npv)
                    npv = npv - 1
                    GoTo Loop3
                End If
            Next

            ' Each side can take at most 31998 vertices besides the two ends.
            ReDim m5(32000), m6(32000)     '< Vettori provvisori di dimensione max 32000 punti

            '< creo due nuove spezzate per dividere il gruppo di vertici in due parti
            nppos1 = 2
            nppos2 = 2
            m5(1) = ind_v1
            m5(2) = ind_v2

            m6(1) = ind_v1
            m6(2) = ind_v2

            ' xmp is the Y of the constraint line at the vertex's X. Example: v1 (0,0), v2 (10,5),
            ' slope 0.5; vertex (4,3) gives xmp 2, so it goes to m6, above the line. A vertex
            ' exactly on the line goes to neither side.
            For tri = 1 To npv
                xmp = (vs * punti(vertici(tri)).X) - (vs * v1.X) + v1.Y

                If punti(vertici(tri)).Y > xmp Then
                    nppos2 += 1
                    m6(nppos2) = vertici(tri)
                End If

                If punti(vertici(tri)).Y < xmp Then
                    nppos1 += 1
                    m5(nppos1) = vertici(tri)
                End If

            Next

            ReDim Preserve m6(nppos2), m5(nppos1)
            '< Fine delle due spezzate
            '< Ora c'è da sistemare la spezzata di vertici, creata 			
            '< essendoci incroci possibili, elimino eventuali lati di linea spezzata 

            For tri = 1 To nlati     '< per tutte le intersezioni

                test = real_intersection(punti(lati(tri).p1).X, _
                            punti(lati(tri).p1).Y, punti(lati(tri).p2).X, punti(lati(tri).p2).Y, _
                            v1.X, v1.Y, v2.X, v2.Y, xi1, xi2)

                If test = True Then
                    If Math.Abs(xi1 - v1.X) < teta And Math.Abs(xi2 - v1.Y) < teta Or _
                    Math.Abs(xi1 - v2.X) < teta And Math.Abs(xi2 - v2.Y) < teta Then
                    Else
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                    End If

                End If

            Next

            ' Only the later copy of a repeated edge is cleared, so a shared edge is kept once.
            For tri = 1 To nlati - 1
                For ipd = tri + 1 To nlati
                    If lati(tri).p1 = lati(ipd).p1 And _
                     lati(tri).p2 = lati(ipd).p2 Or _
                     lati(tri).p1 = lati(ipd).p2 And _
                     lati(tri).p2 = lati(ipd).p1 Then
                        lati(ipd).p1 = 0
                        lati(ipd).p2 = 0

                    End If
                Next
            Next

            ' Chains the kept edges end to end into a closed outline, starting from the first kept
            ' edge.
            ReDim n6(1000)
            k = 2
            For tri = 1 To nlati
                If lati(tri).p1 <> 0 And lati(tri).p2 <> 0 Then
                    n6(1) = lati(tri).p1
                    n6(2) = lati(tri).p2
                    lati(tri).p1 = 0
                    lati(tri).p2 = 0
                    Exit For
                End If
            Next

            max_tri = 1000

            Do

                For tri = 1 To nlati
                    If n6(k) = lati(tri).p1 And lati(tri).p1 <> 0 Then
                        k += 1
                        If k > max_tri Then
                            max_tri += 1000
                            ReDim Preserve n6(max_tri)
                        End If
                        n6(k) = lati(tri).p2
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                        GoTo Loop5
                    End If
                    If n6(k) = lati(tri).p2 And lati(tri).p2 <> 0 Then
                        k += 1
                        If k > max_tri Then
                            max_tri += 1000
                            ReDim Preserve n6(max_tri)
                        End If
                        n6(k) = lati(tri).p1
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                        GoTo Loop5
                    End If
                Next
                ' No edge continues the chain. If the chain is back at its start, the outline is
                ' closed; otherwise the last vertex is dropped and the search resumes from the one
                ' before. Reaching k = 0 means no closed outline exists.
                If n6(1) = n6(k) Then
                    GoTo Loop7
                Else
                    k -= 1
                End If
                If k = 0 Then GoTo Loop6
Loop5:      Loop

Loop6:
            ' Code 1: the outline could not be closed. ErroreTri is set and v is left as it was
            ' for this constraint.
            MyStream.WriteLine(MsgLoader.GetMsg(60016) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v1.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v1.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v2.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v2.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60019) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60020) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60021) & " 1")
            ErroreTri = True
            Exit Sub

Loop7:
            ReDim Preserve n6(k)

            ' k2 repeats its first vertex as its last, which is the closed ring inside expects.
            ReDim k2(k)
            For tri = 1 To k
                k2(tri).X = punti(n6(tri)).X
                k2(tri).Y = punti(n6(tri)).Y
            Next

            ' Both sides draw on the same list of freed triangle slots in t.
            triangola_vincolo(m6, nppos2, v, t, itri_vin, punti, k2, k)
            triangola_vincolo(m5, nppos1, v, t, itri_vin, punti, k2, k)
            ntri_i = UBound(v)

            ' A slot still nonzero means fewer triangles were rebuilt than removed. The old
            ' triangle stays in that slot and code 2 is logged.
            For tri = 1 To itri_vin
                If t(tri) <> 0 Then

                    MyStream.WriteLine(MsgLoader.GetMsg(60016) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v1.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v1.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v2.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v2.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60019) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60020) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60021) & " 2")
                    ErroreTri = True
                    Exit Sub

                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Mirror of sistema_vincolo_oriz for constraints whose Y extent exceeds their X extent. The
    ''' axes are swapped, vertices split left (m5) and right (m6) of the line, and conflicts are
    ''' logged as codes 3 and 4.
    ''' </summary>
    Private Sub sistema_vincolo_vert(ByVal v1 As co2d, ByVal v2 As co2d, ByRef v() As triangle,
                                        ByRef ntri_i As Integer, ByVal punti() As co3d)
        '< punti -> insieme delle coordinate dei vertici	          */
        '< v1,v2 i due estremi del vincolo da verificare           */
        '< v -> insieme dei triangoli                     */
        '< ind_v1 -> indici per il nuovo vettore punti (inclusi i vincoli) */
        '< NB. OK! itrig rimane l' indice dell' ultimo triangolo inserito    */
        '          lavora considerando i vincoli come corrette interpolazioni     */
        '          (ovvero non esistono numeri negativi validi come coordinate)   */

        Dim t(500) As Integer
        Dim vertici(500 * 3) As Integer
        Dim lati As EDGE()
        Dim tri As Integer
        Dim npv, itri_vin, nlati, idp31, ipd As Short
        Dim xi1, xi2, vs As Double
        Dim test As Boolean
        Dim ind_v1 As Integer
        Dim m5(), m6() As Integer
        Dim nppos1, nppos2, k As Short
        Dim k2 As co2d()
        Dim n6() As Integer
        Dim ind_v2 As Integer

        '< Inizializzazione valori
        itri_vin = 0

        Dim xmp As Double '< Variabile di appoggio

        '< Dichiarazione Array
        ReDim lati(1500)

        '< Creazione vettore normale
        If (v2.Y - v1.Y) = 0 Then
            vs = 9 * 10 ^ 9
        Else
            vs = (v2.X - v1.X) / (v2.Y - v1.Y)
        End If

        npv = 0
        Dim max_tri As Integer = 500


        For tri = 1 To ntri_i       '< Per tutti i tr
            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p1).X, punti(v(tri).p1).Y, punti(v(tri).p2).X, punti(v(tri).p2).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)
            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p2).X, punti(v(tri).p2).Y, punti(v(tri).p3).X, punti(v(tri).p3).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)

            If itri_vin >= max_tri Then
                max_tri += 500
                ReDim Preserve t(max_tri), vertici(max_tri * 3), lati(max_tri * 3)
            End If

            intersezioneEsatta(tri, v, punti(v(tri).p3).X, punti(v(tri).p3).Y, punti(v(tri).p1).X, punti(v(tri).p1).Y, v1, v2, t, vertici, lati, npv, itri_vin, nlati)

        Next

        If itri_vin <> 0 Then
            '< In pratica se il numero dei triangoli è diverso da zero vuol dire che il vincolo 
            '< interseca almeno un lato di uno dei triangoli già presenti
            '< che andrà pertanto eliminato, insieme ad altri lati che in
            '< esso intersecano il vincolo
            '< Riduco i sottovettori

            ReDim Preserve t(itri_vin), vertici(itri_vin * 3), lati(itri_vin * 3)

            '< Elimino eventuali punti che interessano più triangoli 
Loop1:      For tri = 1 To npv - 1
                For nppos1 = tri + 1 To npv
                    If vertici(nppos1) = vertici(tri) Then
                        vertici(tri) = vertici(npv)
                        npv = npv - 1
                        GoTo Loop1
                    End If
                Next
            Next

Loop2:      For tri = 1 To itri_vin - 1
                For idp31 = tri + 1 To itri_vin
                    If t(idp31) = t(tri) Then
                        t(tri) = t(itri_vin)
                        itri_vin = itri_vin - 1
                        GoTo Loop2
                    End If
                Next
            Next

            '< Individuazione dei punti della coppia come punti della spezzata
            For tri = 1 To npv
                If Math.Abs(punti(vertici(tri)).X - v1.X) < 0.000001F And Math.Abs(punti(vertici(tri)).Y - v1.Y) < 0.000001F _
                Then ind_v1 = vertici(tri) : vertici(tri) = 0
                If Math.Abs(punti(vertici(tri)).X - v2.X) < 0.000001F And Math.Abs(punti(vertici(tri)).Y - v2.Y) < 0.000001F _
                Then ind_v2 = vertici(tri) : vertici(tri) = 0
            Next
            '< Elimino dal vettore vertici i punti che messo in ordine non individuano 
            ' la linea spezzata, anche se questi sono estremi; elimino quindi gli 
            '< estremi perchè vengono inseriti separatamente.

Loop3:      For tri = 1 To npv
                If vertici(tri) = 0 Then
                    vertici(tri) = vertici(npv)
                    npv = npv - 1
                    GoTo Loop3
                End If
            Next

            ReDim m5(32000), m6(32000)     '< Vettori provvisori di dimensione max 32000 punti

            '< creo due nuove spezzate per dividere il gruppo di vertici in due parti
            nppos1 = 2
            nppos2 = 2
            m5(1) = ind_v1
            m5(2) = ind_v2

            m6(1) = ind_v1
            m6(2) = ind_v2

            For tri = 1 To npv
                ' xmp is the X of the constraint line at the vertex's Y.
                xmp = (vs * punti(vertici(tri)).Y) - (vs * v1.Y) + v1.X

                If punti(vertici(tri)).X > xmp Then
                    nppos2 += 1
                    m6(nppos2) = vertici(tri)
                End If
                If punti(vertici(tri)).X < xmp Then
                    nppos1 += 1
                    m5(nppos1) = vertici(tri)

                End If
            Next

            ReDim Preserve m6(nppos2), m5(nppos1)
            '< Fine delle due spezzate
            '< Ora c'è da sistemare la spezzata di vertici, creata 			
            '< essendoci incroci possibili, elimino eventuali lati di linea spezzata 

            For tri = 1 To nlati     '< per tutte le intersezioni

                test = real_intersection(punti(lati(tri).p1).X, _
                            punti(lati(tri).p1).Y, punti(lati(tri).p2).X, punti(lati(tri).p2).Y, _
                            v1.X, v1.Y, v2.X, v2.Y, xi1, xi2)

                If test = True Then
                    If Math.Abs(xi1 - v1.X) < teta And Math.Abs(xi2 - v1.Y) < teta Or _
                        Math.Abs(xi1 - v2.X) < teta And Math.Abs(xi2 - v2.Y) < teta Then
                    Else
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                    End If
                End If
            Next

            For tri = 1 To nlati - 1
                For ipd = tri + 1 To nlati
                    If lati(tri).p1 = lati(ipd).p1 And _
                     lati(tri).p2 = lati(ipd).p2 Or _
                     lati(tri).p1 = lati(ipd).p2 And _
                     lati(tri).p2 = lati(ipd).p1 Then
                        lati(ipd).p1 = 0
                        lati(ipd).p2 = 0

                    End If
                Next
            Next

            ReDim n6(1000)
            k = 2
            For tri = 1 To nlati
                If lati(tri).p1 <> 0 And lati(tri).p2 <> 0 Then
                    n6(1) = lati(tri).p1
                    n6(2) = lati(tri).p2
                    lati(tri).p1 = 0
                    lati(tri).p2 = 0
                    Exit For
                End If
            Next

            max_tri = 1000

            Do

                For tri = 1 To nlati
                    If n6(k) = lati(tri).p1 And lati(tri).p1 <> 0 Then
                        k += 1
                        If k > max_tri Then
                            max_tri += 1000
                            ReDim Preserve n6(max_tri)
                        End If
                        n6(k) = lati(tri).p2
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                        GoTo Loop5
                    End If
                    If n6(k) = lati(tri).p2 And lati(tri).p2 <> 0 Then
                        k += 1
                        If k > max_tri Then
                            max_tri += 1000
                            ReDim Preserve n6(max_tri)
                        End If
                        n6(k) = lati(tri).p1
                        lati(tri).p1 = 0
                        lati(tri).p2 = 0
                        GoTo Loop5
                    End If
                Next
                If n6(1) = n6(k) Then
                    GoTo Loop7
                Else
                    k -= 1
                End If
                If k = 0 Then GoTo Loop6
Loop5:      Loop

Loop6:
            MyStream.WriteLine(MsgLoader.GetMsg(60016) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v1.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v1.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v2.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v2.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60019) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60020) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60021) & " 3")
            ErroreTri = True
            Exit Sub

Loop7:
            ReDim Preserve n6(k)

            ReDim k2(k)
            For tri = 1 To k
                k2(tri).X = punti(n6(tri)).X
                k2(tri).Y = punti(n6(tri)).Y
            Next
            triangola_vincolo(m6, nppos2, v, t, itri_vin, punti, k2, k)
            triangola_vincolo(m5, nppos1, v, t, itri_vin, punti, k2, k)
            ntri_i = UBound(v)

            For tri = 1 To itri_vin
                If t(tri) <> 0 Then

                    MyStream.WriteLine(MsgLoader.GetMsg(60016) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v1.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v1.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v2.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v2.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60019) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60020) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60021) & " 4")
                    ErroreTri = True
                    Exit Sub

                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Format follows the current culture, so a comma decimal separator is turned into a period:
    ''' 1234.5 with "0.000" becomes "1234.500" either way. Campo pads on the right with spaces up to
    ''' that width; 0 means no padding.
    ''' </summary>
    Private Function MyOutFormat(ByVal MyValue As Object, ByVal MyDecimal As String, _
                                    Optional ByVal Campo As Short = 0) As String
        '< Funzione Privata della classe, che restituisce un formato, del numero di caratteri
        '< e decimali definiti dicui alle variabili di ingresso

        MyOutFormat = Format(MyValue, MyDecimal).Replace(",", ".")

        If Campo <> 0 Then
            If MyOutFormat.Length < Campo Then
                MyOutFormat = MyOutFormat & Space(Campo - MyOutFormat.Length)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds triangles from the points pti(1..num); the first two are the constraint ends. Each
    ''' kept triangle has non-collinear corners, no other point of pti inside its circumcircle, and
    ''' a centroid inside the ring vertici. Freed slots in tri_elim are reused first. When none is
    ''' left, the triangle is appended to v and code 5 is logged.
    ''' </summary>
    Private Sub triangola_vincolo(ByVal pti() As Integer, ByVal num As Short, ByRef v() As triangle, ByRef tri_elim() As Integer, _
                                    ByRef num_tri As Short, ByVal punti() As co3d, ByVal vertici() As co2d, ByVal nv As Short)
        'ITRIG INDICE TRIANGOLI IN V ESPANSO
        '< pti -> insieme degli indici dei punti appartenti ai triangoli da ripetere                       */
        '< num -> numero dei punti da considerare in pti                           */	            

        Dim i, j, k, l, m, pos_tr As Short
        Dim p1, p2, p3, baric As co2d
        Dim dx, dy, az1, az2 As Double
        Dim xcp, ycp, rp1 As Double
        Dim loc As Short
        Dim itri As Integer

        For i = 1 To num - 2          '< Per tutti i punti
            p1.X = punti(pti(i)).X     '< Individuazione di p1
            p1.Y = punti(pti(i)).Y
            For j = i + 1 To num - 1      '< Per tutti i punti (da i+1 a num)
                p2.X = punti(pti(j)).X     '< Individuazione di p2
                p2.Y = punti(pti(j)).Y
                pos_tr = 0

                '< azimut azimut tra P1 e P2
                dx = p1.X - p2.X
                dy = p1.Y - p2.Y
                ' az1 is the direction from p2 to p1 and az2 the direction from p2 to p3. A
                ' difference near 0 or near π means the three points are collinear; teta acts here
                ' as an angle in radians.
                Azimut(dx, dy, az1)

                For k = j + 1 To num

                    p3.X = punti(pti(k)).X     '< Individuazione di p3
                    p3.Y = punti(pti(k)).Y
                    dx = p3.X - p2.X
                    dy = p3.Y - p2.Y
                    Azimut(dx, dy, az2)

                    If Not (Math.Abs(az1 - az2) < teta _
                        Or Math.Abs(az1 - az2) > (Math.PI - teta) And _
                          Math.Abs(az1 - az2) < (Math.PI + teta)) Then
                        'verifico se il tr p1,p2.p3 non è gia' stato posizionato nel 
                        'prima sistemazione
                        baric.X = (p1.X + p2.X + p3.X) / 3
                        baric.Y = (p1.Y + p2.Y + p3.Y) / 3

                        '< Calcolo del cerchio corcoscritto ai punti
                        calc_elem_cerch(p1.X, p1.Y, p2.X, p2.Y, p3.X, p3.Y, xcp, ycp, rp1)

                        'verifico se i punti p1,p2.p3 sono gia' utilizzati in altri triangoli
                        For l = 1 To num
                            If l = i Or l = j Or l = k Then
                                Continue For
                            Else
                                dx = xcp - punti(pti(l)).X
                                dy = ycp - punti(pti(l)).Y
                                ' Tested only against the other points of this side.
                                If Math.Sqrt(dx * dx + dy * dy) < rp1 Then GoTo continua

                            End If
                        Next


                        'ora verifico se il tr(i,j,k) è interno al contorno della sezione
                        inside(vertici, nv, baric.X, baric.Y, loc)

                        ' Only code 4 (inside) is accepted; centroids on the outline (2 or 3) are
                        ' rejected.
                        If loc < 4 Then GoTo continua

                        '< Immissione del triangolo in v()    
                        'prima ricerco se ho triangoli eliminati da riutilizzare
                        For m = 1 To num_tri
                            If tri_elim(m) <> 0 Then
                                v(tri_elim(m)).p1 = pti(i)
                                v(tri_elim(m)).p2 = pti(j)
                                v(tri_elim(m)).p3 = pti(k)
                                tri_elim(m) = 0
                                GoTo inserito
                            End If
                        Next

                        itri = UBound(v)      'altrimenti lo aggiungo in coda

                        itri += 1
                        ReDim Preserve v(itri)

                        v(itri).p1 = pti(i)
                        v(itri).p2 = pti(j)
                        v(itri).p3 = pti(k)

                        MyStream.WriteLine(MsgLoader.GetMsg(60016) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(punti(pti(1)).X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(punti(pti(1)).Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(punti(pti(2)).X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(punti(pti(2)).Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60019) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60020) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60021) & " 5")

                        ErroreTri = True
                        '< Dopo la modifica al codice fortran as passato all'uso diretto di v.p1, v.p2 v.p3--> v(itrig).p1, v(itrig).p2 v(itrig).p3
inserito:
                        ' An edge borders at most two triangles, so after two placements for the
                        ' pair (i, j) the search over k stops.
                        pos_tr += 1
                        If pos_tr = 2 Then Exit For
continua:
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Azimut runs clockwise from +Y: (1,0) gives π/2, (0,1) gives 0, (-1,0) gives 3π/2 and (0,-1)
    ''' gives π; results lie in [0, 2π). Two equal points give 999.
    ''' </summary>
    Private Sub Azimut(ByVal dx As Double, ByVal dy As Double, ByRef az As Double)
        If dy = 0 Then
            If dx > 0 Then az = (Math.PI / 2)
            If dx < 0 Then az = (3 * Math.PI / 2)
            If dx = 0 Then
                az = 999
                Exit Sub
            End If
        Else
            az = Math.Atan(dx / dy)
            If dy < 0 Then az += Math.PI
            If az < 0 Then az = az + (2 * Math.PI)
        End If
    End Sub


    ''' <summary>
    ''' Records triangle i when the segment (x1np,y1np)-(x2np,y2np), one of its edges, crosses the
    ''' constraint; crossings at a constraint end are ignored. A crossing at an end of the triangle
    ''' edge means the constraint runs through an existing vertex. In that case code 6 is logged,
    ''' ErroreTri is set and the triangle is not recorded. num_p and num_lati are always three times
    ''' num_tri.
    ''' </summary>
    Private Sub IntersezioneEsatta(ByVal i As Integer, ByVal v() As triangle, _
                                    ByVal x1np As Double, ByVal y1np As Double, ByVal x2np As Double, ByVal y2np As Double, _
                                    ByVal v1 As co2d, ByVal v2 As co2d, ByRef tri_elim() As Integer, _
                                    ByRef pti_elim() As Integer, ByRef lati() As EDGE, _
                                    ByRef num_p As Integer, ByRef num_tri As Short, ByRef num_lati As Integer)
        '< i -> numero del triangolo. in elaborazione      v(1:3)='vertici del tr. in esame      */
        '< v1, v2 -> coordinate del n.p. e m.p.      v -> triangoli                */
        '< x1np, y1np -> coordinate del n.p.                 */
        '< num_tri -> numero dei triangoli interessati da ripetere      */
        '< num_lati -> numero dei lati interessati da ripetere           */
        '< num_p-> numero dei p. interessati da ripetere                */

        '< Dichiarazione variabili per individuazione del punto di intersezione
        Dim xi1, xi2 As Double

        If real_intersection(x1np, y1np, x2np, y2np, v1.X, v1.Y, v2.X, v2.Y, xi1, xi2) = True Then
            ' And binds tighter than Or, so each line tests closeness to one point in both X and
            ' Y.
            If Math.Abs(xi1 - v1.X) < teta And Math.Abs(xi2 - v1.Y) < teta Or _
               Math.Abs(xi1 - v2.X) < teta And Math.Abs(xi2 - v2.Y) < teta Then
            Else
                If Math.Abs(xi1 - x1np) < teta And Math.Abs(xi2 - y1np) < teta Or _
                    Math.Abs(xi1 - x2np) < teta And Math.Abs(xi2 - y2np) < teta Then
                    MyStream.WriteLine(MsgLoader.GetMsg(60022) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v1.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v1.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60017) & " " & MyOutFormat(v2.X, dec_coord) & " ; " & MsgLoader.GetMsg(60018) & " " & MyOutFormat(v2.Y, dec_coord) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60023) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60024) & ControlChars.CrLf & _
                                MsgLoader.GetMsg(60025) & " 6")

                    ErroreTri = True
                    Exit Sub

                End If

                num_tri += 1
                '< num_tr -> numero dei triangoli interessati da ripetere    */
                num_p = num_tri * 3
                'num_p -> numero dei p. interessati da ripetere	        */
                num_lati = num_tri * 3
                'num_lati -> numero dei lati interessati da ripetere        */

                tri_elim(num_tri) = i
                pti_elim(num_p - 2) = v(i).p1
                pti_elim(num_p - 1) = v(i).p2
                pti_elim(num_p) = v(i).p3
                lati(num_lati - 2).p1 = v(i).p1
                lati(num_lati - 2).p2 = v(i).p2
                lati(num_lati - 1).p1 = v(i).p2
                lati(num_lati - 1).p2 = v(i).p3
                lati(num_lati).p1 = v(i).p3
                lati(num_lati).p2 = v(i).p1
            End If
        End If

    End Sub

    Private Function real_intersection(ByVal xp1 As Double, ByVal yp1 As Double, ByVal xp2 As Double, _
                                        ByVal yp2 As Double, ByVal xp3 As Double, ByVal yp3 As Double, _
                                        ByVal xp4 As Double, ByVal yp4 As Double, ByRef Xint As Double, _
                                        ByRef Yint As Double) As Boolean
        'xp1,yp1,xp2,yp2    sono gli estremi del primo segmento
        'xp3,yp3,xp4,yp4    sono gli estremi del secondo segmento

        '< Riferimento ai parametri: al ritorno di questa routine contengono le coordinate del punto di intersezione
        intersection(xp1, yp1, xp2, yp2, xp3, yp3, xp4, yp4, Xint, Yint)

        Dim xc1, xc2, xc3, xc4, yc1, yc2, yc3, yc4 As Double
        Dim dt As Double

        '< esamina se il punto di intersezione è interno ai due segmenti
        If Double.IsNaN(Xint) Or Double.IsNaN(Yint) Then 'qualunque valore tale da non andare oltre
            real_intersection = False
        Else
            xc1 = xp1
            xc2 = xp2
            yc1 = yp1
            yc2 = yp2
            xc3 = xp3
            xc4 = xp4
            yc3 = yp3
            yc4 = yp4

            'necessario per il controllo tra i due segmenti
            'necessario se una sono parallele 
            If xc2 > xc1 Then
                dt = xc2
                xc2 = xc1
                xc1 = dt
            End If
            If yc2 > yc1 Then
                dt = yc2
                yc2 = yc1
                yc1 = dt
            End If
            If xc4 > xc3 Then
                dt = xc4
                xc4 = xc3
                xc3 = dt
            End If
            If yc4 > yc3 Then
                dt = yc4
                yc4 = yc3
                yc3 = dt
            End If
            If (Xint >= xc2 - teta) And (Xint <= (xc1 + teta)) And _
               (Yint >= (yc2 - teta)) And (Yint <= (yc1 + teta)) Then
                If (Xint >= (xc4 - teta)) And (Xint <= (xc3 + teta)) And _
                   (Yint >= (yc4 - teta)) And (Yint <= (yc3 + teta)) Then
                    real_intersection = True
                Else : real_intersection = False
                End If
            Else : real_intersection = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Intersects the infinite lines, not the segments; real_intersection then checks the segment
    ''' extents. A vertical segment gets the 9e10 slope. Example: (0,0)-(2,2) and (0,2)-(2,0) have
    ''' slopes 1 and -1, so Xint = (0 - 0 - 0 + 2) / 2 = 1 and Yint = 1.
    ''' </summary>
    Private Sub intersection(ByVal xp1 As Double, ByVal yp1 As Double, ByVal xp2 As Double, _
                             ByVal yp2 As Double, ByVal xp3 As Double, ByVal yp3 As Double, _
                             ByVal xp4 As Double, ByVal yp4 As Double, ByRef Xint As Double, _
                             ByRef Yint As Double)
        '< Funzione che calcola le coordinate del punto di intersezione fra due rette
        '< le quali sono individuate da una coppia di punti, uno per ogni retta.
        '< Xint, Yint Sono le due varibili di ritorno della coordinata del punto di
        '< intersezione; 	Usage: Private Sub intersection (x1, y1, x2, y2, x3, y3, x4, y4)

        '< Dichiarazione delle Variabili private della subroutine
        Dim azim1, azim2 As Double

        azim1 = 9 * (10 ^ 10)
        azim2 = 9 * (10 ^ 10)

        If (xp2 - xp1) <> 0 Then azim1 = (yp2 - yp1) / (xp2 - xp1)
        If (xp4 - xp3) <> 0 Then azim2 = (yp4 - yp3) / (xp4 - xp3)

        '< Se i due segmenti sono paralleli non si intersecano
        If Math.Abs(azim1 - azim2) < teta Then Xint = Double.NaN : Yint = Double.NaN : Exit Sub

        Xint = (xp1 * azim1 - yp1 - xp3 * azim2 + yp3) / (azim1 - azim2)
        Yint = ((Xint * azim1) - (xp1 * azim1) + yp1)

        '< Si occupa dell'intersezione ortogonali 
        If (Math.Abs(xp2 - xp1) < teta) Then Xint = xp1 : Yint = ((xp1 - xp3) * azim2) + yp3
        If (Math.Abs(xp4 - xp3) < teta) Then Xint = xp3 : Yint = ((xp3 - xp1) * azim1) + yp1
        If (Math.Abs(yp2 - yp1) < teta) Then Yint = yp1
        If (Math.Abs(yp4 - yp3) < teta) Then Yint = yp3

    End Sub

    ''' <summary>
    ''' Sums the signed angle each polygon edge subtends at the point. The sum is about ±2π inside
    ''' and about 0 outside, so Abs(theta) &gt; π means inside whatever the vertex order. Only edges
    ''' i to i+1 for i &lt; napex are summed, so the ring must repeat its first vertex at napex.
    ''' Callers read 4 as inside and 1 as outside; fewer than 3 vertices gives 0.
    ''' </summary>
    Private Sub inside(ByVal punti() As co2d, ByVal napex As Short, ByVal xpt As Double, ByVal ypt As Double,
                       ByRef loc As Integer)

        '********************************************************************************************
        '< This function classifies (xpt,ypt) with respect to an n-vertex polygon.
        '< It returns the following:
        '<   0 if fewer than 3 apex points were passed in
        '<   1 if the point in question is outside of the polygon
        '<   2 if the point of question lies on the boundary of the polygon
        '<   3 if (theta)th on the line defined by vertex V(-1) and V(0)
        '<   4 if point is inside the polygon
        'NB :COME OUTPUT HO LA 1 o LA 4 DIPENDE DAL VERSO IN CUI SONO INSERITI I VERTICI

        'input:
        '   - x(i), y(i) values which comprise the vertices
        '     of the polygon.  In this algorithm, v(0) = v(nv+1)
        'returns:
        '   - integer value (look at algorithm)

        Dim i As Short
        Dim theta, dx, dy, ang As Double

        'input check
        If napex < 3 Then
            loc = False
            Exit Sub
        End If

        'if theta = 180, v lies on the polygon boundary
        For i = 1 To napex
            If Math.Abs(xpt - punti(i).X) < 0.000001F And Math.Abs(ypt - punti(i).Y) < 0.000001F Then
                loc = 2
                Exit Sub
            End If
        Next i

        'get the angle of intersection of point polar arms
        theta = 0
        For i = 1 To napex - 1
            ' dy is reused as the angle of the arm to vertex i. Rotating the next arm by that
            ' angle turns atan2 into the signed angle between the two arms.
            dy = System.Math.Atan2((punti(i).Y - ypt), punti(i).X - xpt)
            dx = (punti(i + 1).X - xpt) * System.Math.Cos(dy) + (punti(i + 1).Y - ypt) * System.Math.Sin(dy)
            ang = System.Math.Atan2((punti(i + 1).Y - ypt) * System.Math.Cos(dy) - (punti(i + 1).X - xpt) * _
                  System.Math.Sin(dy), dx)
            ' Exactly π only when the point lies on the edge between the two vertices.
            If (ang = Math.PI) Then 'the test point lies on the polygon boundary
                loc = 3
                Exit Sub
            End If
            theta = theta + ang

        Next i
        If System.Math.Abs(theta) > Math.PI Then       'check test point lies outside the polygon
            loc = 4
            Exit Sub
        End If
        loc = 1
    End Sub

    ''' <summary>
    ''' Circumcircle of three points. Collinear points give Denominatore 0: Radius becomes 0 and
    ''' xct, yct keep the values passed in, so a caller's "distance &lt; radius" test never succeeds
    ''' for them.
    ''' </summary>
    Private Sub calc_elem_cerch(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double,
                                ByVal y2 As Double, ByVal X3 As Double, ByVal Y3 As Double,
                                ByRef xct As Double, ByRef yct As Double, ByRef Radius As Double)
        '< xct -> coordinata x del centro del cerchio		    */
        '< yct -> coordinata y del centro del cerchio		    */
        '< r => raggio del cerchio  		        */       
        '< x1, y1, x2, y2, X3, Y3 => coordinate dei punti utilizzati per la definizione del    */
        '< cerchio circoscritto al triangolo   */

        '< Dichiarazione delle Variabili private della subroutine
        Dim a1, b1, a2, b2, c1, c2, a3, b3, Denominatore As Double

        a1 = x1 - x2
        b1 = y1 - y2
        a2 = x2 - X3
        b2 = y2 - Y3
        c1 = x1 * x1 - (x2 * x2)
        c2 = y1 * y1 - (y2 * y2)
        a3 = x2 * x2 - (X3 * X3)
        b3 = y2 * y2 - (Y3 * Y3)

        Denominatore = 2 * (a1 * b2 - (b1 * a2))
        If Denominatore = 0 Then
            Radius = 0
            Exit Sub
        End If

        xct = (b2 * (c1 + c2) - (b1 * (a3 + b3))) / Denominatore
        yct = (a1 * (a3 + b3) - (a2 * (c1 + c2))) / Denominatore
        Radius = Math.Sqrt(((x1 - xct) ^ 2) + ((y1 - yct) ^ 2))

    End Sub

#End Region

End Class
