' Looks up a named point in an SQLite archive and returns either its planar coordinates or its
' latitude, longitude and height, each with its description. The same file holds small shared
' helpers: a message lookup that defers to a delegate supplied from outside, four shared strings
' set by an integer id, and a splitter that leaves its pieces in shared module state. Both
' GestArch lookups open ArchPunti.db under ThpResDir and scan the named table row by row until one
' row's "nome" matches. DegToRad calls estrai and then reads StrEstr straight away, so the shared
' array must not be reused between those two steps.
Imports System.Data.SQLite
Imports System.Globalization.NumberStyles
Imports System.Boolean
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic
Imports ArchPunti.globalVariables_ArchPunti.globalVariables
Imports System.Data.SqlClient
Imports ArchPunti.Obsolete_MsgLoader_ArchPunti
Imports System.IO
Imports ArchPunti.Obsolete_FolderSetter_ArchPunti

Namespace Obsolete_MsgLoader_ArchPunti

Public Delegate Function ExternalGtMessage(ByVal Id As Integer) As String

Public Class MsgLoader
    ''' <summary>
    ''' Stays Nothing until setExternalGetMsg is called, so setExternalGetMsg must run before any
    ''' GetMsg call or the Invoke fails.
    ''' </summary>
    Private Shared GetMsgDelegate As ExternalGtMessage = Nothing

    Public Shared Sub setExternalGetMsg(ByVal extGetMsg As ExternalGtMessage)
        GetMsgDelegate = extGetMsg
    End Sub

    Public Shared Function GetMsg(ByVal id As Integer) As String
        ' Turns the literal two-character text backslash-n into CR LF, so messages stored with
        ' escaped newlines show on separate lines.
        Return GetMsgDelegate.Invoke(id).Replace("\n", vbCrLf)
    End Function

End Class

End Namespace

Namespace Obsolete_FolderSetter_ArchPunti
    Public Delegate Function ExternalGetFolderDelegate() As String
End Namespace

Public Module globalVariables_ArchPunti
    Public Class globalVariables
        Public Shared NomeProdotto As String
        Public Shared fileExtens As String
        Public Shared templateExtens As String
        Public Shared backupExtens As String

        ''' <summary>
        ''' Ids 0 to 3 each set one field and return True. Any other id changes nothing and returns
        ''' False.
        ''' </summary>
        Public Shared Function setExternalStrValue(ByVal ValueId As Integer, ByVal Value As String) As Boolean
            Select Case ValueId
                Case 0
                    NomeProdotto = Value
                Case 1
                    fileExtens = Value
                Case 2
                    templateExtens = Value
                Case 3
                    backupExtens = Value
                Case Else
                    Return False
            End Select
            Return True
        End Function

    End Class

End Module

