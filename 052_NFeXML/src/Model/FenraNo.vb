' Holds one FenraNo record as public fields; PedidoInicial and PedidoFinal are Double while
' QtdePedidos is Integer.
Namespace Model
Public Class FenraNo

   
    Public DataImportação As Date
    Public DataArquivo As Date
    Public Nome As String
    Public Horário As String
    Public QtdePedidos As Integer
    Public PedidoInicial As Double
    Public PedidoFinal As Double
End Class
End Namespace
