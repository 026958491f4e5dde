' Forwards company lookups by code or by trade name to one DAO.Empresa instance made with the
' object, returning its results unchanged.
Namespace BLL
Public Class Empresa
    Dim DAOEmpresa As DAO.Empresa = New DAO.Empresa()


    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
End Class
End Namespace
