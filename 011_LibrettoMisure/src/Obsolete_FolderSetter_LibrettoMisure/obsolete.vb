' Declares two delegate types: a parameterless string getter and an integer-to-string lookup.
Namespace Obsolete_FolderSetter_LibrettoMisure
    Public Delegate Function ExternalGetFolderDelegate() As String
End Namespace

Namespace Obsolete_MsgLoader_LibrettoMisure
    Public Delegate Function ExternalGtMessage(ByVal Id As Int32) As String
End Namespace
