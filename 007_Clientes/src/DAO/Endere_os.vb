' Loads customer addresses from the Enderecos table through OleDb and turns each row into a
' Model.Endereços object. The two public queries put their SQL in the shared MySql variable and
' pass it, with their key values, to Consultar for one row or to ConsultarLIsta for all of a
' customer's rows. Both helpers store a new connection, command and reader in the shared Conexao,
' cmd and myDrEndereço variables and let AtualizaCampos map the current row, so each call
' overwrites what the previous call left there.
Imports Clientes.Model
Namespace DAO
Public Class Endereços
    ''' <summary>
    ''' Finds one address by customer code and address code, returning Nothing when no row matches
    ''' or the query fails.
    ''' </summary>
    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        MySql = "select * from Enderecos where codcli= ? and codigo= ?"
        Return Consultar(MySql, códigodoCliente, código)
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty list, when the customer has no addresses, so callers must test
    ''' for Nothing before looping.
    ''' </summary>
    Public Function consultarEndereçosPorCliente(códigodoCliente As String)
        MySql = "select * from Enderecos where codcli= ?"
        Return ConsultarLIsta(MySql, códigodoCliente)
    End Function
    ''' <summary>
    ''' OleDb binds parameters by position and ignores the "?" names, so the first value fills the
    ''' first ?; consultarEndereçoPorCódigo must therefore pass the customer code before the address
    ''' code.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection.
            myDrEndereço = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrEndereço.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If myDrEndereço IsNot Nothing Then myDrEndereço.Close()
            Conexao.Close()
        End Try
    End Function
    Private Function ConsultarLIsta(mysql As String, ParamArray valores() As Object) As List(Of Model.Endereços)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            myDrEndereço = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim _Lista As New List(Of Model.Endereços)
            If myDrEndereço.HasRows Then
                Do While myDrEndereço.Read
                    _Lista.Add(AtualizaCampos)
                Loop
                Return _Lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If myDrEndereço IsNot Nothing Then myDrEndereço.Close()
            Conexao.Close()
        End Try
    End Function
    ''' <summary>
    ''' Maps the row the reader is on, so it may only run after Read returned True. codcli and
    ''' codigo are copied as they are, and every other column turns DBNull into an empty string: a
    ''' row with a null bairro gives Bairro = "".
    ''' </summary>
    Private Function AtualizaCampos()
        Dim _endereços As New Model.Endereços
        With myDrEndereço
            _endereços.CodCli = !codcli
            _endereços.Codigo = !codigo
            If IsDBNull(!CodMunicípio) Then
                _endereços.CodMunicípio = ""
            Else
                _endereços.CodMunicípio = !CodMunicípio
            End If
            If IsDBNull(!Complemento) Then
                _endereços.Complemento = ""
            Else
                _endereços.Complemento = !Complemento
            End If
            If IsDBNull(!descricao) Then
                _endereços.Descricao = ""
            Else
                _endereços.Descricao = !descricao
            End If
            If IsDBNull(!bairro) Then
                _endereços.Bairro = ""
            Else
                _endereços.Bairro = !bairro
            End If
            If IsDBNull(!CEP) Then
                _endereços.CEP = ""
            Else
                _endereços.CEP = !CEP
            End If
            If IsDBNull(!Cidade) Then
                _endereços.Cidade = ""
            Else
                _endereços.Cidade = !Cidade
            End If
            If IsDBNull(!Estado) Then
                _endereços.Estado = ""
            Else
                _endereços.Estado = !Estado
            End If
            If IsDBNull(!numero) Then
                _endereços.Numero = ""
            Else
                _endereços.Numero = !numero
            End If
            If IsDBNull(!rua) Then
                _endereços.Rua = ""
            Else
                _endereços.Rua = !rua
            End If
            If IsDBNull(!latitude) Then
                _endereços.Latitude = ""
            Else
                _endereços.Latitude = !latitude
            End If
            If IsDBNull(!longitude) Then
                _endereços.Longitude = ""
            Else
                _endereços.Longitude = !longitude
            End If
        End With
        Return _endereços
    End Function
End Class
End Namespace
