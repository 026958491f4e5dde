' Looks up rules by Natureza and cst, passing both strings to DAO.Regras.ConsultarRegraPorNatureza
' unchanged.
Namespace BLL
Public Class Regras


    Private DAORegras As DAO.Regras


    Sub New()

        DAORegras = New DAO.Regras


    End Sub


    Public Function ConsultarRegrasPorNatureza(ByVal Natureza As String, ByVal cst As String)

        Return DAORegras.ConsultarRegraPorNatureza(Natureza, cst)


    End Function

End Class
End Namespace
