' Looks up one supplier in the fornecedores table, by code or by forn_cgc, and maps the row into a
' Model.Fornecedor. Both lookups go through Consultar, which reuses the connection already held in
' Conexao and opens it if closed. It reads the first row into MyDR and has AtualizaCampos copy it.
' Unlike the Empresa and Endereços classes, errors are rethrown to the caller instead of shown in
' a message box, so Nothing means only that no row matched.
Namespace DAO
Public Class Fornecedor

    ''' <summary>
    ''' The code is concatenated into the SQL text instead of bound, so Consultar gets no
    ''' parameters; Código = 15 gives "select * from fornecedores  where forn_codigo = 15".
    ''' </summary>
    Public Function ConsultarFornecedorPorCódigo(ByVal Código As Double)
        mysql = "select * from fornecedores  where forn_codigo = " & Código
        Return Consultar(mysql)
    End Function

    ''' <summary>
    ''' Searches fornecedores by an exact match on forn_cgc; a Nothing CNPJ is sent as "".
    ''' </summary>
    Public Function ConsultarProdutoPorCNPJ(ByVal CNPJ As String)
        mysql = "select * from fornecedores  where forn_cgc = ?"
        Return Consultar(mysql, If(CNPJ, ""))
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        ' Conexao is not created here, so it must already hold a connection object before the
        ' first call; Endereços.Consultar is one place that assigns it.
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        ' Opening only when Closed lets the call reuse a connection that is already open.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            ' CloseConnection means closing the reader in Finally also closes Conexao, so the
            ' connection ends up closed after every call even if it was open on entry.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            ' Closes Conexao directly as well, which covers the path where ExecuteReader threw and
            ' no new reader exists.
            If Conexao.State <> ConnectionState.Closed Then Conexao.Close()
        End Try

    End Function
    ''' <summary>
    ''' Must run while MyDR sits on a row. Null columns default to a single space " " rather than
    ''' "", so a missing value does not compare equal to an empty string.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim objFornecedor As Model.Fornecedor
        objFornecedor = New Model.Fornecedor()

        ' forn_codigo is converted with CDbl and forn_razao copied without a DBNull check; the
        ' remaining columns are all checked.
        objFornecedor.forn_codigo = CDbl(MyDR("forn_codigo"))
        objFornecedor.forn_razao = MyDR("forn_razao")

        If IsDBNull(MyDR("forn_fantasia")) Then
            objFornecedor.forn_fantasia = " "
        Else
            objFornecedor.forn_fantasia = MyDR("forn_fantasia")
        End If

        If IsDBNull(MyDR("forn_cgc")) Then
            objFornecedor.forn_cgc = " "
        Else
            objFornecedor.forn_cgc = MyDR("forn_cgc")
        End If

        If IsDBNull(MyDR("forn_inscr")) Then
            objFornecedor.forn_inscr = " "
        Else
            objFornecedor.forn_inscr = MyDR("forn_inscr")
        End If

        If IsDBNull(MyDR("forn_inscrM")) Then
            objFornecedor.forn_inscrM = " "
        Else
            objFornecedor.forn_inscrM = MyDR("forn_inscrM")
        End If

        If IsDBNull(MyDR("forn_contato")) Then
            objFornecedor.forn_contato = " "
        Else
            objFornecedor.forn_contato = MyDR("forn_contato")
        End If

        If IsDBNull(MyDR("forn_endereço")) Then
            objFornecedor.forn_endereço = " "
        Else
            objFornecedor.forn_endereço = MyDR("forn_endereço")
        End If

        If IsDBNull(MyDR("forn_bairro")) Then
            objFornecedor.forn_bairro = " "
        Else
            objFornecedor.forn_bairro = MyDR("forn_bairro")
        End If

        If IsDBNull(MyDR("forn_cidade")) Then
            objFornecedor.forn_cidade = " "
        Else
            objFornecedor.forn_cidade = MyDR("forn_cidade")
        End If

        If IsDBNull(MyDR("forn_cep")) Then
            objFornecedor.forn_cep = " "
        Else
            objFornecedor.forn_cep = MyDR("forn_cep")
        End If

        If IsDBNull(MyDR("forn_estado")) Then
            objFornecedor.forn_estado = " "
        Else
            objFornecedor.forn_estado = MyDR("forn_estado")
        End If

        If IsDBNull(MyDR("forn_tel")) Then
            objFornecedor.forn_tel = " "
        Else
            objFornecedor.forn_tel = MyDR("forn_tel")
        End If

        If IsDBNull(MyDR("forn_tel2")) Then
            objFornecedor.forn_tel2 = " "
        Else
            objFornecedor.forn_tel2 = MyDR("forn_tel2")
        End If

        If IsDBNull(MyDR("forn_fax")) Then
            objFornecedor.forn_fax = " "
        Else
            objFornecedor.forn_fax = MyDR("forn_fax")
        End If

        If IsDBNull(MyDR("forn_situação")) Then
            objFornecedor.forn_situação = " "
        Else
            objFornecedor.forn_situação = MyDR("forn_situação")
        End If

        If IsDBNull(MyDR("forn_ramo")) Then
            objFornecedor.forn_ramo = " "
        Else
            objFornecedor.forn_ramo = MyDR("forn_ramo")
        End If

        ' A null registration date also falls back to the text " ", not to a date value.
        If IsDBNull(MyDR("forn_datacadastro")) Then
            objFornecedor.forn_datacadastro = " "
        Else
            objFornecedor.forn_datacadastro = MyDR("forn_datacadastro")
        End If

        If IsDBNull(MyDR("forn_usuario")) Then
            objFornecedor.forn_usuario = " "
        Else
            objFornecedor.forn_usuario = MyDR("forn_usuario")
        End If

        If IsDBNull(MyDR("forn_usuario")) Then
            objFornecedor.forn_usuario = " "
        Else
            objFornecedor.forn_usuario = MyDR("forn_usuario")
        End If

        If IsDBNull(MyDR("forn_obs")) Then
            objFornecedor.forn_obs = " "
        Else
            objFornecedor.forn_obs = MyDR("forn_obs")
        End If

        If IsDBNull(MyDR("forn_email")) Then
            objFornecedor.forn_email = " "
        Else
            objFornecedor.forn_email = MyDR("forn_email")
        End If

        If IsDBNull(MyDR("forn_página")) Then
            objFornecedor.forn_página = " "
        Else
            objFornecedor.forn_página = MyDR("forn_página")
        End If

        If IsDBNull(MyDR("forn_ramal1")) Then
            objFornecedor.forn_ramal1 = " "
        Else
            objFornecedor.forn_ramal1 = MyDR("forn_ramal1")
        End If

        If IsDBNull(MyDR("forn_ramal2")) Then
            objFornecedor.forn_ramal2 = " "
        Else
            objFornecedor.forn_ramal2 = MyDR("forn_ramal2")
        End If

        If IsDBNull(MyDR("forn_num")) Then
            objFornecedor.forn_num = " "
        Else
            objFornecedor.forn_num = MyDR("forn_num")
        End If

        If IsDBNull(MyDR("forn_complemento")) Then
            objFornecedor.forn_complemento = " "

        Else
            objFornecedor.forn_complemento = MyDR("forn_complemento")
        End If

        If IsDBNull(MyDR("forn_celular")) Then
            objFornecedor.forn_celular = " "

        Else
            objFornecedor.forn_celular = MyDR("forn_celular")
        End If


        Return objFornecedor

    End Function


End Class
End Namespace
