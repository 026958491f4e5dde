' Tax parameter record per Estado and NCM, holding rates, CFOP, MVA and IPI, with no behavior.
Namespace Model
Public Class Syneza
    Public Estado As String
    Public NCM As String
    Public Protocolo As String
    Public Seguimento As String
    Public Nacional As Decimal
    Public Importada As Decimal
    Public CFOP As String
    Public CSON As String
    Public MVA As Decimal
    Public IPI As Decimal

End Class
End Namespace
