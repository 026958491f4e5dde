' Forwards the company code to a DAO.Empresa and returns its result unchanged.
Namespace BLL
Public Class Empresa
    Dim DAOEmpresa As New DAO.Empresa
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
End Class
End Namespace
