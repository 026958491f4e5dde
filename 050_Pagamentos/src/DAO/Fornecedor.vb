' Fetches one supplier from the fornecedores table by numeric code or by CNPJ and maps it into a
' Model.Fornecedor. The public lookups store their SQL in the shared MySql variable and pass it to
' Consultar. Consultar executes it on the shared Conexao through the shared cmd and MyDR, and
' AtualizaCampos then copies the reader's current row into a new model. AtualizaCampos depends on
' MyDR already being positioned on a row that has been read, and Consultar guarantees this. No
' match gives Nothing, and NULL columns other than the code and the name come back as a single
' space.
Imports System.Data
Imports System.Data.OleDb
Imports Pagamentos.Model

Namespace DAO
''' <summary>
''' Lookups share one command and one reader, so a second lookup started before the first finishes
''' would replace cmd and MyDR.
''' </summary>
Public Class Fornecedor

    ''' <summary>
    ''' The Double is concatenated into the SQL, for example Código 42 gives "... where forn_codigo
    ''' = 42". The result is a Model.Fornecedor typed as Object, or Nothing.
    ''' </summary>
    Public Function ConsultarFornecedorPorCódigo(ByVal Código As Double)
        MySql = "select * from fornecedores  where forn_codigo = " & Código
        Return Consultar(MySql)
    End Function

    ''' <summary>
    ''' Looks up suppliers, not products, matching forn_cgc exactly against the bound value.
    ''' </summary>
    Public Function ConsultarProdutoPorCNPJ(ByVal CNPJ As String)
        MySql = "select * from fornecedores  where forn_cgc = ?"
        ' Coalescing Nothing to "" ensures Consultar always adds a parameter for the ? marker in
        ' this query.
        Return Consultar(MySql, If(CNPJ, ""))
    End Function

    ''' <summary>
    ''' Because names are case-insensitive, MySql here means the mysql parameter. Callers pass cnpj
    ''' only when their SQL contains a ? marker.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, Optional ByVal cnpj As String = Nothing)

        cmd = New OleDbCommand(MySql, Conexao)
        If cnpj IsNot Nothing Then
            ' The OLE DB provider matches parameters by position, so the name is only a label and
            ' this value fills the single ?.
            cmd.Parameters.AddWithValue("@forn_cgc", cnpj)
        End If

        ' A closed connection is opened here; if it is already open, it is used as it is.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try

            ' With CloseConnection, closing MyDR is what closes Conexao, and this method returns
            ' without closing the reader.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first returned row is mapped; any further matching rows are left unread.
            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Errors from execution or reading propagate to the caller, and the reader is left as
            ' it was.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Every field is read by column name from the reader's current row, so the table must contain
    ''' each of these columns.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim retorno As New Model.Fornecedor

        ' The code and the name are assigned directly, with no DBNull handling.
        retorno.forn_codigo = MyDR("forn_codigo")
        retorno.forn_razao = MyDR("forn_razao")
        ' Every other column maps DBNull to " ". For example, a NULL forn_email becomes " ", which
        ' callers must treat as "no value".
        If IsDBNull(MyDR("forn_fantasia")) Then
            retorno.forn_fantasia = " "
        Else
            retorno.forn_fantasia = MyDR("forn_fantasia")
        End If
        If IsDBNull(MyDR("forn_cgc")) = True Then
            retorno.forn_cgc = " "
        Else
            retorno.forn_cgc = MyDR("forn_cgc")
        End If
        If IsDBNull(MyDR("forn_inscr")) = True Then
            retorno.forn_inscr = " "
        Else
            retorno.forn_inscr = MyDR("forn_inscr")
        End If
        If IsDBNull(MyDR("forn_inscrM")) = True Then
            retorno.forn_inscrM = " "
        Else
            retorno.forn_inscrM = MyDR("forn_inscrM")
        End If
        If IsDBNull(MyDR("forn_contato")) = True Then
            retorno.forn_contato = " "
        Else
            retorno.forn_contato = MyDR("forn_contato")
        End If
        If IsDBNull(MyDR("forn_endereço")) = True Then
            retorno.forn_endereço = " "
        Else
            retorno.forn_endereço = MyDR("forn_endereço")
        End If
        If IsDBNull(MyDR("forn_bairro")) = True Then
            retorno.forn_bairro = " "
        Else
            retorno.forn_bairro = MyDR("forn_bairro")
        End If
        If IsDBNull(MyDR("forn_cidade")) = True Then
            retorno.forn_cidade = " "
        Else
            retorno.forn_cidade = MyDR("forn_cidade")
        End If
        If IsDBNull(MyDR("forn_cep")) = True Then
            retorno.forn_cep = " "
        Else
            retorno.forn_cep = MyDR("forn_cep")
        End If
        If IsDBNull(MyDR("forn_estado")) = True Then
            retorno.forn_estado = " "
        Else
            retorno.forn_estado = MyDR("forn_estado")
        End If
        If IsDBNull(MyDR("forn_tel")) = True Then
            retorno.forn_tel = " "
        Else
            retorno.forn_tel = MyDR("forn_tel")
        End If
        If IsDBNull(MyDR("forn_tel2")) = True Then
            retorno.forn_tel2 = " "
        Else
            retorno.forn_tel2 = MyDR("forn_tel2")
        End If
        If IsDBNull(MyDR("forn_fax")) = True Then
            retorno.forn_fax = " "
        Else
            retorno.forn_fax = MyDR("forn_fax")
        End If
        If IsDBNull(MyDR("forn_situação")) = True Then
            retorno.forn_situação = " "
        Else
            retorno.forn_situação = MyDR("forn_situação")
        End If
        If IsDBNull(MyDR("forn_ramo")) = True Then
            retorno.forn_ramo = " "
        Else
            retorno.forn_ramo = MyDR("forn_ramo")
        End If
        If IsDBNull(MyDR("forn_datacadastro")) = True Then
            retorno.forn_datacadastro = " "
        Else
            retorno.forn_datacadastro = MyDR("forn_datacadastro")
        End If
        If IsDBNull(MyDR("forn_usuario")) = True Then
            retorno.forn_usuario = " "
        Else
            retorno.forn_usuario = MyDR("forn_usuario")
        End If
        If IsDBNull(MyDR("forn_usuario")) = True Then
            retorno.forn_usuario = " "
        Else
            retorno.forn_usuario = MyDR("forn_usuario")
        End If
        If IsDBNull(MyDR("forn_obs")) = True Then
            retorno.forn_obs = " "
        Else
            retorno.forn_obs = MyDR("forn_obs")
        End If
        If IsDBNull(MyDR("forn_email")) = True Then
            retorno.forn_email = " "
        Else
            retorno.forn_email = MyDR("forn_email")
        End If
        If IsDBNull(MyDR("forn_página")) = True Then
            retorno.forn_página = " "
        Else
            retorno.forn_página = MyDR("forn_página")
        End If
        If IsDBNull(MyDR("forn_ramal1")) = True Then
            retorno.forn_ramal1 = " "
        Else
            retorno.forn_ramal1 = MyDR("forn_ramal1")
        End If
        If IsDBNull(MyDR("forn_ramal2")) = True Then
            retorno.forn_ramal2 = " "
        Else
            retorno.forn_ramal2 = MyDR("forn_ramal2")
        End If
        If IsDBNull(MyDR("forn_num")) = True Then
            retorno.forn_num = " "
        Else
            retorno.forn_num = MyDR("forn_num")
        End If
        If IsDBNull(MyDR("forn_complemento")) = True Then
            retorno.forn_complemento = " "
        Else
            retorno.forn_complemento = MyDR("forn_complemento")
        End If
        If IsDBNull(MyDR("forn_celular")) = True Then
            retorno.forn_celular = " "
        Else
            retorno.forn_celular = MyDR("forn_celular")
        End If

        ' The filled model goes back to Consultar as the lookup result.
        Return retorno

    End Function

End Class
End Namespace
