' Declares an exception type in ZalroRex that adds no members to Exception.
Namespace ZalroRex
Class PortaException : Inherits Exception

End Class
End Namespace
