' Controller that passes client lookups to data-access objects: one client by code, that client's
' addresses, and the full grid listing. Each DAO is built once in the constructor and reused on
' every call.
Imports System.Security.Cryptography.X509Certificates
Public Class cBuscaCliente_controll

    Private BuscaCliente As cCliente_DAO
    Private BuscaEnderecos As cEnderecosCli_DAO
    ''' <summary>
    ''' A second cCliente_DAO instance, kept apart from BuscaCliente and used only for the grid
    ''' query.
    ''' </summary>
    Private BuscaDgvCliente As cCliente_DAO

    Public Sub New()
        BuscaCliente = New cCliente_DAO()
        BuscaEnderecos = New cEnderecosCli_DAO()
        BuscaDgvCliente = New cCliente_DAO()
    End Sub

    Public Function Consulta_Cliente(ByVal _CodCli As String) As cCliente_Variaveis
        Return BuscaCliente.ConsultarCliente(_CodCli)
    End Function

    ''' <summary>
    ''' No return type is declared, so callers receive Object and must cast it themselves.
    ''' </summary>
    Public Function Consulta_EndereCli(ByVal _CodCli As String)
        Return BuscaEnderecos.Consulta_Enderecos(_CodCli)
    End Function

    Public Function ConsultaDgvCliente()
        Return BuscaDgvCliente.ConsultaGridCliente()
    End Function


End Class
