' Holds four shared string settings set from outside. setExternalStrValue puts ids 0 to 3 into
' NomeProdotto, fileExtens, templateExtens and backupExtens, and returns False, changing nothing,
' for any other id.
Imports RefSystemDatum.Obsolete_FolderSetter_LibrettoMisure
Imports RefSystemDatum.Obsolete_MsgLoader_LibrettoMisure

Public Module globalVariables_RefSystemDatum

  Public Class globalVariables

    Public Shared NomeProdotto As String
    Public Shared fileExtens As String
    Public Shared templateExtens As String
    Public Shared backupExtens As String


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
