' Forwards natureza, pessoa and cst unchanged to DAO.Regras to fetch the matching rules.
Namespace BLL
Public Class Regras
    Dim DAORegras As New DAO.Regras
    Public Function ConsultarRegrasPorNatureza(Natureza As String, pessoa As String, cst As String)
        Return DAORegras.ConsultarRegraPorNatureza(Natureza, pessoa, cst)
    End Function
End Class
End Namespace
