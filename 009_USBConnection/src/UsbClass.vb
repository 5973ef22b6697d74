Imports AppShared
Public Class UsbClass
    Implements IDisposable
    Public DefaultResDir As String
    Public TipoImportazione As String
    Public CartellaLavoroAttuale As String
    Public CartellaFoto As String
    Public CartellaDB As String

    ''' <summary>
    ''' Checks for a device, initialises RAPI, then shows the import dialog. FileLavoro and
    ''' CartellaLavoroAttuale change only when the dialog was shown.
    ''' </summary>
    Public Sub usb(ByVal Periferica As String, ByRef FileLavoro As String)
        Dim Intero As Integer
        Try
            ' Any exception from the ceutil.dll call is reported and ends the method.
            Intero = CeGetDeviceId()
        Catch Excep As Exception
            MessageBox.Show(MsgLoader.GetMsg(15422))
            Exit Sub
        End Try

        ' if 0, no pocket pc connected 
        If Intero = 0 Then

            MessageBox.Show(MsgLoader.GetMsg(15423), _
            MsgLoader.GetMsg(458), _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Warning, _
            MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        Try
            Intero = CeRapiInit()
        Catch excp As Exception
            MessageBox.Show(excp.Message)
            Exit Sub

        End Try

        ' CeRapiInit returns an HRESULT, where values of 0 or more mean success. On failure
        ' the method ends without a message.
        If Intero >= 0 Then

            Dim cont As New frmConnetteUSB
            cont.CartellaLavoroAttuale = CartellaLavoroAttuale
            cont.TipoImportazione = Periferica
            cont.CartellaFoto = CartellaFoto
            cont.CartellaDB = CartellaDB

            cont.ShowDialog()
            FileLavoro = cont.FileLavoro
            ' The dialog may change the working folder. Copying it back lets the next call
            ' start from the updated folder.
            CartellaLavoroAttuale = cont.CartellaLavoroAttuale

            cont.Close()
            cont.Dispose()
        End If

    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here. The flag only records that Dispose ran.
        If Not Me.disposedValue Then

        End If
        Me.disposedValue = True
    End Sub

    ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il pattern Disposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(ByVal disposing As Boolean).
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
