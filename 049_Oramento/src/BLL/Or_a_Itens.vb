' Forwards a Double número to DAO.Orça_itens and returns its lookup result, typed as Object
' because no return type is declared.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class Orça_Itens

    Private DAOOrça_Itens As New DAO.Orça_itens

    Public Function ConsultarOrçamentoPorNúmero(número As Double)
        Return DAOOrça_Itens.ConsultarOrçamentoPorNúmero(número)
    End Function
End Class
End Namespace
