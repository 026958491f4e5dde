' Passes a budget number, typed Double, to the DAO.orça_itens lookup and returns its result
' unchanged.
Namespace BLL
Public Class Orça_Itens

    Private DaoOrça_Itens As DAO.orça_itens

    Sub New()
        DaoOrça_Itens = New DAO.orça_itens
    End Sub

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DaoOrça_Itens.ConsultarOrçamentoPorNúmero(Número)
    End Function


End Class
End Namespace