Module VarGlobal
    ''' <summary>
    ''' Overwritten by every estrai call; callers read it right after the call that filled it.
    ''' </summary>
    Public StrEstr() As String
    ''' <summary>
    ''' Returns the number of pieces and leaves them in StrEstr. For example, "12|30|15" split on
    ''' "|" gives 3, and an empty string gives one empty piece, so the count is 1.
    ''' </summary>
    Public Function estrai(ByVal cr As String, ByVal StriTot As String) As Int16
        Dim conta As Int16
        Dim sep() As String = {cr}
        StrEstr = StriTot.Split(sep, StringSplitOptions.None)
        Try
            ' The upper bound is the last index, so adding 1 gives the count. A conversion past
            ' the Int16 range lands in the catch and the count becomes 0.
            conta = Convert.ToInt16(StrEstr.GetUpperBound(0)) + 1
        Catch ex As Exception
            conta = 0
        End Try
        Return conta
    End Function
End Module


Public Class GestArch
    Public Property ThpResDir() As String

    Public Function RicavaCoordPunto(ByVal NomePto As String, ByVal NomeTabella As String, _
                     ByRef cx As Double, ByRef cy As Double, ByRef cz As Double, ByRef Descr As String) As Boolean

        ' If the archive file is missing, the method warns and returns False before it opens any
        ' connection.
        Dim dbFile As String = Path.Combine(ThpResDir, "ArchPunti.db")
        If Not File.Exists(dbFile) Then
            MessageBox.Show("Non trovo l'archivio dei punti, potrebbe essere necessario ripetere l'installazione", "Attenzione", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Dim connString As String = "Data Source=" & dbFile & ";Version=3;"
        Dim sqConnect As SQLiteConnection = New SQLiteConnection(connString)
        sqConnect.Open()
        ' The table name cannot be a parameter, so it is bracket-quoted with "]" doubled to keep
        ' it a single identifier. A Nothing name becomes an empty name.
        Dim sel As String = "SELECT * FROM [" & If(NomeTabella, "").Replace("]", "]]") & "]"
        Dim sqCommand As SQLiteCommand
        Try
            sqCommand = New SQLiteCommand(sel, sqConnect)
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message & vbCrLf & "Probabile che l'archivio del comune interessato non sia stato caricato", "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqConnect.Close()
            sqConnect.Dispose()
            Return False
        End Try
        Dim sqReader As SQLiteDataReader
        Try
            sqReader = sqCommand.ExecuteReader
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message, "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqConnect.Close()
            sqCommand.Dispose()
            sqConnect.Dispose()
            Return False
        End Try
        Try
            While (sqReader.Read() = True)
                ' Linear scan of the whole table: the first matching row wins and any later
                ' duplicates are ignored.
                If sqReader("nome") = NomePto Then
                    ' Val reads only the leading numeric part, with "." as the decimal separator
                    ' whatever the culture. Non-numeric text and NULL cells give 0.
                    cx = Val(sqReader("cx").ToString)
                    cy = Val(sqReader("cy").ToString)
                    cz = Val(sqReader("cz").ToString)
                    Descr = sqReader("descr").ToString
                    ' The outputs are written only on a match. With no match, the caller's ByRef
                    ' values stay as they were.
                    sqReader.Close()
                    sqConnect.Close()
                    sqCommand.Dispose()
                    sqConnect.Dispose()
                    Return True
                End If
            End While
        Catch ex As Exception
            ' After a read error the method warns, then falls through to the final cleanup and
            ' returns False.
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message, "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqReader.Close()
            sqConnect.Close()
        End Try

        ' Reached when no row matched or after a read error; both cases return False.
        sqReader.Close()
        sqConnect.Close()
        sqCommand.Dispose()
        sqConnect.Dispose()
        Return False
    End Function


    ''' <summary>
    ''' Same flow as RicavaCoordPunto, but "lat" and "longi" hold sexagesimal text that is converted
    ''' to radians.
    ''' </summary>
    Public Function RicavaLatLongPunto(ByVal NomePto As String, ByVal NomeTabella As String, _
                 ByRef Lat As Double, ByRef Lon As Double, ByRef QtEll As Double, ByRef Descr As String) As Boolean

        Dim dbFile As String = Path.Combine(ThpResDir, "ArchPunti.db")
        If Not File.Exists(dbFile) Then
            MessageBox.Show("Non trovo l'archivio dei punti, potrebbe essere necessario ripetere l'installazione", "Attenzione", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Dim connString As String = "Data Source=" & dbFile & ";Version=3;"
        Dim sqConnect As SQLiteConnection = New SQLiteConnection(connString)
        sqConnect.Open()
        Dim sel As String = "SELECT * FROM [" & If(NomeTabella, "").Replace("]", "]]") & "]"
        Dim sqCommand As SQLiteCommand
        Try
            sqCommand = New SQLiteCommand(sel, sqConnect)
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message & vbCrLf & "Probabile che l'archivio del comune interessato non sia stato caricato", "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqConnect.Close()
            sqConnect.Dispose()
            Return False
        End Try
        Dim sqReader As SQLiteDataReader
        Try
            sqReader = sqCommand.ExecuteReader
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message, "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqConnect.Close()
            sqConnect.Dispose()
            Return False
        End Try
        Try
            While (sqReader.Read() = True)
                If sqReader("nome") = NomePto Then
                    ' DegToRad gives 0 for text it cannot parse, so a malformed angle still
                    ' returns True with a value of 0.
                    Lat = DegToRad(sqReader("lat").ToString)
                    Lon = DegToRad(sqReader("longi").ToString)
                    QtEll = Val(sqReader("qt").ToString)
                    Descr = sqReader("descr").ToString
                    sqReader.Close()
                    sqConnect.Close()
                    sqCommand.Dispose()
                    sqConnect.Dispose()
                    Return True
                End If
            End While
        Catch ex As Exception
            MessageBox.Show("Errore inaspettato sulla lettura dell'archivio" & vbCrLf & ex.Message, "Attenzione", _
                           MessageBoxButtons.OK, MessageBoxIcon.Warning)
            sqReader.Close()
            sqConnect.Close()
        End Try

        sqReader.Close()
        sqConnect.Close()
        sqCommand.Dispose()
        sqConnect.Dispose()
        Return False
    End Function

    Private Function DegToRad(ByVal StriAng As String) As Double
        Dim NumCr As Int16
        Dim Deg As Int16
        Dim Min As Double
        Dim Sec As Double

        ' The sign is read before the next line strips every "-".
        Dim IsNeg As Boolean = StriAng.StartsWith("-")
        ' The degree mark and both apostrophe forms become "|" separators, double quotes are
        ' dropped and a decimal comma becomes "." for Val. For example, -12°30'15,5" gives
        ' "12|30|15.5" with IsNeg True.
        StriAng = StriAng.Replace("°", "|").Replace("'", "|").Replace("""", "").Replace("-", "").Replace(",", ".").Replace("’", "|").Trim
        ' Text that starts with a separator, such as °30'…, gets a 0 in front so the degrees piece
        ' is not empty.
        If StriAng.StartsWith("|") Then StriAng = "0" & StriAng
        NumCr = estrai("|", StriAng)
        ' Keeps the degrees within Int16 before they are assigned to Deg.
        If Val(StrEstr(0).Trim) > 32700 Then
            Return 0
        End If
        ' Exactly three pieces are required. "12°30'" becomes "12|30|", which has 3 pieces, and
        ' its empty seconds read as 0. A bare "12.5" has 1 piece and yields 0.
        If NumCr <> 3 Then Return 0
        ' CInt rounds away any fractional degrees, so fractions must be given as minutes and
        ' seconds.
        Deg = CInt(Val(StrEstr(0).Trim))
        Min = Val(StrEstr(1).Trim)
        Sec = Val(StrEstr(2).Trim)
        Min /= 60
        Sec /= 3600
        ' Worked example: 12 + 30/60 + 15.5/3600 = 12.50431°, divided by 57.29578 gives about
        ' 0.21824 rad.
        DegToRad = (Deg + Min + Sec) / (180 / Math.PI)
        If IsNeg Then DegToRad *= -1
    End Function


End Class
