' Fields-only link pairing a customer code with a transport code, both Strings.
Namespace Model
Public Class CliTransp
    Public Codcli As String
    Public codTransp As String
End Class
End Namespace
