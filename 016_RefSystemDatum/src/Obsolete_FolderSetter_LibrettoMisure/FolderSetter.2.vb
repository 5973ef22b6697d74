' Declares a delegate type for a parameterless function returning a string.
Namespace Obsolete_FolderSetter_LibrettoMisure
  Public Delegate Function ExternalGetFolderDelegate() As String

End Namespace
