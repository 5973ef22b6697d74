' Lets a host supply a delegate that resolves message text by integer id.
Namespace Obsolete_MsgLoader_LibrettoMisure
Public Delegate Function ExternalGtMessage(ByVal Id As Integer) As String
Public Class MsgLoader
    Private Shared GetMsgDelegate As ExternalGtMessage = Nothing

    Public Shared Sub setExternalGetMsg(ByVal extGetMsg As ExternalGtMessage)
        GetMsgDelegate = extGetMsg
    End Sub

    Public Shared Function GetMsg(ByVal id As Integer) As String
        ' Requires setExternalGetMsg to have run first; literal backslash-n pairs in the returned
        ' text become CRLF line breaks.
        Return GetMsgDelegate(id).Replace("\n", vbCrLf)
    End Function
End Class
End Namespace
