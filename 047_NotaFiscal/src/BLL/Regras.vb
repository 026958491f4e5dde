' Fetches the rules attached to a Natureza by passing its identifier to a per-instance DAO object.
Namespace BLL
Public Class Regras
    Private DAORegras As Global.NotaFiscal.DAO.Regras = New Global.NotaFiscal.DAO.Regras
    Function ConsultarRegrasPorNatureza(ByVal Natureza As String)
        Return DAORegras.ConsultarRegraPorNatureza(Natureza)
    End Function
End Class
End Namespace
