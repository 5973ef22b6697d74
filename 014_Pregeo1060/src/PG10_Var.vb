Imports Pregeo1060.VarGlobal

''' <summary>
''' Module-level state shared by every caller in the namespace.
''' </summary>
Module VarGlobal
    Public FileScambio As String
    Public StrEstr() As String

    ''' <summary>
    ''' Splits on the whole cr string, not on its separate characters. For example, "a//b" split on
    ''' "/" gives 3 fields, and an empty input gives 1 field. If there are more than 32767 fields,
    ''' it returns 0 while StrEstr still holds them all.
    ''' </summary>
    Public Function estrai(ByVal cr As String, ByVal StriTot As String) As Int16
        'estrae campi con carattere CR dalla stringa StriTot
        Dim car As String() = New String() {cr}
        Dim nr As Int16
        StrEstr = StriTot.Split(car, StringSplitOptions.None)

        Try
            nr = Convert.ToInt16(StrEstr.GetUpperBound(0)) + 1
        Catch ex As Exception
            nr = 0
        End Try

        Return nr
    End Function

    ' Apre l'indirizzo nel browser del sistema (fuori da Windows con xdg-open).
    Public Sub ApriURL(ByVal url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", Chr(34) & url & Chr(34)) Else Process.Start(url)
    End Sub

End Module

Public Module globalVariables_Pregeo1060
    Public Class globalVariables

        Public Shared NomeProdotto As String
        Public Shared fileExtens As String
        Public Shared templateExtens As String
        Public Shared backupExtens As String
        Public Shared ChiaveRegistroN As String

        ''' <summary>
        ''' An id outside 0-4 returns False and changes no field.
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
                Case 4
                    ChiaveRegistroN = Value
                Case Else
                    Return False
            End Select

            'se si è usciti dagli else vuol dire che il valore è stato inserito nella varibile corretta
            Return True

        End Function

    End Class
End Module
