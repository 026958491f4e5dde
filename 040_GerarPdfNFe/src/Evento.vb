''' <summary>
''' Holds event data as public String fields with no logic or checks. Every value, even sequence
''' numbers and timestamps, stays text for callers to parse.
''' </summary>
Public Class Evento
    Public tpAmb As String
    Public cOrgao As String
    Public CNPJ As String
    Public chNFe As String
    Public dhEvento As String
    Public tpEvento As String
    Public verEvento As String
    Public nSeqEvento As String
    Public descEvento As String
    Public xCorrecao As String
    Public xCondUso As String
    Public nProt As String
    Public xJust As String
End Class
