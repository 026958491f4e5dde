' Forwards the company code to DAO.Empresa and returns the Model.Empresa or Nothing it gives back.
Namespace BLL
Public Class Empresa

    Private DAOEmpresa As New DAO.Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)

        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)

    End Function

End Class
End Namespace
