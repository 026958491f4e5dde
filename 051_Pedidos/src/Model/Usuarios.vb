' Fields-only user record; Ativo and Bloqueado are Strings, not Booleans, so their accepted values
' depend on callers.
Namespace Model
Public Class Usuarios
    Public idUsuario As Double
    Public Usuario As String
    Public Senha As String
    Public Ativo As String
    Public Tipo As String
    Public Bloqueado As String
    Public Data As Date
End Class
End Namespace
