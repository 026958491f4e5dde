' Relays company lookups by code or by trade name to a DAO.Empresa created with each instance.
Imports DAO = Recebimentos.DAO

Namespace BLL
Public Class Empresa

    Private DAOEmpresa As New DAO.Empresa

    ''' <summary>
    ''' Declared without a return type, so it returns Object.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal CodigoDaEmpresa As String)

        Dim dados = DAOEmpresa.ConsultarEmpresaPorCódigo(CodigoDaEmpresa)

        Return dados

    End Function

    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)

        Dim dados = DAOEmpresa.ConsultarEmpresaPorFantasia(fantasia)

        Return dados

    End Function


End Class
End Namespace
