' Forwards a budget number, typed Double, to DAO.Orçamentos.ConsultarOrçamentoPorNúmero and
' returns its untyped result unchanged, with no validation.
Imports Pedidos.DAO

Namespace BLL
Public Class Orçamentos

    Private DaoOrçamentos As DAO.Orçamentos

    Sub New()
        DaoOrçamentos = New DAO.Orçamentos
    End Sub

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DaoOrçamentos.ConsultarOrçamentoPorNúmero(Número)
    End Function

End Class
End Namespace
