' Stores one shared lookup delegate through setExternalGetMsg, which must be called before GetMsg.
' GetMsg calls it with an id and turns each literal backslash-n into a line break.
Imports System
Imports System.Resources


Namespace Obsolete_MsgLoader_LibrettoMisure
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
