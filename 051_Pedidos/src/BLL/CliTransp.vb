' Forwards a client code unchanged to the data-access CliTransp lookup and returns its untyped
' result, adding no validation.
Imports Pedidos.Model

Namespace BLL
Public Class clitransp
    Private DaoClitransp As DAO.CliTransp

    Sub New()
        DaoClitransp = New DAO.CliTransp
    End Sub

    Public Function ConsultarPorCliente(ByVal Códigocliente As String)
        Return DaoClitransp.ConsultarPorCliente(Códigocliente)
    End Function


End Class
End Namespace
