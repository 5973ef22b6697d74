' Resolves numeric message ids to text through a delegate stored by setExternalGetMsg, which must
' run before GetMsg; literal "\n" sequences become line breaks.
Namespace Obsolete_MsgLoader_USB
    Public Delegate Function ExternalGtMessage(ByVal Id As Integer) As String
    Public Class MsgLoader
        Private Shared GetMsgDelegate As ExternalGtMessage = Nothing
        Public Shared Sub setExternalGetMsg(ByVal extGetMsg As ExternalGtMessage)
            GetMsgDelegate = extGetMsg
        End Sub
        Public Shared Function GetMsg(ByVal id As Integer) As String
            Return GetMsgDelegate(id).Replace("\n", vbCrLf)
        End Function

    End Class
End Namespace
