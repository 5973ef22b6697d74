' Reads geoid values from a gridded file and corrects a given height by the value interpolated at
' a point. SetGeoide must run first: it picks the format from the file name and extension, fills
' the shared grid description (bounds, spacing, node counts, data offset, row order) and, for text
' grids, first converts them into a binary file of Singles. LetturaGeoide then finds the cell
' holding the point and reads its four corners and those of up to eight neighbouring cells into
' shared arrays. Later points inside any of those cells are served without reading the file. All
' state is shared, so every caller works on the one grid last set.
Imports System.IO

Public Class GeoidesOffice
  Public Shared FileNew As String
  ''' <summary>
  ''' For each kept cell (slot 0 to 8): corners 0 and 1 lie on row LatU at columns LongB-1 and
  ''' LongB, and corners 2 and 3 on row LatU+1 at the same columns.
  ''' </summary>
  Public Shared ValoriCasella(8, 3) As Single
  ''' <summary>
  ''' Latitude bounds of each kept cell: lower in column 0, upper in column 1.
  ''' </summary>
  Public Shared ValoriLat(8, 1) As Double
  ''' <summary>
  ''' Longitude bounds of each kept cell in the 0..360 range; the lower bound is inside the cell,
  ''' the upper one is not.
  ''' </summary>
  Public Shared ValoriLon(8, 1) As Double

  ''' <summary>
  ''' Offset_2 is the byte position of the first grid value; values are 4-byte Singles stored row
  ''' after row, QuadroX to a row.
  ''' </summary>
  Public Shared Offset_1, Offset_2 As Integer
  ''' <summary>
  ''' Rovescio True means row 0 lies at LatMax and rows go toward LatMin; False means row 0 lies at
  ''' LatMin.
  ''' </summary>
  Public Shared Rovescio, FileEGM As Boolean
  Public Shared LatMax, LatMin, LonMax, LonMin As Double
  ''' <summary>
  ''' Node counts, not interval counts: number of values in a row and number of rows.
  ''' </summary>
  Public Shared QuadroX, QuadroY As Integer
  Public Shared Dlat, DLon As Double


  ''' <summary>
  ''' -1 means nothing is kept; any other value is the grid index of the cell whose neighbourhood
  ''' was last read.
  ''' </summary>
  Public Shared PosizioneInGeo As Integer = -1
  ''' <summary>
  ''' Marks a missing grid value; a corner equal to it is left out of the interpolation.
  ''' </summary>
  Public Shared ValoreErrato As Single = -9999.999
  ''' <summary>
  ''' Number of filled slots in the three arrays above.
  ''' </summary>
  Public Shared ContaPosizione As Integer


  ''' <summary>
  ''' Returns False with Quota 0 when the point is outside the grid, and False on any error;
  ''' otherwise True, with Quota set to Altitudine minus the grid value at the point.
  ''' </summary>
  Public Shared Function LetturaGeoide(ByVal Latitudine As Double, ByVal Longitudine As Double, ByVal Altitudine As Double, ByRef Quota As Double) As Boolean

    'Routine lettura file geoide

    Dim Latitud, Long_itudin, DeltaLong As Double
    Dim I_Media As Integer
    Dim PosizioneGeoide, LatU, LongB, i, iLatU As Integer

    Dim P1, P2, P3, P4, PMedia As Single
    Dim P21, P31, P41, QL As Double
    Dim Ld, Lu As Double

    Try


      Long_itudin = Longitudine
      ' Longitudes are compared in 0..360, so grids given in -180..180 work too; LonMin and LonMax
      ' are rewritten in the shared fields.
      If Long_itudin < 0 Then Long_itudin = 360.0 + Long_itudin

      If LonMax < 0 Then LonMax = 360.0 + LonMax
      If LonMin < 0 Then LonMin = 360.0 + LonMin

      If Rovescio Then Latitud = LatMax - Latitudine Else Latitud = Latitudine - LatMin
      ' Latitud is the distance from row 0, so LatU is the row on the cell's first edge: with
      ' LatMin 36, Dlat 0.5 and latitude 37.2 (not Rovescio), Latitud is 1.2 and LatU is 2.
      LatU = Int(Latitud / Dlat)


      DeltaLong = Long_itudin - LonMin
      If DeltaLong < 0 Then DeltaLong = 360.0 + DeltaLong
      ' LongB is 1-based, so column LongB-1 is the cell's western edge: with LonMin 6, DLon 0.5
      ' and longitude 7.3, DeltaLong is 1.3 and LongB is 3.
      LongB = Int(DeltaLong / DLon) + 1

      ' The cell needs columns LongB-1 and LongB and rows LatU and LatU+1, so LongB must stay
      ' below QuadroX and LatU below QuadroY-1.
      If (LongB < 0) Or (LatU < 0) Or (LongB >= QuadroX) Or (LatU >= QuadroY - 1) Then
        Quota = 0
        LetturaGeoide = False
        Exit Function
      End If

      ' Row-major index of the cell's first corner (2*QuadroX+2 in the example above); times 4 it
      ' gives the byte distance from Offset_2.
      PosizioneGeoide = LatU * QuadroX + LongB - 1

      ' Up to 9 cells around the last read are kept. The file is read again only when the point
      ' lies outside all of them. A point on a shared edge belongs to the cell LatU and LongB give.
      If PosizioneInGeo > -1 Then 'controllo positizione dove si è x in uso e se è più valida passo alla lettura file

        Dim Esiste As Boolean = False
        For i = 1 To ContaPosizione
          ' The latitude test leaves out the edge that LatU assigns to the next row: the lower
          ' edge when Rovescio, the upper one otherwise. iLatU becomes the 1-based slot found.
          If Latitudine >= ValoriLat(i - 1, 0) And Latitudine <= ValoriLat(i - 1, 1) And Latitudine <> ValoriLat(i - 1, If(Rovescio, 0, 1)) And Long_itudin >= ValoriLon(i - 1, 0) And Long_itudin < ValoriLon(i - 1, 1) Then
            iLatU = i
            Esiste = True
            Exit For
          End If
        Next

        If Not Esiste Then PosizioneInGeo = -1

      End If

      If PosizioneInGeo = -1 Then ' passo alla lettura file

        PosizioneInGeo = PosizioneGeoide

        Dim LonSx, LonDx, LatD, LatU1 As Double

        ' The edges of columns LongB-2 through LongB+1 bound the left, own and right cells.
        LonSx = LonMin + (LongB - 2) * DLon
        LonDx = LonMin + (LongB - 1) * DLon
        Lu = LonMin + LongB * DLon
        Ld = LonMin + (LongB + 1) * DLon
        Dim LatD2, LATD1 As Double
        ' LatD and LATD1 bound the point's own row as lower and upper edge; LatD2 and LatU1 are
        ' the outer edges of the neighbouring rows.
        If Rovescio Then
          LatU1 = LatMax - (LatU - 1) * Dlat
          LATD1 = LatMax - LatU * Dlat
          LatD = LatMax - (LatU + 1) * Dlat
          LatD2 = LatMax - (LatU + 2) * Dlat
        Else
          LatD2 = LatMin + (LatU - 1) * Dlat
          LATD1 = LatMin + (LatU + 1) * Dlat
          LatD = LatMin + LatU * Dlat
          LatU1 = LatMin + (LatU + 2) * Dlat
        End If

        Try

          Dim fs As New FileStream(FileNew, FileMode.Open, FileAccess.Read)
          Dim r As New BinaryReader(fs)


          ' Slot 1 always holds the point's own cell, and iLatU is set to it below.
          ContaPosizione = 1
          ValoriLat(ContaPosizione - 1, 0) = LatD
          ValoriLat(ContaPosizione - 1, 1) = LATD1
          ValoriLon(ContaPosizione - 1, 0) = LonDx
          ValoriLon(ContaPosizione - 1, 1) = Lu

          fs.Position = Offset_2 + PosizioneGeoide * 4
          ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
          ' Adding 4 bytes reads the next column on the same row; adding QuadroX to the index
          ' moves to the next row.
          fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
          ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
          PosizioneGeoide = (LatU + 1) * QuadroX + LongB - 1
          fs.Position = Offset_2 + PosizioneGeoide * 4
          ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
          fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
          ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle

          iLatU = ContaPosizione

          ' The left cell is read only when its western column LongB-2 is not negative.
          i = LongB - 1
          Dim LonSxOK As Boolean = False
          If i > 0 Then
            PosizioneGeoide = LatU * QuadroX + i - 1
            ContaPosizione = ContaPosizione + 1
            ValoriLat(ContaPosizione - 1, 0) = LatD
            ValoriLat(ContaPosizione - 1, 1) = LATD1
            ValoriLon(ContaPosizione - 1, 0) = LonSx
            ValoriLon(ContaPosizione - 1, 1) = LonDx
            LonSxOK = True
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
            PosizioneGeoide = (LatU + 1) * QuadroX + i - 1
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle

          End If
          Dim LonDxOK As Boolean = False
          ' The right cell is read only when its eastern column LongB+1 exists.
          i = LongB + 1
          If i < QuadroX Then
            PosizioneGeoide = LatU * QuadroX + i - 1
            ContaPosizione = ContaPosizione + 1
            ValoriLat(ContaPosizione - 1, 0) = LatD
            ValoriLat(ContaPosizione - 1, 1) = LATD1
            ValoriLon(ContaPosizione - 1, 0) = Lu
            ValoriLon(ContaPosizione - 1, 1) = Ld
            LonDxOK = True
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
            PosizioneGeoide = (LatU + 1) * QuadroX + i - 1
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
          End If

          If Not Rovescio Then ' so its bounds and those of the row before change places
            Dim t As Double = LatD2 : LatD2 = LATD1 : LATD1 = t
            t = LatD : LatD = LatU1 : LatU1 = t
          End If
          ' After the swap LatD2..LatD bound row LatU+1 and LATD1..LatU1 bound row LatU-1; for
          ' LatMin 36, Dlat 0.5, LatU 2 these are 37.5..38 and 36.5..37.
          i = LatU + 1
          ' Cells in row LatU+1 also need row LatU+2 to exist. Side cells follow the LonSxOK and
          ' LonDxOK flags, so only columns already checked are read.
          If i < QuadroY - 1 Then
            If LonSxOK Then
              PosizioneGeoide = (i) * QuadroX + LongB - 2
              ContaPosizione = ContaPosizione + 1
              ValoriLat(ContaPosizione - 1, 0) = LatD2
              ValoriLat(ContaPosizione - 1, 1) = LatD
              ValoriLon(ContaPosizione - 1, 0) = LonSx
              ValoriLon(ContaPosizione - 1, 1) = LonDx
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
              PosizioneGeoide = (i + 1) * QuadroX + LongB - 2
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            End If
            PosizioneGeoide = (i) * QuadroX + LongB - 1
            ContaPosizione = ContaPosizione + 1
            ValoriLat(ContaPosizione - 1, 0) = LatD2
            ValoriLat(ContaPosizione - 1, 1) = LatD
            ValoriLon(ContaPosizione - 1, 0) = LonDx
            ValoriLon(ContaPosizione - 1, 1) = Lu
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
            PosizioneGeoide = (i + 1) * QuadroX + LongB - 1
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            If LonDxOK Then
              PosizioneGeoide = (i) * QuadroX + LongB
              ContaPosizione = ContaPosizione + 1
              ValoriLat(ContaPosizione - 1, 0) = LatD2
              ValoriLat(ContaPosizione - 1, 1) = LatD
              ValoriLon(ContaPosizione - 1, 0) = Lu
              ValoriLon(ContaPosizione - 1, 1) = Ld
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
              PosizioneGeoide = (i + 1) * QuadroX + LongB
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            End If
          End If

          ' Cells in row LatU-1 exist only when LatU is not the first row.
          i = LatU - 1
          If i >= 0 Then
            If LonSxOK Then
              PosizioneGeoide = (i) * QuadroX + (LongB - 1) - 1
              ContaPosizione = ContaPosizione + 1
              ValoriLat(ContaPosizione - 1, 0) = LATD1
              ValoriLat(ContaPosizione - 1, 1) = LatU1
              ValoriLon(ContaPosizione - 1, 0) = LonSx
              ValoriLon(ContaPosizione - 1, 1) = LonDx
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
              PosizioneGeoide = (i + 1) * QuadroX + (LongB - 1) - 1
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            End If
            PosizioneGeoide = (i) * QuadroX + LongB - 1
            ContaPosizione = ContaPosizione + 1
            ValoriLat(ContaPosizione - 1, 0) = LATD1
            ValoriLat(ContaPosizione - 1, 1) = LatU1
            ValoriLon(ContaPosizione - 1, 0) = LonDx
            ValoriLon(ContaPosizione - 1, 1) = Lu
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
            PosizioneGeoide = (i + 1) * QuadroX + LongB - 1
            fs.Position = Offset_2 + PosizioneGeoide * 4
            ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
            fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
            ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            If LonDxOK Then
              PosizioneGeoide = (i) * QuadroX + LongB
              ContaPosizione = ContaPosizione + 1
              ValoriLat(ContaPosizione - 1, 0) = LATD1
              ValoriLat(ContaPosizione - 1, 1) = LatU1
              ValoriLon(ContaPosizione - 1, 0) = Lu
              ValoriLon(ContaPosizione - 1, 1) = Ld
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 0) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 1) = r.ReadSingle
              PosizioneGeoide = (i + 1) * QuadroX + LongB
              fs.Position = Offset_2 + PosizioneGeoide * 4
              ValoriCasella(ContaPosizione - 1, 2) = r.ReadSingle
              fs.Position = Offset_2 + PosizioneGeoide * 4 + 4
              ValoriCasella(ContaPosizione - 1, 3) = r.ReadSingle
            End If

          End If
          fs.Close()
          r.Close()
        Catch ex As Exception
          PosizioneInGeo = -1 ' cells not all read: the next call reads the file again
        End Try

      End If


      'ricerco la quota

      If Rovescio Then Latitud = LatMax - LatU * Dlat - Latitudine Else Latitud = Latitudine - LatMin - (LatU * Dlat)

      ' Latitud, computed just above, and Long_itudin become offsets inside the cell from its
      ' row-LatU edge and its column-LongB-1 edge. In the example they are 37.2-36-1 = 0.2 and
      ' 1.3-2*0.5 = 0.3.
      Long_itudin = DeltaLong - ((LongB - 1) * DLon)

      I_Media = 0
      PMedia = 0
      ' The corners come from slot iLatU: the freshly read own cell, or the kept cell that
      ' matched.
      P1 = ValoriCasella(iLatU - 1, 0)
      If P1 <> ValoreErrato Then
        I_Media = I_Media + 1
        PMedia = PMedia + P1
      End If
      P2 = ValoriCasella(iLatU - 1, 1)
      If P2 <> ValoreErrato Then
        I_Media = I_Media + 1
        PMedia = PMedia + P2
      End If
      P3 = ValoriCasella(iLatU - 1, 2)
      If P3 <> ValoreErrato Then
        I_Media = I_Media + 1
        PMedia = PMedia + P3
      End If
      P4 = ValoriCasella(iLatU - 1, 3)
      If P4 <> ValoreErrato Then
        I_Media = I_Media + 1
        PMedia = PMedia + P4
      End If
      ' Bilinear form: QL equals P1 at offsets (0,0), P2 at (DLon,0), P3 at (0,Dlat) and P4 at
      ' both. With P1..P4 = 40, 42, 44, 50, spacing 0.5 and offsets 0.25, QL = 1+2+1+40 = 44, and
      ' Altitudine 100 gives Quota 56.
      If I_Media = 4 Then
        P21 = (P2 - P1) / DLon
        P31 = (P3 - P1) / Dlat
        P41 = ((P4 - P3) - (P2 - P1)) / (Dlat * DLon)
        QL = P21 * Long_itudin + P31 * Latitud + P41 * Long_itudin * Latitud + P1
        Quota = Altitudine - QL
      ElseIf I_Media > 0 Then
        PMedia = PMedia / I_Media
        Quota = Altitudine - PMedia
      Else
        Quota = 0
      End If

      LetturaGeoide = True


    Catch ex As Exception
      LetturaGeoide = False
    End Try

  End Function

  ''' <summary>
  ''' Returns True when the format is known and its header has been read. It always empties the kept
  ''' cells, and a name containing EGM2008 is checked before the extension.
  ''' </summary>
  Public Shared Function SetGeoide(Filep As String) As Boolean

    Dim ext = ""
    ' ext runs from the last dot to the end, lowercased, so a name ending in Model.GRD gives
    ' ".grd".
    For i = Len(Filep) To 1 Step -1
      If Mid(Filep, i, 1) = "." Then
        ext = LCase(Mid(Filep, i))
        Exit For
      End If
    Next i
    FileEGM = False
    PosizioneInGeo = -1 ' the cells kept by LetturaGeoide belong to the previous grid
    ' These grids cover the whole globe with row 0 at LatMax, and their values start at byte 0 of
    ' the file.
    If InStr(UCase(Filep), "EGM2008") > 0 Then ' carica 
      LatMin = -90
      LatMax = +90
      LonMin = 0
      LonMax = +360
      Offset_1 = 0
      Offset_2 = 0
      Rovescio = True
      FileEGM = True
      FileNew = Filep
      If ext = ".1x1" Then
        QuadroY = 10801
        QuadroX = 21602
        Dlat = 1 / 60.0
        DLon = 1 / 60.0
        SetGeoide = True
        Exit Function
      End If
      If ext = ".2_5" Then
        QuadroY = 4321
        QuadroX = 8642
        Dlat = 1 / 24.0
        DLon = 1 / 24.0
        SetGeoide = True
        Exit Function
      End If
      ' An unknown EGM2008 extension returns False, but the bounds and file name set above stay in
      ' place.
      SetGeoide = False
      Exit Function
    End If
    If ext = ".grd" Or ext = ".gsf" Then ' nuovo formato 2017
      Dim PathName As String = ""
      ' PathName keeps everything up to the last backslash or colon, so the binary copy goes
      ' beside the source and replaces any earlier one.
      For i = Len(Filep) To 1 Step -1
        If Mid(Filep, i, 1) = "\" Or Mid(Filep, i, 1) = ":" Then
          PathName = Mid(Filep, 1, i)
          Exit For
        End If
      Next i
      FileNew = PathName & "_bin.bin"
      If File.Exists(FileNew) Then
        File.Delete(FileNew)

      End If
      Dim encoding As System.Text.Encoding = System.Text.Encoding.Default
      Dim strr = New StreamReader(Filep, encoding)
      Dim fs As New FileStream(FileNew, FileMode.Create)
      Dim w As New BinaryWriter(fs, encoding)

      Dim linea As String = ""
      Dim cinfo2 As New System.Globalization.CultureInfo("en-GB")
      Try
        ' The header is six lines: LatMin, LonMin, LatMax, LonMax, column count, row count. Commas
        ' become dots because Val reads only dots.
        linea = strr.ReadLine()
        LatMin = Val(linea.Replace(",", "."))
        linea = strr.ReadLine()
        LonMin = Val(linea.Replace(",", "."))
        linea = strr.ReadLine()
        LatMax = Val(linea.Replace(",", "."))
        linea = strr.ReadLine()
        LonMax = Val(linea.Replace(",", "."))
        linea = strr.ReadLine()
        QuadroX = Convert.ToInt32(linea)
        linea = strr.ReadLine()
        QuadroY = Convert.ToInt32(linea)
        ' The binary header is six Doubles (48 bytes) and two Int32 (8 bytes), 56 bytes in all,
        ' which is the Offset_2 set below.
        w.Write(LatMin)
        w.Write(LatMax)
        w.Write(LonMin)
        w.Write(LonMax)
        ' The counts in the text are interval counts, so spacing is span divided by count and node
        ' counts are one more. LatMin 36, LatMax 38 and count 4 give Dlat 0.5 and QuadroY 5.
        Dlat = Math.Abs(LatMax - LatMin) / QuadroY
        w.Write(Dlat)
        DLon = Math.Abs(LonMax - LonMin) / QuadroX
        w.Write(DLon)

        QuadroY = QuadroY + 1
        w.Write(QuadroY)
        QuadroX = QuadroX + 1
        w.Write(QuadroX)
      Catch ex As Exception
        w.Close()
        fs.Close()
        strr.Close()
        SetGeoide = False
        Exit Function
      End Try
      Dim Valoresing As Single
      ' Each remaining line is one value written as a Single, with "N" stored as ValoreErrato. The
      ' loop ends when ReadLine returns Nothing at the end of the file.
      Do
        Try
          linea = strr.ReadLine()
          If Not linea Is Nothing Then
            If linea = "N" Then
              Valoresing = ValoreErrato
            Else
              Valoresing = Val(linea.Replace(",", "."))
            End If
            w.Write(Valoresing)
          End If
        Catch ex As Exception
          w.Close()
          fs.Close()
          strr.Close()
          SetGeoide = False
          Exit Function
        End Try

      Loop Until linea Is Nothing
      w.Close()
      fs.Close()
      strr.Close()


      Offset_1 = 0
      Offset_2 = 56
      ' Values in the converted file are read with row 0 at LatMin.
      Rovescio = False
      SetGeoide = True
      Exit Function
    End If
    ' The header starts at byte 48 and the values at byte 146. Names containing DMA10 have row 0
    ' at LatMin, and names not already under the data folder's Geoids subfolder are placed there.
    If ext = ".ggf" Then
      FileNew = Filep
      Offset_1 = 48
      Offset_2 = 146
      Rovescio = True
      If InStr(UCase(Filep), "DMA10") > 0 Then
        Rovescio = False
      End If
      If Not FileNew.StartsWith(AppShared.FolderSetter.GetDataFolder() & "Geoids\") Then
        FileNew = AppShared.FolderSetter.GetDataFolder() & "Geoids\" & FileNew
      End If

      Dim fs As New FileStream(FileNew, FileMode.Open, FileAccess.Read)
      Dim r As New BinaryReader(fs)
      ' The header holds six Doubles, then the row count and the column count as Int32.
      fs.Position = Offset_1
      LatMin = r.ReadDouble
      LatMax = r.ReadDouble
      LonMin = r.ReadDouble
      LonMax = r.ReadDouble
      Dlat = r.ReadDouble
      DLon = r.ReadDouble
      QuadroY = r.ReadInt32
      QuadroX = r.ReadInt32
      r.Close()
      fs.Close()
      SetGeoide = True
      Exit Function

    End If
    ' An Int16 at byte 48 sets the row order (1 means row 0 at LatMax), followed by the same
    ' header; 48+2+48+8 = 106, so the values follow the header directly.
    If ext = ".geo" Then
      FileNew = Filep
      Offset_1 = 48
      Offset_2 = 106

      Dim fs As New FileStream(FileNew, FileMode.Open, FileAccess.Read)
      Dim r As New BinaryReader(fs)
      fs.Position = Offset_1
      Dim sr As Short = r.ReadInt16
      Rovescio = False
      If sr = 1 Then Rovescio = True
      LatMin = r.ReadDouble
      LatMax = r.ReadDouble
      LonMin = r.ReadDouble
      LonMax = r.ReadDouble
      Dlat = r.ReadDouble
      DLon = r.ReadDouble
      QuadroY = r.ReadInt32
      QuadroX = r.ReadInt32
      r.Close()
      fs.Close()
      SetGeoide = True
      Exit Function

    End If
    ' Any other extension is not a known format.
    SetGeoide = False
  End Function


End Class
