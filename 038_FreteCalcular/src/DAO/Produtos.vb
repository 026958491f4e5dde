' Looks up one product row in the produtos table by code or by description and turns it into a
' Frete_Calcular.Model.Produtos object. The public lookups put a parameterised SQL text in mysql
' and pass it to Consultar. Consultar opens a new OleDb connection, runs the reader and, when a
' row is read, calls AtualizaCampos to copy that row's columns into a fresh model object. The
' methods share the variables mysql, Conexao, cmd and mydr instead of passing them, so
' AtualizaCampos depends on mydr having just been placed on a row. No match yields Nothing, and
' database errors are thrown on to the caller.
Imports Frete_Calcular.Model
Imports System.Data.OleDb

Namespace DAO
Public Class Produtos

    ''' <summary>
    ''' Matches estoque_codigo exactly against the given text. It returns the filled model object,
    ''' or Nothing when no row matches, so callers must check for Nothing before reading fields.
    ''' With no As clause the result is typed Object.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        mysql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(mysql, CódigoProduto)
    End Function
    ''' <summary>
    ''' The description must equal the stored estoque_descrição exactly; the query does no partial
    ''' or LIKE matching. If several products share a description, only the first row the reader
    ''' returns is used. The query has no ORDER BY, so the database decides which row that is.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        mysql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(mysql, DescriçãoDoProduto)
    End Function
    ''' <summary>
    ''' Takes a complete SQL text with no parameters. It returns Nothing when the query yields no
    ''' rows, and otherwise returns what AtualizaCampos builds from mydr.
    ''' </summary>
    Private Function ConsultarRegistros(mysql As String)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing mydr would
            ' also close Conexao.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.HasRows Then
                Return AtualizaCampos()

            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally

            ' Return AtualizaCampos() is fully evaluated before this Finally runs, so every column
            ' is read while the connection is still open. Closing the connection here then ends
            ' the reader.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Shared by both public lookups. It binds a single value to the one ? placeholder, reads at
    ''' most one row and maps it with AtualizaCampos.
    ''' </summary>
    Private Function Consultar(mysql As String, valor As String)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so the "?" name only labels the parameter. A Nothing
        ' argument becomes an empty string, so the query then looks for rows whose column equals
        ' "" and does not send a null parameter.
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read is called only once, so any further matching rows are ignored.
            If mydr.Read Then
                Return AtualizaCampos()

            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Builds the model object from the row mydr is currently on. Each column named here must be in
    ''' the select * result, or mydr.Item throws. For each column, DBNull becomes a default and any
    ''' other value is copied. Text fields are mostly trimmed with one space appended, and numeric
    ''' fields mostly go through FormatNumber with two decimals.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim objprodutos As New Frete_Calcular.Model.Produtos
        objprodutos.estoque_codigo = mydr.Item("estoque_codigo")
        ' A null description becomes " ". Otherwise the text is trimmed and a single space is
        ' added, so "  Parafuso  " becomes "Parafuso ".
        If IsDBNull(mydr.Item("estoque_descrição")) Then
            objprodutos.estoque_descrição = " "
        Else
            objprodutos.estoque_descrição = Trim(mydr.Item("estoque_descrição")) & " "
        End If
        If IsDBNull(mydr.Item("estoque_referência")) Then
            objprodutos.estoque_referência = " "
        Else
            objprodutos.estoque_referência = Trim(mydr.Item("estoque_referência")) & " "
        End If
        If IsDBNull(mydr.Item("estoque_codbarras")) Then
            objprodutos.estoque_CodBarras = " "
        Else
            objprodutos.estoque_CodBarras = Trim(mydr.Item("estoque_codbarras")) & " "
        End If
        If IsDBNull(mydr.Item("estoque_descrição2")) Then
            objprodutos.estoque_descrição2 = " "
        Else
            objprodutos.estoque_descrição2 = Trim(mydr.Item("estoque_descrição2")) & " "
        End If
        ' Unlike the other text columns above, the reduced description is copied as stored, with
        ' no Trim and no trailing space.
        If IsDBNull(mydr.Item("estoque_descrReduzida")) Then
            objprodutos.estoque_DescrReduzida = " "
        Else
            objprodutos.estoque_DescrReduzida = mydr.Item("estoque_descrReduzida")
        End If
        ' FormatNumber rounds to two decimals and returns a string in the current culture's
        ' format. For example, 12.345 becomes "12.35", and 1234.5 becomes "1,234.50" under en-US.
        ' That string is what gets assigned to the property.
        If IsDBNull(mydr.Item("estoque_avista")) Then
            objprodutos.estoque_avista = 0.00
        Else
            objprodutos.estoque_avista = FormatNumber(mydr.Item("estoque_avista"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_tabela")) Then
            objprodutos.estoque_tabela = 0.00
        Else
            objprodutos.estoque_tabela = FormatNumber(mydr.Item("estoque_tabela"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_promocao")) Then
            objprodutos.estoque_promocao = 0.00
        Else
            objprodutos.estoque_promocao = FormatNumber(mydr.Item("estoque_promocao"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_desconto")) Then
            objprodutos.estoque_desconto = 0.00
        Else
            objprodutos.estoque_desconto = FormatNumber(mydr.Item("estoque_desconto"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_ultqte")) Then
            objprodutos.estoque_ultqte = 0
        Else
            objprodutos.estoque_ultqte = mydr.Item("estoque_ultqte")
        End If
        ' A null date becomes Nothing, the default value for a date.
        If IsDBNull(mydr.Item("estoque_Cadastro")) Then
            objprodutos.estoque_Cadastro = Nothing
        Else
            objprodutos.estoque_Cadastro = mydr.Item("estoque_Cadastro")
        End If
        If IsDBNull(mydr.Item("estoque_icms")) Then
            objprodutos.estoque_icms = 0
        Else
            objprodutos.estoque_icms = mydr.Item("estoque_icms")
        End If

        If IsDBNull(mydr.Item("estoque_margem")) Then
            objprodutos.estoque_margem = 0.00
        Else
            objprodutos.estoque_margem = FormatNumber(mydr.Item("estoque_margem"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_margem2")) Then
            objprodutos.estoque_margem2 = 0.00
        Else
            objprodutos.estoque_margem2 = FormatNumber(mydr.Item("estoque_margem2"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_margem3")) Then
            objprodutos.estoque_margem3 = 0.00
        Else
            objprodutos.estoque_margem3 = FormatNumber(mydr.Item("estoque_margem3"), 2)
        End If
        If IsDBNull(mydr.Item("Percomissao")) Then
            objprodutos.Percomissao = 0.00
        Else
            objprodutos.Percomissao = FormatNumber(mydr.Item("Percomissao"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_memo")) Then
            objprodutos.estoque_memo = ""
        Else
            objprodutos.estoque_memo = mydr.Item("estoque_memo")
        End If
        If IsDBNull(mydr.Item("estoque_pesoliq")) Then
            objprodutos.estoque_pesoliq = 0.00
        Else
            objprodutos.estoque_pesoliq = FormatNumber(mydr.Item("estoque_pesoliq"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_custoMédio")) Then
            objprodutos.estoque_custoMédio = 0.00
        Else
            objprodutos.estoque_custoMédio = FormatNumber(mydr.Item("estoque_custoMédio"), 2)
        End If
        If IsDBNull(mydr.Item("entradas")) Then
            objprodutos.entradas = 0.00
        Else
            objprodutos.entradas = FormatNumber(mydr.Item("entradas"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_anterior")) Then
            objprodutos.Estoque_Anterior = 0.00
        Else
            objprodutos.Estoque_Anterior = FormatNumber(mydr.Item("estoque_anterior"), 2)
        End If
        If IsDBNull(mydr.Item("saídas")) Then
            objprodutos.Saídas = 0.00
        Else
            objprodutos.Saídas = FormatNumber(mydr.Item("saídas"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_reserva")) Then
            objprodutos.estoque_reserva = 0.00
        Else
            objprodutos.estoque_reserva = FormatNumber(mydr.Item("estoque_reserva"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_minimo")) Then
            objprodutos.estoque_minimo = 0.00
        Else
            objprodutos.estoque_minimo = FormatNumber(mydr.Item("estoque_minimo"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_codfor")) Then
            objprodutos.estoque_codfor = 0
        Else
            objprodutos.estoque_codfor = mydr.Item("estoque_codfor")
        End If
        ' A null substmargem gives the number 0. A non-null value is handled like the text
        ' columns, trimmed with a space added, so "  5 " becomes "5 ".
        If IsDBNull(mydr.Item("substmargem")) Then
            objprodutos.SubstMargem = 0
        Else
            objprodutos.SubstMargem = Trim(mydr.Item("substmargem")) & " "
        End If

        If IsDBNull(mydr.Item("IcmsSubsttrib")) Then
            objprodutos.IcmsSubsTTrib = 0.00
        Else
            objprodutos.IcmsSubsTTrib = FormatNumber(mydr.Item("IcmsSubsttrib"), 2)
        End If
        ' NCM is trimmed but gets no trailing space, so "  1234 " becomes "1234". A null NCM still
        ' becomes " ".
        If IsDBNull(mydr.Item("ncm")) Then
            objprodutos.NCM = " "
        Else
            objprodutos.NCM = Trim(mydr.Item("ncm"))
        End If
        If IsDBNull(mydr.Item("IcmsBaseCalc")) Then
            objprodutos.IcmsBaseCalc = 0.00
        Else
            objprodutos.IcmsBaseCalc = FormatNumber(mydr.Item("IcmsBaseCalc"), 2)
        End If
        If IsDBNull(mydr.Item("estoque_figura")) Then
            objprodutos.estoque_figura = " "
        Else
            objprodutos.estoque_figura = mydr.Item("estoque_figura")
        End If
        ' AndAlso short-circuits, so a DBNull value is never compared with "1". The flag is True
        ' only when the column equals "1", and null or any other value gives False.
        If Not IsDBNull(mydr.Item("estoque_ativo")) AndAlso mydr.Item("estoque_ativo") = "1" Then
            objprodutos.estoque_ativo = True
        Else
            objprodutos.estoque_ativo = False
        End If

        ' Follows the same rule as estoque_ativo: comissionar is True only for a value of "1".
        If Not IsDBNull(mydr.Item("comissionar")) AndAlso mydr.Item("comissionar") = "1" Then
            objprodutos.comissionar = True
        Else
            objprodutos.comissionar = False
        End If
        If IsDBNull(mydr.Item("estoque_linha")) Then
            objprodutos.estoque_linha = 0
        Else
            objprodutos.estoque_linha = mydr.Item("estoque_linha")
        End If
        If IsDBNull(mydr.Item("estoque_setor")) Then
            objprodutos.estoque_setor = 0
        Else
            objprodutos.estoque_setor = mydr.Item("estoque_setor")
        End If
        If IsDBNull(mydr.Item("estoque_marca")) Then
            objprodutos.estoque_marca = 0
        Else
            objprodutos.estoque_marca = mydr.Item("estoque_marca")
        End If
        ' A null unit defaults to "UN" and is not left blank.
        If IsDBNull(mydr.Item("estoque_unidade")) Then
            objprodutos.estoque_unidade = "UN"
        Else
            objprodutos.estoque_unidade = mydr.Item("estoque_unidade")
        End If
        If IsDBNull(mydr.Item("estoque_local")) Then
            objprodutos.estoque_local = 0
        Else
            objprodutos.estoque_local = mydr.Item("estoque_local")
        End If
        If IsDBNull(mydr.Item("moeda")) Then
            objprodutos.Moeda = 0.00
        Else
            objprodutos.Moeda = mydr.Item("moeda")
        End If
        If IsDBNull(mydr.Item("TipoProduto")) Then
            objprodutos.TipoProduto = 0
        Else
            objprodutos.TipoProduto = mydr.Item("TipoProduto")
        End If
        If IsDBNull(mydr.Item("estoque_syneza")) Then
            objprodutos.estoque_syneza = 0
        Else
            objprodutos.estoque_syneza = mydr.Item("estoque_syneza")
        End If
        If IsDBNull(mydr.Item("estoque_ultdata")) Then
            objprodutos.estoque_ultdata = Nothing
        Else
            objprodutos.estoque_ultdata = mydr.Item("estoque_ultdata")
        End If

        If IsDBNull(mydr.Item("Pacote")) Then
            objprodutos.Pacote = 0
        Else
            objprodutos.Pacote = mydr.Item("Pacote")
        End If
        If IsDBNull(mydr.Item("comprar")) Then
            objprodutos.comprar = 0.00
        Else
            objprodutos.comprar = mydr.Item("comprar")
        End If
        If IsDBNull(mydr.Item("tamanho")) Then
            objprodutos.Tamanho = ""
        Else
            objprodutos.Tamanho = mydr.Item("tamanho")
        End If
        If IsDBNull(mydr.Item("cor")) Then
            objprodutos.Cor = ""
        Else
            objprodutos.Cor = mydr.Item("cor")
        End If
        If IsDBNull(mydr.Item("descANP")) Then
            objprodutos.DescANP = ""
        Else
            objprodutos.DescANP = mydr.Item("descANP")
        End If

        If IsDBNull(mydr.Item("Cubagem")) Then
            objprodutos.Cubagem = 0.00
        Else
            objprodutos.Cubagem = mydr.Item("Cubagem")
        End If
        If IsDBNull(mydr.Item("Altura")) Then
            objprodutos.Altura = 0.00
        Else
            objprodutos.Altura = mydr.Item("Altura")
        End If
        If IsDBNull(mydr.Item("Largura")) Then
            objprodutos.Largura = 0.00
        Else
            objprodutos.Largura = mydr.Item("Largura")
        End If
        If IsDBNull(mydr.Item("Comprimento")) Then
            objprodutos.Comprimento = 0.00
        Else
            objprodutos.Comprimento = mydr.Item("Comprimento")
        End If
        If IsDBNull(mydr.Item("DesctoMaximo")) Then
            objprodutos.DesctoMaximo = 0.00
        Else
            objprodutos.DesctoMaximo = mydr.Item("DesctoMaximo")
        End If
        If IsDBNull(mydr.Item("CodBarrasCaixa")) Then
            objprodutos.CodBarrasCaixa = ""
        Else
            objprodutos.CodBarrasCaixa = mydr.Item("CodBarrasCaixa")
        End If
        ' Defaults to 1 when null, unlike the other numeric columns, which default to 0.
        If IsDBNull(mydr.Item("CodBarrasCaixaQtde")) Then
            objprodutos.CodBarrasCaixaQtde = 1
        Else
            objprodutos.CodBarrasCaixaQtde = mydr.Item("CodBarrasCaixaQtde")
        End If
        If IsDBNull(mydr.Item("cstPis")) Then
            objprodutos.CSTPis = ""
        Else
            objprodutos.CSTPis = mydr.Item("cstPis")
        End If
        If IsDBNull(mydr.Item("cstCofins")) Then
            objprodutos.CSTCofins = ""
        Else
            objprodutos.CSTCofins = mydr.Item("cstCofins")
        End If
        If IsDBNull(mydr.Item("icmsCompra")) Then
            objprodutos.ICMSCompra = 0.00
        Else
            objprodutos.ICMSCompra = mydr.Item("icmsCompra")
        End If
        ' The object is returned without closing mydr. The caller's Finally then closes the
        ' connection.
        Return objprodutos
    End Function


End Class
End Namespace
