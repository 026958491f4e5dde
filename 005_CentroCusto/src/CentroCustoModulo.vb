' Holds shared state for the cost-centre forms: one connection string, command, reader, adapter
' and dataset, each replaced on every use, plus the original values of the row being edited.
Imports System.Data.OleDb

Module CentroCustoModulo
    Public ConnectionString As Object
    Public CódigoDaEmpresa As Integer
    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public BancoDeDados As String
    Public ComparaCodigo As String
    Public ComparaCentroCusto As String

    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
End Module
