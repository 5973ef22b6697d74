' Wraps the GIS dialogs: frmRasIn imports a raster when Azione is 0 and exports one when it is 1,
' and frmShpIn imports shape data. Inputs are set on each form before ShowDialog, and results are
' read back from it after the dialog closes. Shape results are copied into the caller's ByRef
' arrays.
Imports System.Windows.Forms

Public Class LoadGIS

    ''' <summary>
    ''' The caller's path is passed to the dialog and overwritten with whatever the dialog leaves in
    ''' FileRas. The result only reports whether a file exists at that path, so an existing starting
    ''' path gives True even if nothing was imported.
    ''' </summary>
    Public Function ImportaRaster(ByRef FileRaster As String) As Boolean
        Dim fRasIn As New frmRasIn
        fRasIn.FileRas = FileRaster
        fRasIn.Azione = 0
        fRasIn.ShowDialog()
        FileRaster = fRasIn.FileRas
        fRasIn.Dispose()
        If System.IO.File.Exists(FileRaster) Then Return True
        Return False
    End Function

    Public Sub EsportaRasterGIS(ByVal FileRaster As String, ByVal FileEsp As String)

        Dim fRasIn As New frmRasIn

        fRasIn.FileRas = FileRaster
        fRasIn.FileEsp = FileEsp
        fRasIn.Text = MsgLoader.GetMsg(15796)
        ' With import and open disabled, the dialog can only act on the given raster and export
        ' target.
        fRasIn.BtnImpRas.Enabled = False
        fRasIn.BtnOpen.Enabled = False
        fRasIn.Azione = 1
        fRasIn.ShowDialog()

    End Sub

    Public Function ImportaShape(ByRef NumEntPass As Integer, ByRef NumPointPass As Integer, _
                                ByRef TypeEntPass() As Short, ByRef NumPointsEntPass() As Integer, _
                                ByRef ArrayPointXPass() As Double, ByRef ArrayPointYPass() As Double, _
                                ByRef ArrayPointZPass() As Double, _
                                ByRef ArrayLayer() As Integer, ByRef NomeLayer() As String) As Boolean

        Dim fImpShp As New frmShpIn

        fImpShp.ShowDialog()

        NumEntPass = fImpShp.NumEnt
        ' A count of zero or less means nothing was imported, and the caller's arrays stay as they
        ' were.
        If NumEntPass <= 0 Then
            fImpShp.Dispose()
            Return False
        End If
        NumPointPass = fImpShp.NumPoint

        'Redim degli array del chiamante alla dimensione degli array passati
        ReDim TypeEntPass(NumEntPass), NumPointsEntPass(NumEntPass), ArrayPointXPass(NumPointPass), _
                                                                     ArrayPointYPass(NumPointPass), _
                                                                     ArrayPointZPass(NumPointPass), _
                                                                     ArrayLayer(NumEntPass), NomeLayer(fImpShp.NomeLayer.GetUpperBound(0))

        'copio gli array
        Array.Copy(fImpShp.TypeEnt, TypeEntPass, NumEntPass + 1)
        ' Each array has an upper bound equal to its count, so count+1 elements are copied. For
        ' example, NumEnt 3 gives indices 0 to 3, which is 4 elements.
        Array.Copy(fImpShp.ArrayLayer, ArrayLayer, NumEntPass + 1)
        Array.Copy(fImpShp.NumPointsEnt, NumPointsEntPass, NumEntPass + 1)
        Array.Copy(fImpShp.ArrayPointX, ArrayPointXPass, NumPointPass + 1)
        Array.Copy(fImpShp.ArrayPointY, ArrayPointYPass, NumPointPass + 1)
        Array.Copy(fImpShp.ArrayPointZ, ArrayPointZPass, NumPointPass + 1)
        Array.Copy(fImpShp.NomeLayer, NomeLayer, fImpShp.NomeLayer.GetUpperBound(0) + 1)

        ' The form's array references are cleared before Dispose, so only the caller's copies stay
        ' in use.
        fImpShp.TypeEnt = Nothing
        fImpShp.NumPointsEnt = Nothing
        fImpShp.ArrayPointX = Nothing
        fImpShp.ArrayPointY = Nothing
        fImpShp.ArrayPointZ = Nothing
        fImpShp.ArrayLayer = Nothing
        fImpShp.NomeLayer = Nothing
        fImpShp.Dispose()
        Return True

    End Function

End Class
