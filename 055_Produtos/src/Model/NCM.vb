' Wraps a single String field, ncm, with no logic.
Namespace Model
    Public Class NCM
        Public ncm As String
    End Class
End Namespace
