Imports System.IO
Public Class frmGIS

    Private StrEstr() As String

    Private Sub frmGIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As String = ""
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Only the last command-line argument is read, trimmed.
            s = My.Application.CommandLineArgs(My.Application.CommandLineArgs.Count - 1).Trim
            Dim NEst As Int16
            ' Fields are split on "~": 0 is the function code, 1 is the file path, 7 is the
            ' product name and 8 is the language id. For example, "1~c:\a.tif~a~b~c~1~d~thopos~1"
            ' gives 9 fields.
            NEst = estrai("~", s)
            If NEst > 3 Then 'c'è il parametro di funzione
            ' The product name must be set before SelectLanguage, because it picks the language
            ' folder and replaces %appname% in messages.
            If NEst > 7 Then NomeProdotto = StrEstr(7)
            ' Val returns 0 for non-numeric text, so an unreadable or missing language id loads Italian.
            SelectLanguage(If(NEst > 8, Val(StrEstr(8)), 0))
            ' This runs after the messages are loaded. A missing message id leaves the control
            ' text empty.
            ApplicaMessaggi()
                ' An unknown function code does nothing and the program closes.
                Select Case StrEstr(0)
                    'ogni case in una funzione
                    Case "1"    'Importazione raster (raster in GIS) (1~%1~%DA CONVERTIRE%~%IN APPOGGIO~%NOMEDEFAULT~1~STONDECPHASE~NomeProdotto~Language)
                        ' When the import fails, the target file is removed, so no file is left at
                        ' that path.
                        If ImportaRasterGIS(StrEstr(1)) = False Then
                            If System.IO.File.Exists(StrEstr(1)) = True Then
                                System.IO.File.Delete(StrEstr(1))
                            End If
                        End If

                    Case "2"    'Importazione File DBF SHAPE di UP (shp in GIS) (2~%2~%SHP~%IN APPOGGIO~%NOMEDEFAULT~1~STONDECPHASE~Thopos~0~45002152.9518947~1002114.9779362~45034698.5083271~998969.098342663)
                        If ImportaFileShape(StrEstr(1)) = False Then
                            If System.IO.File.Exists(StrEstr(1)) = True Then
                                System.IO.File.Delete(StrEstr(1))
                            End If
                        End If

                    Case "3"    'Esportazione raster (GRID da GIS)
                        ' Here field 2 is used as the export target.
                        EsportaRasterGIS(StrEstr(1), StrEstr(2))

                End Select
                Me.Close()
                End
            Else
                MessageBox.Show("Parametri di comando non validi." & vbCrLf & s, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
                End
            End If
        Else
            MessageBox.Show("Parametri di comando non validi. (Riga di comando nulla).", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            End
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Returns the number of fields. Split always returns at least one element, so an empty string
    ''' gives 1.
    ''' </summary>
    Private Function estrai(ByVal cr As String, ByVal StriTot As String) As Int16
        Dim Str1(0) As String
        Str1(0) = cr
        StrEstr = StriTot.Split(Str1, StringSplitOptions.None)
        Try
            estrai = StrEstr.GetUpperBound(0) + 1
        Catch
            estrai = 0
        End Try
    End Function

    Private Function ImportaRasterGIS(ByVal FileRas As String) As Boolean
        Dim Sfonda As New LoadGIS()

        ' The old file is removed first, so a failed import cannot leave stale content at that
        ' path.
        If System.IO.File.Exists(FileRas) = True Then
            System.IO.File.Delete(FileRas)
        End If
        If Sfonda.ImportaRaster(FileRas) = True Then
            Sfonda = Nothing
            ImportaRasterGIS = True
        Else
            Sfonda = Nothing
            ImportaRasterGIS = False
        End If

    End Function
    Private Sub EsportaRasterGIS(ByVal FileRas As String, ByVal FileEsp As String)
        Dim Sfonda As New LoadGIS()

        'esportazione raster buffer (vano ingrandito)
        If System.IO.File.Exists(FileEsp) = True Then
            System.IO.File.Delete(FileEsp)
        End If
        Sfonda.EsportaRasterGIS(FileRas, FileEsp)
    End Sub
    ''' <summary>
    ''' The entity file layout is: the upper bound of NomeLayer, then names 1 to n; NumEnt and
    ''' NumPoint; then, for each array in turn, its upper bound and every element. The reader must
    ''' follow the same order and types.
    ''' </summary>
    Private Function ImportaFileShape(ByVal FileEnt As String) As Boolean
        Dim Sfonda As New LoadGIS()
        Dim NumEnt As Integer, NumPoint As Integer, i As Integer
        Dim TypeEnt(0) As Int16
        Dim NumPointsEnt(0) As Int32
        Dim ArrayPointX(0) As Double
        Dim ArrayPointY(0) As Double
        Dim ArrayPointZ(0) As Double
        Dim ArrayLayer(0) As Int32
        Dim NomeLayer(0) As String
        If Sfonda.ImportaShape(NumEnt, NumPoint, TypeEnt, NumPointsEnt, ArrayPointX, ArrayPointY, ArrayPointZ, ArrayLayer, NomeLayer) = True Then
            ' The file is replaced only after the import succeeds.
            If System.IO.File.Exists(FileEnt) Then
                System.IO.File.Delete(FileEnt)
            End If
            Using bw = New BinaryWriter(File.Open(FileEnt, FileMode.Create))
                Dim lung As Integer
                ' Index 0 is not written. An upper bound of 3 writes 3 and then names 1 to 3.
                lung = NomeLayer.GetUpperBound(0) '1 based array
                bw.Write(lung)
                For i = 1 To lung
                    bw.Write(NomeLayer(i))
                Next
                bw.Write(NumEnt)
                bw.Write(NumPoint)
                ' The upper bound is written, not the count. A bound of 2 is followed by 3 Int16
                ' values.
                lung = TypeEnt.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(TypeEnt(i))
                Next
                lung = NumPointsEnt.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(NumPointsEnt(i))
                Next
                lung = ArrayLayer.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(ArrayLayer(i))
                Next
                lung = ArrayPointX.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(ArrayPointX(i))
                Next
                lung = ArrayPointY.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(ArrayPointY(i))
                Next
                lung = ArrayPointZ.GetUpperBound(0) '0 based array
                bw.Write(lung)
                For i = 0 To lung
                    bw.Write(ArrayPointZ(i))
                Next
            End Using
            ArrayPointX = Nothing
            ArrayPointY = Nothing
            ArrayPointZ = Nothing
            NumPointsEnt = Nothing
            TypeEnt = Nothing
            ArrayLayer = Nothing
            NomeLayer = Nothing
            Sfonda = Nothing
            ImportaFileShape = True
        Else
            Sfonda = Nothing
            ImportaFileShape = False
        End If

    End Function

    Private Sub ApplicaMessaggi()
        Label1.Text = MsgLoader.GetMsg(15751)  'Chiudere manualmente il 
        'programma
        BtnClose.Text = MsgLoader.GetMsg(15752)  'Chiudi
        Me.Text = MsgLoader.GetMsg(15753)  'Cube Link (applicazione esterna)
    End Sub
End Class
