' Plain data holder: two public String fields, Codcli and codTransp, and no behavior.
Namespace Model

Public Class CliTransp
    Public Codcli As String
    Public codTransp As String

End Class
End Namespace
