' Forwards company lookups to one DAO.Empresa created in the constructor.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As DAO.Empresa

    Public Sub New()
        DAOEmpresa = New DAO.Empresa

    End Sub

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function

    Public Function ConsultarListaDeEmpresas()

        ' Stores the active-company query (ativo is null or 'S') in the shared Modulo.MySql field
        ' before calling the DAO list method, which takes no arguments.
        Modulo.MySql = "select * from Empresa where ativo is NULL or ativo ='S' "

        Return DAOEmpresa.ConsultarListaDeEmpresas
    End Function
End Class
End Namespace
