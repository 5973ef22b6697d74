''' <summary>
''' Holds shared product name and file-extension strings that outside code assigns through a numeric
''' id.
''' </summary>
Public Module globalVariables_MappeInternet
    Public Class globalVariables
        Public Shared NomeProdotto As String
        Public Shared fileExtens As String
        Public Shared templateExtens As String
        Public Shared backupExtens As String

        ''' <summary>
        ''' Ids 0 to 3 map in order to the four fields; any other id, such as 4, changes nothing and
        ''' returns False.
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
