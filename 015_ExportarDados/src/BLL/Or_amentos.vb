' Two thin wrappers that take a quote number: Orçamentos asks DAO.Orçamentos for the quote, and
' Orça_Itens asks DAO.Orça_itens through a method with the same name.
Namespace BLL
Public Class Orçamentos
    Private DAOOrçamentos As New DAO.Orçamentos

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DAOOrçamentos.ConsultarOrçamentoPorNúmero(Número)
    End Function
End Class

Public Class Orça_Itens
    Private DAOOrçaItens As New DAO.Orça_itens

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DAOOrçaItens.ConsultarOrçamentoPorNúmero(Número)
    End Function
End Class
End Namespace
