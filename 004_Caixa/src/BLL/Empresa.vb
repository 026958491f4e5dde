' Forwards company lookups by code or by fantasia name to a DAO.Empresa instance created with this
' object, returning Object.
Namespace BLL
Public Class Empresa
    Dim DAOEmpresa As New DAO.Empresa
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
End Class
End Namespace
