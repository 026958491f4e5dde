''' <summary>
''' Declares the periodo class, which contains no members of its own.
''' </summary>
Public Class periodo

End Class
