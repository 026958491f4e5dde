' Loads one salesperson from the vendedores table by numeric code and maps it to a Model.Vendedor.
' ConsultarVendedorPorCódigo builds the full SQL text and calls Consultar. Consultar uses the same
' connection and connection string as the caixa lookup, reads the first row and passes it to
' AtualizaCampos through myDr.
Imports System.Data.OleDb
Namespace DAO
Public Class Vendedor
    Public Function ConsultarVendedorPorCódigo(ByVal código As Integer) As Object
        ' The code is placed directly into the SQL text instead of being bound as a parameter.
        ' Because it is an Integer, code 42 gives "select * from vendedores where código= 42".
        mySql = "select * from vendedores where código= " & código
        Return Consultar(mySql)
    End Function

    ''' <summary>
    ''' Takes no parameter values, because the SQL it receives is already complete.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String) As Object
        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexao)

        Try
            cmd.Connection.Open()
            myDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is read. The caller gets Nothing when the code does not exist or
            ' when an error occurs.
            If myDr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' código is converted with CLng and no DBNull check, so a null there throws and Consultar
    ''' returns Nothing.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim campos As New Model.Vendedor
        'retorna um bloco de dados
        campos.código = CLng(myDr.Item("código"))
        If IsDBNull(myDr.Item("nome")) Then
            campos.nome = ""
        Else
            campos.nome = CStr(myDr.Item("nome"))
        End If

        ' A null comissão becomes 0 rather than empty text, because the field is numeric and
        ' filled with CDec.
        If IsDBNull(myDr.Item("comissão")) Then
            campos.comissão = 0
        Else
            campos.comissão = CDec(myDr.Item("comissão"))
        End If

        If IsDBNull(myDr.Item("Endereco")) Then
            campos.Endereco = ""
        Else
            campos.Endereco = CStr(myDr.Item("Endereco"))
        End If
        If IsDBNull(myDr.Item("NomeCompleto")) Then
            campos.NomeCompleto = ""
        Else
            campos.NomeCompleto = CStr(myDr.Item("NomeCompleto"))
        End If
        If IsDBNull(myDr.Item("Cargo")) Then
            campos.Cargo = ""
        Else
            campos.Cargo = CStr(myDr.Item("Cargo"))
        End If
        If IsDBNull(myDr.Item("Bairro")) Then
            campos.Bairro = ""
        Else
            campos.Bairro = CStr(myDr.Item("Bairro"))
        End If
        If IsDBNull(myDr.Item("Cidade")) Then
            campos.Cidade = ""
        Else
            campos.Cidade = CStr(myDr.Item("Cidade"))
        End If
        If IsDBNull(myDr.Item("Estado")) Then
            campos.Estado = ""
        Else
            campos.Estado = CStr(myDr.Item("Estado"))
        End If
        If IsDBNull(myDr.Item("Telefone")) Then
            campos.Telefone = ""
        Else
            campos.Telefone = CStr(myDr.Item("Telefone"))
        End If

        Return campos
    End Function
End Class
End Namespace
