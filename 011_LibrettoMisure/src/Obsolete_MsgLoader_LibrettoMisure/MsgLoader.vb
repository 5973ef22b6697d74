' Looks up messages by id through a shared delegate that setExternalGetMsg must set first, turning
' literal \n sequences into real line breaks.
Namespace Obsolete_MsgLoader_LibrettoMisure
Public Class MsgLoader
  '10/06/2014
  Private Shared GetMsgDelegate As ExternalGtMessage = Nothing

  Public Shared Sub setExternalGetMsg(ByVal extGetMsg As ExternalGtMessage)
    GetMsgDelegate = extGetMsg
  End Sub

  Public Shared Function GetMsg(ByVal id As Integer) As String
    Return GetMsgDelegate.Invoke(id).Replace("\n", ControlChars.NewLine)
  End Function

End Class
End Namespace
