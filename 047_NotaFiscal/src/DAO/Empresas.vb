Imports NotaFiscal.Model

Namespace DAO
Public Class Empresas
    Public Function consultarEmpresaPorCódigo(CódigoDaEmpresa As String)
        MySql = "select * from empresa where código= ?"
        ' Val turns the code text into a number, so Val("12abc") gives 12 and Val("abc") gives 0,
        ' which then matches no row unless a company has code 0.
        Return consultar(MySql, Val(CódigoDaEmpresa))
    End Function
    Public Function consultarEmpresaPorNome(NomeDaEmpresa As String)
        MySql = "select * from empresa where empresa=?"
        ' A Nothing name is replaced by an empty string so the parameter always carries a value.
        Return consultar(MySql, If(NomeDaEmpresa, ""))
    End Function
    ''' <summary>
    ''' VB names are case-insensitive, so MySql on the command line below is this parameter, not the
    ''' outer MySql. With no Return on the failure paths, the Object result is Nothing.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(MySql, Conexaoempresa)
        ' OleDb binds placeholders by position, so the name "?" is not used for matching; the one
        ' value fills the one "?" in the query.
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing the reader
            ' also closes the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is mapped; any further rows with the same code or name
            ' are ignored.
            If MyDR.Read Then
                ' The Return expression is evaluated before the Finally block runs, so
                ' AtualizaCampos reads MyDR while the connection is still open.
                Return AtualizaCampos()
            Else
                ws_erro = 1
                MsgBox("Empresa Não Localizada.", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura da Tabela Empresa. " + Err.Description, MsgBoxStyle.OkOnly)
        Finally
            ' This runs on every path, including after the Return above, so the connection is not
            ' left open.
            If Conexaoempresa.State = ConnectionState.Open Then Conexaoempresa.Close()

        End Try
    End Function
    ''' <summary>
    ''' This must only be called after MyDR.Read returned True, because it reads the current row of
    ''' the reader. Null text columns become a single space, a null ibge becomes 0, and a null
    ''' regime becomes "1".
    ''' </summary>
    Private Function AtualizaCampos()

            Dim objEmpresa As New Global.NotaFiscal.Model.Empresas
            objEmpresa.código = MyDR("código")

            If IsDBNull(MyDR("empresa")) Then
                objEmpresa.Empresa = " "
            Else
                objEmpresa.Empresa = MyDR("empresa")
            End If

            If IsDBNull(MyDR("cgc")) Then
                objEmpresa.cgc = " "
            Else
                objEmpresa.cgc = MyDR("cgc")
            End If

            If IsDBNull(MyDR("iestadual")) Then
                objEmpresa.Iestadual = " "
            Else
                objEmpresa.Iestadual = MyDR("iestadual")
            End If

            If IsDBNull(MyDR("endereço")) Then
                objEmpresa.Endereço = " "
            Else
                objEmpresa.Endereço = MyDR("endereço")
            End If

            If IsDBNull(MyDR("cidade")) Then
                objEmpresa.Cidade = " "
            Else
                objEmpresa.Cidade = MyDR("cidade")
            End If

            If IsDBNull(MyDR("estado")) Then
                objEmpresa.Estado = " "
            Else
                objEmpresa.Estado = MyDR("estado")
            End If

            If IsDBNull(MyDR("cep")) Then
                objEmpresa.Cep = " "
            Else
                objEmpresa.Cep = MyDR("cep")
            End If

            If IsDBNull(MyDR("contato")) Then
                objEmpresa.Contato = " "
            Else
                objEmpresa.Contato = MyDR("contato")
            End If

            If IsDBNull(MyDR("fone")) Then
                objEmpresa.Fone = " "
            Else
                objEmpresa.Fone = MyDR("fone")
            End If

            If IsDBNull(MyDR("fax")) Then
                objEmpresa.Fax = " "
            Else
                objEmpresa.Fax = MyDR("fax")
            End If

            If IsDBNull(MyDR("endcobrança")) Then
                objEmpresa.EndCobrança = " "
            Else
                objEmpresa.EndCobrança = MyDR("endcobrança")
            End If

            If IsDBNull(MyDR("endentrega")) Then
                objEmpresa.EndEntrega = " "
            Else
                objEmpresa.EndEntrega = MyDR("endentrega")
            End If

            objEmpresa.atualiza_pedido = MyDR("atualiza_pedido")

            If IsDBNull(MyDR("ibge")) Then
                ' ibge is a String field, so the 0 is stored as "0".
                objEmpresa.ibge = 0
            Else
                objEmpresa.ibge = MyDR("ibge")
            End If

            If IsDBNull(MyDR("bairro")) Then
                objEmpresa.bairro = " "
            Else
                objEmpresa.bairro = MyDR("bairro")
            End If

            If IsDBNull(MyDR("bancodedados")) Then
                objEmpresa.BancoDeDados = " "
            Else
                objEmpresa.BancoDeDados = MyDR("bancodedados")
            End If

            If IsDBNull(MyDR("numero")) Then
                objEmpresa.Numero = " "
            Else
                objEmpresa.Numero = MyDR("numero")
            End If


            If IsDBNull(MyDR("regime")) Then
                ' A missing regime falls back to "1".
                objEmpresa.Regime = "1"
            Else
                objEmpresa.Regime = MyDR("regime")
            End If
            Return objEmpresa

    End Function


End Class
End Namespace
