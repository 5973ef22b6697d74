' The host's commands for 014_Pregeo1060: the Pregeo archive (browse, delete, print, import into the
' job, one submission's fields), the misurate archives, the control-point record, the Sister page and
' the digital signature. The host handed the part its registry key, its temporary folder, its
' resource folder (the data folder) and the Pregeo archive with its extracts folder.
Partial Public Class MainForm

    Public ArchivioPregeo As String = Path.Combine(Host.CartellaDati, "pregeo", "ArchivioPregeo.db3")
    Public CartellaRisorse As String = Host.CartellaDati.TrimEnd(Path.DirectorySeparatorChar)
    ' The host's settings: the Sister login page and the control-point record search (query follows).
    Public IndirizzoSister As String = "https://sister.agenziaentrate.gov.it/"
    Public IndirizzoMonografie As String = "https://www1.agenziaentrate.gov.it/servizi/Monografie/ricerca.php?"

    Private Function NuovoPregeo() As Pregeo1060.PregeoCls
        Directory.CreateDirectory(CartellaTemp)
        Pregeo1060.globalVariables_Pregeo1060.globalVariables.setExternalStrValue(4, "CadHost")
        Return New Pregeo1060.PregeoCls With {.DrasanexDirTemp = CartellaTemp, .DrasanexDirRes = CartellaRisorse, .CartellaPregeo = Path.GetDirectoryName(ArchivioPregeo)}
    End Function

    ' Browse, delete, save and print the archive's submissions.
    Public Sub Pregeo()
        Using p As Pregeo1060.PregeoCls = NuovoPregeo()
            p.GestioneLibretti(ArchivioPregeo)
        End Using
        Mostra("Archivio Pregeo: " & ArchivioPregeo)
    End Sub

    ' Imports a submission into the job: shows the points, raster and base blocks of the file written.
    Public Sub ImportaLavoroPregeo()
        Dim fileDat As String = Path.Combine(CartellaTemp, "pregeo.dat"), filePunti As String = Path.Combine(CartellaTemp, "pregeo.pnt")
        File.Delete(filePunti)
        Using p As Pregeo1060.PregeoCls = NuovoPregeo()
            p.ImportaLavoroPregeo(ArchivioPregeo, fileDat, filePunti)
        End Using
        If Not File.Exists(filePunti) Then Mostra("Importazione Pregeo annullata") : Exit Sub
        Dim blocco As String = ""
        For Each riga As String In File.ReadAllLines(filePunti, System.Text.Encoding.Default)
            Dim c() As String = riga.Split(Chr(1))
            If riga.StartsWith("[") Then blocco = riga
            If c.Length < 3 Then Continue For
            Select Case blocco
                Case "[punti]"
                    Dim pt As CubeDoc.Types.PuntoTopo = Host.Documento.GetPuntiTopo.AddNewPoint()
                    pt.Nome = c(0) : pt.Pos.x = Val(c(2)) : pt.Pos.y = Val(c(1)) : pt.Pos.z = Val(c(3)) : pt.Layer = 1
                    pt.sqmX = CSng(Val(c(5))) : pt.sqmY = CSng(Val(c(4))) : pt.sqmZ = CSng(Val(c(6))) : pt.Descrizione = c(7) : pt.Simbolo = CShort(Val(c(8)))
                Case "[raster]"
                    Dim r As CubeDoc.Types.RasterImage = Host.Documento.GetEntRaster.AddNewEntRaster()
                    r.FileRaster = c(1) : r.FattScalaX = CSng(Val(c(2))) : r.FattScalaY = CSng(Val(c(3))) : r.Origine.x = Val(c(4)) : r.Origine.y = Val(c(5)) : r.Layer = 1
                Case "[base]" : Mostra("Base " & c(1) & ": sfondo " & c(2))
            End Select
        Next
        Mostra("DAT: " & fileDat & " (" & File.ReadAllLines(fileDat).Length & " righe)")
    End Sub

    ' One submission's fields, as the host read them for its job.
    Public Sub DatiLibrettoPregeo(ByVal idLibretto As Integer)
        Dim stato, protocollo, natura, nomeDat As String
        Using p As Pregeo1060.PregeoCls = NuovoPregeo()
            If Not p.LeggeCampiMDB_Pregeo(ArchivioPregeo, idLibretto, stato, protocollo, natura, Nomedat:=nomeDat) Then Mostra("Libretto " & idLibretto & " non trovato") : Exit Sub
        End Using
        Mostra("Libretto " & idLibretto & ": protocollo " & protocollo & ", natura " & natura & ", stato " & stato & ", " & nomeDat)
    End Sub

    ' Control-point record of a fiducial point, opened in the browser.
    Public Sub MonografiaPF(ByVal nomePF As String)
        Using p As Pregeo1060.PregeoCls = NuovoPregeo()
            p.MonografiaWEB(nomePF, IndirizzoMonografie)
        End Using
        Mostra("Monografia " & nomePF)
    End Sub

    ' Misurate archives: download, import, delete and view the .dis files.
    Public Sub Misurate()
        NuovoPregeo().Dispose()
        Using f As New Pregeo1060.frmMisurateWeb With {.DrasanexResDir = CartellaRisorse, .DrasanexTempDir = CartellaTemp}
            f.ShowDialog(Me)
        End Using
        Mostra("Misurate: " & String.Join(", ", Directory.GetFiles(Path.Combine(CartellaRisorse, "misurate"), "*.dis").Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d)))
    End Sub

    Public Sub Sister()
        NuovoPregeo().Dispose()
        Using f As New Pregeo1060.frm_sister With {.SisterURL = IndirizzoSister}
            f.ShowDialog(Me)
        End Using
        Mostra("Sister: " & IndirizzoSister)
    End Sub

    Public Sub FirmaDigitale()
        NuovoPregeo().Dispose()
        Using f As New Pregeo1060.frm_firma
            f.ShowDialog(Me)
        End Using
        Mostra("Firma digitale")
    End Sub

End Class
