' Forwards the lookup by sigla to DAO.Estados.ConsultarEstadoPorSigla and returns whatever the DAO
' returns.
Namespace BLL
Public Class Estados
    Private DAOEstados As DAO.Estados

    Public Sub New()
        DAOEstados = New DAO.Estados
    End Sub

    Public Function ConsultarEstadoPorsigla(ByVal sigla As String)
        Return DAOEstados.ConsultarEstadoPorSigla(sigla)
    End Function
End Class
End Namespace
