' Forwards a company-code lookup to its own data-access instance and returns that result untyped,
' as Object.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As DAO.Empresa = New DAO.Empresa()

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
End Class
End Namespace
