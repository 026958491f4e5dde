''' <summary>
''' Holds returned event data as public String fields, including the status and reason. Callers must
''' parse any number or timestamp themselves.
''' </summary>
Public Class RetEvento
    Public tpAmb As String
    Public verAplic As String
    Public cOrgao As String
    Public CPF As String
    Public status As String
    Public motivo As String
    Public chNFe As String
    Public tpEvento As String
    Public evento As String
    Public nSeqEvento As String
    Public cnpjDest As String
    Public emailDest As String
    Public dhRegEvento As String
    Public nProt As String
End Class
