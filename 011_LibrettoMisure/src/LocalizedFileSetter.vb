''' <summary>
''' Stores one externally supplied lookup function in shared state and routes every GetLocalizedFile
''' call through it.
''' </summary>
Public Module LocalizedFileSetter
    Public Class LocFileSetter

        Private Shared GetLocFileDelegate As ExternalGetLocFile = Nothing

        Public Shared Sub setExternalGetLocalized(ByVal extgetLocFold As ExternalGetLocFile)
            GetLocFileDelegate = extgetLocFold
        End Sub

        Public Shared Function GetLocalizedFile(ByVal str As String) As String
            ' setExternalGetLocalized must run first, because while the delegate is Nothing,
            ' Invoke throws a NullReferenceException.
            Return GetLocFileDelegate.Invoke(str)
        End Function

    End Class
    Public Delegate Function ExternalGetLocFile(ByVal Str As String) As String

End Module
