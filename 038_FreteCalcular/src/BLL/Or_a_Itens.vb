' Forwards lookups by Número unchanged to a DAO.Orça_itens created with each instance, adding no
' logic.
Namespace BLL
Public Class Orça_Itens

    Private DAOOrça_Itens As DAO.Orça_itens

    Sub New()
        DAOOrça_Itens = New DAO.Orça_itens
    End Sub

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DAOOrça_Itens.ConsultarOrçamentoPorNúmero(Número)
    End Function

End Class
End Namespace
