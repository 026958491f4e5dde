' Finds a customer's phone. consultarTelefonePorCódigo builds the query, and Consultar binds each
' value as a positional parameter on the shared connection and reader. AtualizaCampos then turns
' the first returned row into a Model.Telefone; no row or an error gives Nothing.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO
Public Class Telefone

    Public Function consultarTelefonePorCódigo(códigodoCliente As String)
        ' The first phone of the customer, codigo 1 or above.
        MySql = "select * from Telefones where codcli= ? and codigo>=1"
        Return Consultar(MySql, códigodoCliente)
    End Function

    ''' <summary>
    ''' The ParamArray binds values in the order given, and they match the ? marks from left to
    ''' right. The query here has one ?, so one value must be passed.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As String)
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' codcli and codigo are copied with no null check; the four text columns become an empty
    ''' string when null.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim tel As New Model.Telefone
        tel.CodCli = MyDR("codcli")
        tel.Codigo = MyDR("codigo")
        If IsDBNull(MyDR("Descricao")) Then tel.Descricao = "" Else tel.Descricao = MyDR("Descricao")
        If IsDBNull(MyDR("Telefone")) Then tel.Telefone = "" Else tel.Telefone = MyDR("Telefone")
        If IsDBNull(MyDR("Contato")) Then tel.Contato = "" Else tel.Contato = MyDR("Contato")
        If IsDBNull(MyDR("Ramal")) Then tel.Ramal = "" Else tel.Ramal = MyDR("Ramal")
        Return tel
    End Function

End Class
End Namespace
