' Serves the bank, agency and account lists as DataTables from the database at ConnectionString.
' All three public queries go through Consultar, which binds its arguments to the ? placeholders
' in the order they are given.
Imports System.Data.OleDb
''' <summary>
''' Singleton over the company database's banco, agencia and contacorrente tables. The bank list's
''' NNome starts with the bank's 3-digit number ("237 - BRADESCO").
''' </summary>
Public Class BancoDAO
    Implements IBancoDAO(Of Model.Bancos)

    ''' <summary>
    ''' Created once when the class is first used. Because the constructor is private, getInstance
    ''' always returns this one instance.
    ''' </summary>
    Private Shared ReadOnly banco As New BancoDAO

    Private Sub New()
    End Sub

    Public Shared Function getInstance() As BancoDAO
        Return banco
    End Function

    Public Function getBancos() As DataTable Implements IBancoDAO(Of Model.Bancos).getBancos
        Return Consultar("select idbanco as IdBanco, numero & ' - ' & nome as NNome from banco order by numero")
    End Function

    Public Function getAgencias(ByVal codBanco As Integer) As DataTable Implements IBancoDAO(Of Model.Bancos).getAgencias
        Return Consultar("select * from agencia where idbanco = ?", codBanco)
    End Function

    Public Function getContas(ByVal codAgencia As Integer, ByVal codBanco As Integer) As DataTable Implements IBancoDAO(Of Model.Bancos).getContas
        ' Argument order must follow the placeholders: codAgencia binds to idagencia and codBanco
        ' binds to idbanco.
        Return Consultar("select * from contacorrente where idagencia = ? and idbanco = ?", codAgencia, codBanco)
    End Function

    Private Function Consultar(ByVal sSQL As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim da As New OleDbDataAdapter(sSQL, New OleDbConnection(ConnectionString))
        For Each parametro As Object In parametros
            da.SelectCommand.Parameters.AddWithValue("?", parametro)
        Next
        Dim tabela As New DataTable
        ' Fill opens the adapter's closed connection and closes it again when done.
        da.Fill(tabela)
        Return tabela
    End Function
End Class
