Imports System.Runtime.CompilerServices


Public Module globalVariables_ThEditor
    Public Class globalVariables

#Region "Public String Setting"
        
        '# Input: Id del valore da settare.
        '# Input: Value Valore da assegnare alla variabile, restituita con struttura.
        '# Output: boolean per conferma elaborazione in caso di errore.
        Public Shared Function setExternalStrValue(ValueId As Integer, Value As String) As Boolean
            ' Ids 0 to 3 set NomeProdotto, fileExtens, templateExtens and backupExtens, in that
            ' order. Any other id changes nothing and returns False.
            Select Case ValueId
                Case 0 : NomeProdotto = Value
                Case 1 : fileExtens = Value
                Case 2 : templateExtens = Value
                Case 3 : backupExtens = Value
                Case Else
                    Return False
            End Select
            Return True
        End Function

        '#Output/Input: struttura che contiene le variabili condivise con la dll esterna
        Public Shared NomeProdotto As String
        ''' <summary>
        ''' These shared fields hold Nothing until setExternalStrValue assigns them.
        ''' </summary>
        Public Shared fileExtens As String
        Public Shared templateExtens As String
        Public Shared backupExtens As String
#End Region

    End Class


End Module

Namespace Obsolete_MsgLoader_LibrettoMisure
    Public Delegate Function ExternalGtMessage(Id As Integer) As String
End Namespace
