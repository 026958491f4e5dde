' Subset of Municípios: Estado, Município and a single field trio.
Namespace Model

Public Class MunicípiosRodoMax
    Public Estado As String
    Public Município As String
    Public Rodomax As String
    Public VFreteRodomax As Decimal
    Public Rodomax_Prazo As String
End Class
End Namespace
