' Forwards a Double número to DAO.Orçamentos and returns its lookup result unchanged, typed as
' Object.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class Orçamentos

    Private DAOOrçamentos As New DAO.Orçamentos

    Public Function ConsultarOrçamentoPorNúmero(número As Double)
        Return DAOOrçamentos.ConsultarOrçamentoPorNúmero(número)
    End Function
End Class
End Namespace
