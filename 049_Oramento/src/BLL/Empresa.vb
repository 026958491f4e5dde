' Passes company lookups by code or by fantasia, and the request for the full company list, to one
' DAO.Empresa owned by the instance.
Imports FreteCalcular

Namespace BLL
Public Class Empresa

    Private DAOEmpresa As New DAO.Empresa
    ''' <summary>
    ''' No return type is declared, so callers get the DAO result back as Object and must cast it
    ''' themselves.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(CodigoDaEmpresa As String)
        Return DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        Return DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)
    End Function
    Public Function ConsultarListaDeEmpresas()
        Return DAOEmpresa.ConsultarListaDeEmpresas
    End Function
End Class
End Namespace
