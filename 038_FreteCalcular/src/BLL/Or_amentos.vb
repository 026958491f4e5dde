' Forwards lookups by Número unchanged to a DAO.Orçamentos created with each instance, adding no
' logic.
Namespace BLL
Public Class Orçamentos

    Private DAOOrçamentos As DAO.Orçamentos

    Sub New()
        DAOOrçamentos = New DAO.Orçamentos
    End Sub

    Public Function ConsultarOrçamentoPorNúmero(ByVal Número As Double)
        Return DAOOrçamentos.ConsultarOrçamentoPorNúmero(Número)
    End Function

End Class
End Namespace
