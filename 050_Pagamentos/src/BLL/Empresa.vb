' Company lookups by code or by trade name. Each call is forwarded unchanged to a DAO Empresa
' created with each BLL Empresa object.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As New Global.Pagamentos.DAO.Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
End Class
End Namespace
