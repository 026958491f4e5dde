' Passes company lookups by code, by trade name or for the full list straight to the
' Global.Produtos.DAO.Empresa object each instance creates; results come back as Object.
Namespace BLL
Public Class Empresa
    Dim DAOEmpresa As New Global.Produtos.DAO.Empresa
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
    Public Function ConsultarListaDeEmpresas()
        Return DAOEmpresa.ConsultarListaDeEmpresas()
    End Function
End Class
End Namespace
