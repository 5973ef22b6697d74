' Declares a parameterless delegate type returning a String for externally supplied functions.
Namespace Obsolete_FolderSetter_USB
    Public Delegate Function ExternalGetFolderDelegate() As String
End Namespace
