' Forwards company lookups, by code or by fantasia name, to one DAO.Empresa created per instance,
' returning its results as Object.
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
