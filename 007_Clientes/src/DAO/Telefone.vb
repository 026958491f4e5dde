' Reads rows of the Telefones table into Model.Telefone objects, either one row by client and code
' or a list by client. Both public methods set the SQL text and hand it, with positional
' parameters, to Consultar or ConsultarLista. Those open a fresh connection, run a reader into the
' myDrTel variable and map each row through AtualizaCampos. Errors are shown in a message box and
' turned into Nothing.
Imports Clientes.Model
Namespace DAO
Public Class Telefone
    ''' <summary>
    ''' Returns the matching Model.Telefone, or Nothing when no row matches or the query fails.
    ''' </summary>
    Public Function consultarTelefonePorCódigo(ByVal códigodoCliente As String, ByVal Código As Integer)
        MySql = "select * from Telefones where codcli= ? and codigo= ?"
        Return Consultar(MySql, códigodoCliente, Código)
    End Function
    ''' <summary>
    ''' Returns a list that is empty when the client has no phones, and Nothing only on error.
    ''' </summary>
    Public Function consultarTelefonesPorcliente(ByVal códigodoCliente As String)
        MySql = "select * from Telefones where codcli= ?"
        Return ConsultarLista(MySql, códigodoCliente)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' Parameters are added in argument order because OleDb ignores the ? names and binds by
        ' position.
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            myDrTel = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrTel.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closes the connection on every path, including after a Return from inside the Try.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    Private Function ConsultarLista(ByVal mysql As String, ByVal ParamArray parametros() As Object) As List(Of Model.Telefone)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            myDrTel = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim _Lista As New List(Of Model.Telefone)
            Do While myDrTel.Read
                _Lista.Add(AtualizaCampos())
            Loop
            Return _Lista
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function
    ''' <summary>
    ''' Maps the row myDrTel is currently on, so it may only be called after Read returned True.
    ''' Null text columns become empty strings, while codcli and codigo are read as they are.
    ''' </summary>
    Private Function AtualizaCampos() As Model.Telefone
        Dim telefone As New Model.Telefone
        telefone.CodCli = myDrTel.Item("codcli")
        telefone.Codigo = myDrTel.Item("codigo")
        If IsDBNull(myDrTel.Item("Descricao")) Then telefone.Descricao = "" Else telefone.Descricao = myDrTel.Item("Descricao")
        If IsDBNull(myDrTel.Item("Telefone")) Then telefone.Telefone = "" Else telefone.Telefone = myDrTel.Item("Telefone")
        If IsDBNull(myDrTel.Item("Contato")) Then telefone.Contato = "" Else telefone.Contato = myDrTel.Item("Contato")
        If IsDBNull(myDrTel.Item("Ramal")) Then telefone.Ramal = "" Else telefone.Ramal = myDrTel.Item("Ramal")
        Return telefone
    End Function
End Class
End Namespace
