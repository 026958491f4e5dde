' Forwards company lookups by code unchanged to a DAO.Empresa created with each instance.
Namespace BLL
Public Class Empresa

    Private DAOEmpresa As DAO.Empresa

    Sub New()
        DAOEmpresa = New DAO.Empresa
    End Sub

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function

End Class
End Namespace
