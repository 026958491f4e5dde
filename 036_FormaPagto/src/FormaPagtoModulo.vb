Imports System.Data.OleDb

''' <summary>
''' The program's shared state: company and database settings, the connection, command, reader and data set the forms
''' share, the add/edit mode, and the values of the method being printed.
''' </summary>
Module FormaPagtoModulo
    Public ConnectionString As String
    Public ConnectionStringempresa As String
    Public PathSistema As String
    Public Pathempresa As String
    Public CódigodaEmpresa As String
    Public CodEmpresa As String
    Public CodigoDoUsuario As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String

    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet

    ' "Incluir" or "Editar": whether formadepagamento inserts or updates.
    Public Tela As String

    Public Código As String
    Public descrição As String
    Public Tipo As String
    Public Documento As String
    Public GRecebimento As String
    Public Gravar_Pago As String

    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory()
    End Function

    Public Function Sonada(ByVal tecla As Short) As Short
        If InStr("", Chr(tecla)) = 0 Then
            Sonada = 0
        Else
            Sonada = tecla
        End If
        Select Case tecla
            Case 8
                Sonada = tecla
            Case 13
                Sonada = tecla
            Case 32
                Sonada = tecla
        End Select
    End Function
End Module
