' Plain record for one Estado and Município. For each of five names it holds a String field, a
' Decimal VFrete-prefixed field and a String _Prazo-suffixed field, and Peso and Volumes appear
' once at the end.
Namespace Model

Public Class Municípios
    Public Estado As String
    Public Município As String
    Public Welranex As String
    Public TNT As String
    Public Jamef As String
    Public Rodomax As String
    Public Sedex As String
    Public VFreteWelranex As Decimal
    Public VFreteTNT As Decimal
    Public VFreteJamef As Decimal
    Public VFreteRodomax As Decimal
    Public VFreteSedex As Decimal
    Public Welranex_Prazo As String
    Public TNT_Prazo As String
    Public Jamef_Prazo As String
    Public Rodomax_Prazo As String
    Public Sedex_Prazo As String
    Public Peso As Decimal
    Public Volumes As Integer
End Class
End Namespace
