' Looks up one supplier row in the fornecedores table by code, CNPJ or razão social and copies it
' into a Model.Fornecedor. Each public lookup stores its SQL in the shared MySql variable and
' hands it, with its single value, to Consultar. Consultar binds that value, runs the query on the
' shared Conexao and reads at most the first row. AtualizaCampos then reads that row from the
' shared MyDR, so it must run while the reader is still open and positioned on it. A lookup with
' no match yields Nothing, and database errors propagate to the caller.
Imports Produtos.Model
Namespace DAO
Public Class Fornecedor
    ''' <summary>
    ''' Returns the mapped Model.Fornecedor for the matching forn_codigo, or Nothing when no row
    ''' matches; with no As clause the declared return type is Object.
    ''' </summary>
    Public Function ConsultarFornecedorPorCódigo(ByVal Código As Double)
        MySql = "select * from fornecedores  where forn_codigo = ?"
        Return Consultar(MySql, Código)
    End Function
    ''' <summary>
    ''' Compares forn_cgc with an equality test, so the CNPJ must be passed in the same format as it
    ''' is stored, punctuation included.
    ''' </summary>
    Public Function ConsultarProdutoPorCNPJ(ByVal CNPJ As String)
        MySql = "select * from fornecedores  where forn_cgc = ?"
        Return Consultar(MySql, CNPJ)
    End Function
    ''' <summary>
    ''' Compares forn_razao with equality rather than a LIKE pattern, so a partial name finds
    ''' nothing; when several suppliers share the name, only the first row the reader returns is
    ''' mapped.
    ''' </summary>
    Public Function ConsultarProdutoPorNome(ByVal nome As String)
        MySql = "select * from fornecedores  where forn_razao = ?"
        Return Consultar(MySql, nome)
    End Function

    ''' <summary>
    ''' Uses the shared Conexao rather than a new connection, and the Finally block closes MyDR and
    ''' the connection. Because the reader is opened with CloseConnection, closing MyDR also closes
    ''' the connection.
    ''' </summary>
    Private Function Consultar(ByVal sql As String, ByVal valor As Object)
        cmd = New OleDb.OleDbCommand(sql, Conexao)
        ' OleDb binds parameters by position, so the "?" name is only a label. If(valor, "") turns
        ' a Nothing argument into an empty string, so a parameter value is always supplied.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        ' The shared connection may already be open from other code, so it is opened only when it
        ' is closed.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' AtualizaCampos is evaluated before the Finally block closes MyDR, which is why
                ' the mapping happens inside Try rather than after it.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' MyDR is shared, so it can be Nothing or already closed by the time this runs; the
            ' checks keep Close from being called on either.
            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then MyDR.Close()
            If Conexao.State <> ConnectionState.Closed Then Conexao.Close()
        End Try
    End Function
    Private Function AtualizaCampos()
        ' Every nullable text column becomes a single space " " rather than an empty string, so
        ' callers testing for "" will not see missing values as blank.
        Dim Entidade As New Model.Fornecedor
        With Entidade
            ' forn_codigo and forn_razao are read without an IsDBNull check, so a null in either
            ' makes CType throw, and Consultar passes that exception on to the caller.
            .forn_codigo = CType(MyDR("forn_codigo"), Double)
            .forn_razao = CType(MyDR("forn_razao"), String)
            If IsDBNull(MyDR("forn_fantasia")) Then
                .forn_fantasia = " "
            Else
                .forn_fantasia = CType(MyDR("forn_fantasia"), String)
            End If
            If IsDBNull(MyDR("forn_cgc")) Then
                .forn_cgc = " "
            Else
                .forn_cgc = CType(MyDR("forn_cgc"), String)
            End If
            If IsDBNull(MyDR("forn_inscr")) Then
                .forn_inscr = " "
            Else
                .forn_inscr = CType(MyDR("forn_inscr"), String)
            End If
            If IsDBNull(MyDR("forn_inscrM")) Then
                .forn_inscrM = " "
            Else
                .forn_inscrM = CType(MyDR("forn_inscrM"), String)
            End If
            If IsDBNull(MyDR("forn_contato")) Then
                .forn_contato = " "
            Else
                .forn_contato = CType(MyDR("forn_contato"), String)
            End If
            If IsDBNull(MyDR("forn_endereço")) Then
                .forn_endereço = " "
            Else
                .forn_endereço = CType(MyDR("forn_endereço"), String)
            End If
            If IsDBNull(MyDR("forn_bairro")) Then
                .forn_bairro = " "
            Else
                .forn_bairro = CType(MyDR("forn_bairro"), String)
            End If
            If IsDBNull(MyDR("forn_cidade")) Then
                .forn_cidade = " "
            Else
                .forn_cidade = CType(MyDR("forn_cidade"), String)
            End If
            If IsDBNull(MyDR("forn_cep")) Then
                .forn_cep = " "
            Else
                .forn_cep = CType(MyDR("forn_cep"), String)
            End If
            If IsDBNull(MyDR("forn_estado")) Then
                .forn_estado = " "
            Else
                .forn_estado = CType(MyDR("forn_estado"), String)
            End If
            If IsDBNull(MyDR("forn_tel")) Then
                .forn_tel = " "
            Else
                .forn_tel = CType(MyDR("forn_tel"), String)
            End If
            If IsDBNull(MyDR("forn_tel2")) Then
                .forn_tel2 = " "
            Else
                .forn_tel2 = CType(MyDR("forn_tel2"), String)
            End If
            If IsDBNull(MyDR("forn_fax")) Then
                .forn_fax = " "
            Else
                .forn_fax = CType(MyDR("forn_fax"), String)
            End If
            If IsDBNull(MyDR("forn_situação")) Then
                .forn_situação = " "
            Else
                .forn_situação = CType(MyDR("forn_situação"), String)
            End If
            If IsDBNull(MyDR("forn_ramo")) Then
                .forn_ramo = " "
            Else
                .forn_ramo = CType(MyDR("forn_ramo"), String)
            End If
            If IsDBNull(MyDR("forn_datacadastro")) Then
                ' The registration date is the only nullable column set to Nothing instead of " ",
                ' because it is converted to Date rather than String.
                .forn_datacadastro = Nothing
            Else
                .forn_datacadastro = CType(MyDR("forn_datacadastro"), Date)
            End If
            If IsDBNull(MyDR("forn_usuario")) Then
                .forn_usuario = " "
            Else
                .forn_usuario = CType(MyDR("forn_usuario"), String)
            End If
            If IsDBNull(MyDR("forn_usuario")) Then
                .forn_usuario = " "
            Else
                .forn_usuario = CType(MyDR("forn_usuario"), String)
            End If
            If IsDBNull(MyDR("forn_obs")) Then
                .forn_obs = " "
            Else
                .forn_obs = CType(MyDR("forn_obs"), String)
            End If
            If IsDBNull(MyDR("forn_email")) Then
                .forn_email = " "
            Else
                .forn_email = CType(MyDR("forn_email"), String)
            End If
            If IsDBNull(MyDR("forn_página")) Then
                .forn_página = " "
            Else
                .forn_página = CType(MyDR("forn_página"), String)
            End If
            If IsDBNull(MyDR("forn_ramal1")) Then
                .forn_ramal1 = " "
            Else
                .forn_ramal1 = CType(MyDR("forn_ramal1"), String)
            End If
            If IsDBNull(MyDR("forn_ramal2")) Then
                .forn_ramal2 = " "
            Else
                .forn_ramal2 = CType(MyDR("forn_ramal2"), String)
            End If
            If IsDBNull(MyDR("forn_num")) Then
                .forn_num = " "
            Else
                .forn_num = CType(MyDR("forn_num"), String)
            End If
            If IsDBNull(MyDR("forn_complemento")) Then
                .forn_complemento = " "
            Else
                .forn_complemento = CType(MyDR("forn_complemento"), String)
            End If
            If IsDBNull(MyDR("forn_celular")) Then
                .forn_celular = " "
            Else
                .forn_celular = CType(MyDR("forn_celular"), String)
            End If
        End With
        ' The entity is returned fully built while the reader is still on the same row; Consultar
        ' closes the reader afterwards.
        Return Entidade
    End Function
End Class
End Namespace
