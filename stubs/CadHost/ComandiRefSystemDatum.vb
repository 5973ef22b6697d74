' Host commands of RefSystemDatum (the CAD host opened its reference-system dialog from the menu).
Partial Public Class MainForm

    ' The document's reference system, handed to the dialog and taken back from it.
    Public ReadOnly Property SistemaRiferimento As RefSystemDatum.Geodesia.ReferenceSystem
        Get
            Return Host.Documento.GetRefSys().GetRefSysParams(False).gps_predef
        End Get
    End Property

    ' Reference-system dialog: the chosen system, its projection and datum into the view.
    Public Sub SistemaDiRiferimento()
        Dim dlgParams As New RefSystemDatum.Frm_refDatum.RefDatumDlgParams
        dlgParams.SistemaRiferimento = SistemaRiferimento
        Dim dlg As New RefSystemDatum.Frm_refDatum(dlgParams)
        dlg.ShowDialog()
        Dim Annulla As Boolean = dlg.Annulla
        dlg.Close()
        dlg.Dispose()
        If Annulla Then Exit Sub
        Dim parametri As CubeDoc.CubeRefSys.RefSysParams = Host.Documento.GetRefSys().GetRefSysParams(True)
        parametri.refSysType = CubeDoc.CubeRefSys.RefSysTypeEnum.REFSYS_PREDEF
        parametri.gps_predef = dlgParams.SistemaRiferimento
        Host.Documento.GetRefSys().SetRefSysParams(parametri)
        With SistemaRiferimento
            Mostra("Sistema: " & .NomePaese & " - " & .Proiezione & " / " & .Datum & " - " & .Ellissoide)
            Mostra("Geoide: " & .NomeGeoide & "  Grigliato: " & .GrigliatoPaese & "  Catasto: " & .ProiezioneCatastoItaliano)
        End With
        With RefSystemDatum.Geodesia.ProiezioneR
            Mostra("Proiezione " & .NumeroProiezione & ": k " & .FattoreScala & " E0 " & .Est0 & " N0 " & .Nord0 & " lon0 " & .Long0 & " lat0 " & .Lat0)
        End With
        With RefSystemDatum.Geodesia.DatumR
            Mostra("Datum: a " & .AsseA & " 1/f " & .Flat & " T " & .Tx & " " & .Ty & " " & .Tz & " R " & .Rx & " " & .Ry & " " & .Rz & " s " & .Fs)
        End With
    End Sub

End Class
