Imports System.Data
Imports System.Data.OleDb
Public Interface IBancoDAO(Of T)

    'lista os bancos disponiveis
    'WR_BCO0001
    Function getBancos() As DataTable

    'lista as agências de acordo com o codigo do banco passado como parametro
    'WR_BCO0002
    Function getAgencias(ByVal codBanco As Integer) As DataTable

    'lista as contas de acordo com o codigo do banco e agencia passados como parametro
    'WR_BCO0003
    Function getContas(ByVal codAgencia As Integer, ByVal codBanco As Integer) As DataTable

End Interface
