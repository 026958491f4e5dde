' Forwards company lookups by code or by trade name, and a parameterless list request, to one DAO
' object created with the instance; every result returns as Object.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As Global.NotaFiscal.DAO.Empresa = New Global.NotaFiscal.DAO.Empresa
    Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
    Function ConsultarListaDeEmpresas()
        Return DAOEmpresa.ConsultarListaDeEmpresas
    End Function
End Class
End Namespace
