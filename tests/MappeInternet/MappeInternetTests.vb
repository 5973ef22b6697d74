Imports AppShared
Imports ICSharpCode.SharpZipLib.Zip
Imports MappeInternet

Public Class MappeInternetTests

    Private Radice As String
    Private Messaggi As List(Of String)
    Private Richieste As List(Of String)
    Private RestaAperto As Boolean

    ''' <summary>
    ''' Serves, as the SRTM3 server's Eurasia folder, a zip whose one entry (named voce) is a
    ''' 1201 x 1201 tile (no zip when voce is empty), and runs the host's command on N45 E011 with the steps typed. With attesa,
    ''' the form is left with Annulla once message attesa has been shown, and RestaAperto tells
    ''' whether it was shown with the form still open.
    ''' </summary>
    Private Function Scarica(ByVal voce As String, ByVal passoY As String, Optional ByVal attesa As Integer = 0) As String
        CadHost.Host.Avvia()
        Radice = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim zip As String = Path.Combine(Radice, "srtm", "version2_1", "SRTM3", "Eurasia", "N45E011.hgt.zip")
        Directory.CreateDirectory(Path.GetDirectoryName(zip))
        If voce <> "" Then
            Using z As New ZipOutputStream(File.Create(zip))
                z.PutNextEntry(New ZipEntry(voce))
                z.Write(New Byte(1201 * 1201 * 2 - 1) {}, 0, 1201 * 1201 * 2)
            End Using
        End If
        Using server As New ServerLocale(Radice), avvisi As New Avvisi
            Messaggi = avvisi.Testi
            Richieste = server.Richieste
            Rispondi(Of frm_dtm_srtm3)(Sub(f)
                                            f.Controls.Find("TxtPassoX", True)(0).Text = "20"
                                            f.Controls.Find("TxtPassoY", True)(0).Text = passoY
                                            Clicca(f, "btnDownload")
                                            If attesa = 0 Then Exit Sub
                                            RestaAperto = avvisi.Attendi(attesa) AndAlso f.Visible
                                            Clicca(f, "btnClose")
                                        End Sub)
            Return New CadHost.MainForm With {.CartellaTemp = Path.Combine(Radice, "temp")}.DtmSrtm3("45", "11")
        End Using
    End Function

    <Fact>
    Public Sub DtmSrtm3ScaricaEScompattaLaTessera()
        Dim tessera As String = Scarica("N45E011.hgt", "25")
        Assert.Equal(Path.Combine(Radice, "temp", "N45E011.hgt"), tessera)
        Assert.Equal(1201L * 1201 * 2, New FileInfo(tessera).Length)
        Assert.False(File.Exists(tessera & ".zip"))
        Assert.EndsWith("/srtm/version2_1/SRTM3/Eurasia/N45E011.hgt.zip", Richieste.Single())
        Assert.Equal({MsgLoader.GetMsg(45058)}, Messaggi)
        Directory.Delete(Radice, True)
    End Sub

    <Fact>
    Public Sub PassoMancanteLasciaApertoIlModulo()
        Assert.Null(Scarica("N45E011.hgt", "", 45060))
        Assert.True(RestaAperto)
    End Sub

    <Fact>
    Public Sub VoceFuoriCartellaNonVieneScompattata()
        Assert.Null(Scarica("../N45E011.hgt", "25", 45062))
        Assert.True(RestaAperto)
        Assert.False(File.Exists(Path.Combine(Radice, "N45E011.hgt")))
        Assert.True(File.Exists(Path.Combine(Radice, "temp", "N45E011.hgt.zip")))
    End Sub

    <Fact>
    Public Sub TesseraMancanteMostraLErrore()
        Assert.Null(Scarica("", "25", 45024))
        Assert.True(RestaAperto)
        Assert.DoesNotContain(MsgLoader.GetMsg(45058), Messaggi)
    End Sub

End Class
