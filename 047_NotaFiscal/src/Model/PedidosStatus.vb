' Plain record of one status of order número, with dates, document and notes.
Namespace Model
Public Class PedidosStatus
    Public número As Integer
    Public Status As String
    Public dataStatus As Date
    Public dataRecebida As Date
    Public RecebidoPor As String
    Public Documento As String
    Public Obs As String
End Class
End Namespace
