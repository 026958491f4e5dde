' Wraps a DAO.Empresa created per instance and passes company lookups by code or trade name
' straight through, returning whatever the data layer yields.
Namespace BLL
Public Class Empresa
    Private DAOEmpresa As DAO.Empresa

    Sub New()
        DAOEmpresa = New DAO.Empresa
    End Sub

    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function

    ''' <summary>
    ''' Takes no filter; the returned list is whatever DAOEmpresa.ConsultarListaDeEmpresas produces.
    ''' </summary>
    Function ConsultarListaDeEmpresas()
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return DAOEmpresa.ConsultarListaDeEmpresas()
    End Function
End Class
End Namespace
