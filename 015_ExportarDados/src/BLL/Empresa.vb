' Looks up a company by its code through DAO.Empresa and returns the DAO's result as is.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As New DAO.Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal CódigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
    End Function
End Class
End Namespace
