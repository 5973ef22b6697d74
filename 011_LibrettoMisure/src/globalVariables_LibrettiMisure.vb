Public Module globalVariables_LibrettiMisure
    Public Class globalVariables
        ''' <summary>
        ''' These shared fields stay Nothing, and lang stays 0, until the host sets them through the
        ''' setters below.
        ''' </summary>
        Public Shared NomeProdotto As String
        Public Shared fileExtens As String
        Public Shared templateExtens As String
        Public Shared backupExtens As String


        Public Shared lang As Integer


        ''' <summary>
        ''' Permette di impostare manualmente i valori delle variabili globali dll 
        ''' </summary>
        ''' <returns>True: se il valore è corretto; False: se Valore Id è errato</returns>
        ''' <remarks>Le variabili vengono impostate manualmente in modo da poter distribuire la dll indipendentemente dal resto</remarks>
        Public Shared Function setExternalStrValue(ByVal ValueId As Integer, ByVal Value As String) As Boolean
            ' Ids 0 to 3 select NomeProdotto, fileExtens, templateExtens and backupExtens. Any
            ' other id changes nothing and returns False. Value is stored as given, Nothing
            ' included.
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

        ''' <summary>
        ''' Permette di impostare manualmente i valori delle variabili globali dll 
        ''' </summary>
        ''' <returns>True: se il valore è corretto; False: se Valore Id è errato</returns>
        ''' <remarks>Le variabili vengono impostate manualmente in modo da poter distribuire la dll indipendentemente dal resto</remarks>
        Public Shared Function setExternalIntValue(ByVal ValueId As Integer, ByVal Value As Integer) As Boolean
            ' Only id 0, which sets lang, is accepted; any other id leaves lang unchanged and
            ' returns False.
            Select Case ValueId
                Case 0
                    lang = Value
                Case Else
                    Return False
            End Select

            Return True
        End Function
    End Class
End Module
