' Passes company lookups by code or by trade name straight to a DAO.Empresa instance, adding no
' logic of its own.
Namespace BLL
Public Class Empresa

    Dim DAOEmpresa As New DAO.Empresa()

    Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
End Class
End Namespace
