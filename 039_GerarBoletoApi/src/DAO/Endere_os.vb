' Reads addresses from the Enderecos table using the connection string given to the constructor.
' Both lookups go through Consultar, which binds its arguments to the "?" marks in order and maps
' only the first row returned. On a failure it shows the error and returns Nothing, the same
' result as no match.
Imports GerarBoletoApi.Model
Imports System.Data.OleDb
Namespace DAO
''' <summary>
''' Loads one address of a customer into Model.Endereços, or Nothing when no row matches.
''' </summary>
Public Class Endereços
    Private connectionString As String
    Sub New(ByVal conn As String)
        connectionString = conn
    End Sub
    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        ' The >= with order by codigo yields the lowest address code at or above the one asked
        ' for, so asking for 3 when the customer has 1 and 5 returns 5.
        mysql = "select * from Enderecos where codcli= ? and codigo >= ?  order by codigo "
        Return Consultar(mysql, códigodoCliente, código)
    End Function
    Public Function consultarEndereçoPorDescrição(códigodoCliente As String, Descrição As String)
        ' Needs an exact descricao match; if several rows match, only the first returned is used.
        mysql = "Select * from Enderecos where codcli= ? And descricao= ?"
        Return Consultar(mysql, códigodoCliente, Descrição)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            ' A Nothing argument is bound as "" instead.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read, and AtualizaCampos copies it while the reader is still
            ' open.
            If MyDr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim Ende As New Model.Endereços
        With Ende
            .CodCli = MyDr("codcli")
            .Codigo = MyDr("codigo")
            ' Every column after codcli and codigo falls back to "" when null; those two are
            ' copied as stored.
            If IsDBNull(MyDr("descricao")) Then .Descricao = "" Else .Descricao = MyDr("descricao")
            If IsDBNull(MyDr("rua")) Then .Rua = "" Else .Rua = MyDr("rua")
            If IsDBNull(MyDr("numero")) Then .Numero = "" Else .Numero = MyDr("numero")
            If IsDBNull(MyDr("complemento")) Then .Complemento = "" Else .Complemento = MyDr("complemento")
            If IsDBNull(MyDr("bairro")) Then .Bairro = "" Else .Bairro = MyDr("bairro")
            If IsDBNull(MyDr("cidade")) Then .Cidade = "" Else .Cidade = MyDr("cidade")
            If IsDBNull(MyDr("cep")) Then .CEP = "" Else .CEP = MyDr("cep")
            If IsDBNull(MyDr("estado")) Then .Estado = "" Else .Estado = MyDr("estado")
            If IsDBNull(MyDr("codmunicípio")) Then .CodMunicípio = "" Else .CodMunicípio = MyDr("codmunicípio")
        End With
        Return Ende
    End Function
End Class
End Namespace
