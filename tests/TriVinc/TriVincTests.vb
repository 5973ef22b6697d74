Imports TriVinc

Public Class TriVincTests

    ''' <summary>
    ''' A 5x5 grid from (10,10) without the outer boundary (the host command's test has one): a hole
    ''' around (12,12) and a break line (10,12)-(11,14) that crosses grid cells.
    ''' </summary>
    <Fact>
    Public Sub ForoELineaDiRotturaSenzaContorno()
        CadHost.Host.Avvia()
        Dim x(25), y(25), z(25) As Double
        For i As Integer = 1 To 25
            x(i) = 10 + (i - 1) Mod 5 : y(i) = 10 + (i - 1) \ 5 : z(i) = x(i) + y(i)
        Next
        Dim indici() As Integer = {0, 7, 8, 9, 14, 19, 18, 17, 12, 7, 11, 22}
        Dim xt(), yt(), zt() As Double
        Dim tri As New ClassTri With {.FileLog = Path.GetTempFileName}
        Assert.True(tri.TriangolaPunti(x, y, z, indici, 0, {0, 9}, {0, 2}, xt, yt, zt))
        Dim rottura As Boolean = False
        For n As Integer = 1 To xt.GetUpperBound(0) \ 3
            Dim cx As Double = (xt(n * 3 - 2) + xt(n * 3 - 1) + xt(n * 3)) / 3
            Dim cy As Double = (yt(n * 3 - 2) + yt(n * 3 - 1) + yt(n * 3)) / 3
            Assert.InRange(cx, 10.0, 14.0)
            Assert.InRange(cy, 10.0, 14.0)
            Assert.False(cx > 11 And cx < 13 And cy > 11 And cy < 13, "triangolo nel foro")
            Dim v As New List(Of String)
            For k As Integer = n * 3 - 2 To n * 3
                v.Add(xt(k) & ";" & yt(k))
            Next
            If v.Contains("10;12") And v.Contains("11;14") Then rottura = True
        Next
        Assert.True(rottura)
        Assert.Equal(24, xt.GetUpperBound(0) \ 3)
    End Sub

    ''' <summary>
    ''' At map coordinates the break line (0,-1)-(20,1) crosses the vertical edge (10,-5)-(10,5) of
    ''' the first triangulation, so the edge is swapped for the break line.
    ''' </summary>
    <Fact>
    Public Sub LineaDiRotturaAttraversaUnLatoVerticale()
        CadHost.Host.Avvia()
        Dim x() As Double = {0, 1500000, 1500020, 1500010, 1500010}
        Dim y() As Double = {0, 4999999, 5000001, 5000005, 4999995}
        Dim xt(), yt(), zt() As Double
        Dim tri As New ClassTri With {.FileLog = Path.GetTempFileName}
        Assert.True(tri.TriangolaPunti(x, y, New Double(4) {}, {0, 1, 2}, 0, {0}, {0, 2}, xt, yt, zt))
        Dim rottura As Integer = 0
        For n As Integer = 1 To xt.GetUpperBound(0) \ 3
            Dim v As New List(Of String)
            For k As Integer = n * 3 - 2 To n * 3
                v.Add(xt(k) & ";" & yt(k))
            Next
            If v.Contains("1500000;4999999") And v.Contains("1500020;5000001") Then rottura += 1
        Next
        Assert.Equal(2, rottura)
        Assert.Equal(2, xt.GetUpperBound(0) \ 3)
    End Sub

    ''' <summary>
    ''' 33400 grid points: sorted by X, the break line (198,10)-(199,12) at the right edge joins
    ''' points whose indices are above 32767.
    ''' </summary>
    <Fact>
    Public Sub LineaDiRotturaTraPuntiOltre32767()
        CadHost.Host.Avvia()
        Dim n As Integer = 200 * 167
        Dim x(n), y(n) As Double
        For i As Integer = 1 To n
            x(i) = (i - 1) \ 167 : y(i) = (i - 1) Mod 167
        Next
        Dim xt(), yt(), zt() As Double
        Dim tri As New ClassTri With {.FileLog = Path.GetTempFileName}
        Assert.True(tri.TriangolaPunti(x, y, New Double(n) {}, {0, 198 * 167 + 11, 199 * 167 + 13}, 0, {0}, {0, 2}, xt, yt, zt))
        Dim rottura As Boolean = False
        For t As Integer = 1 To xt.GetUpperBound(0) \ 3
            Dim v As New List(Of String)
            For k As Integer = t * 3 - 2 To t * 3
                v.Add(xt(k) & ";" & yt(k))
            Next
            If v.Contains("198;10") And v.Contains("199;12") Then rottura = True
        Next
        Assert.True(rottura)
    End Sub

End Class
