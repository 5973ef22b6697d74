' The host's command for 009_USBConnection: file transfer with the field controller.
Partial Public Class MainForm

    ' The host's job folder (ending with a separator, as the dialog expects) and its link to the
    ' controller, kept so that the next call starts from the folder last chosen.
    Public CartellaLavoro As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Lavori") & Path.DirectorySeparatorChar
    Public ReadOnly Usb As New USBConnection.UsbClass

    ''' <summary>
    ''' USB link: hands the job folder, its photo folder and its database folder, opens the transfer
    ''' dialog for the kind of controller software (GeoGis from the menu) and shows the job file
    ''' copied from the device, and returns it.
    ''' </summary>
    Public Function CollegamentoUSB(Optional ByVal periferica As String = "geogis") As String
        Directory.CreateDirectory(Path.Combine(CartellaLavoro, "Foto"))
        If Usb.CartellaLavoroAttuale = "" Then Usb.CartellaLavoroAttuale = CartellaLavoro
        Usb.CartellaFoto = Path.Combine(CartellaLavoro, "Foto")
        Usb.CartellaDB = CartellaLavoro
        Dim fileLavoro As String = ""
        Usb.usb(periferica, fileLavoro)
        Mostra(If(fileLavoro = "", "Collegamento USB: nessun lavoro copiato", "File lavoro: " & fileLavoro))
        Return fileLavoro
    End Function

End Class
