' Looks up invoices through DAO.Fatura, either by invoice number given as text or by order number
' given as Double.
Namespace BLL
Public Class Fatura
    Dim DAOFaturas As New DAO.Fatura
    Public Function ConsultarFaturaPorNúmero(NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaPorNúmero(NúmeroDaFatura)
    End Function
    Public Function ConsultarFaturaPorPedido(NumPedido As Double)
        Return DAOFaturas.consultarFaturaPorPedido(NumPedido)
    End Function
End Class
End Namespace
