' Looks up product records in an OLE DB database and maps each row onto the Produtos model, or
' maps distinct NCM codes onto NCM objects. Each public method puts its SQL text in MySql and
' passes it to one of three private runners, which build a fresh connection and command, open a
' reader into MyDR and let a mapper read the current row. Conexao, cmd, MyDR and MySql are shared
' by every method, so calls on one instance must not overlap, and a mapper is only valid while
' MyDR sits on a row. Single lookups return one model or Nothing, and the list queries return a
' list or Nothing when no row matches.
Imports System.Data.OleDb
Imports Produtos.Model

Namespace DAO
Public Class Produtos


    ''' <summary>
    ''' Finds a product by estoque_codigo through Consultar, so the result is the first matching row
    ''' mapped to a model, or Nothing when no row matches.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(MySql, CódigoProduto)

    End Function
    ''' <summary>
    ''' The match is exact equality, not LIKE, so the whole description must be given. If several
    ''' products share it, only the first row the provider returns is used, and with no ORDER BY
    ''' that row is not fixed.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(MySql, DescriçãoDoProduto)

    End Function

    ''' <summary>
    ''' The barcode lookup works like the code lookup. A barcode shared by two products yields only
    ''' the first row read.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigoBarras(ByVal codbarras As String)
        MySql = "select * from produtos where estoque_codbarras= ?"
        Return Consultar(MySql, codbarras)

    End Function
    Public Function ConsultarProdutoPoReferência(ByVal referência As String)
        MySql = "select * from produtos where estoque_referência= ?"
        Return Consultar(MySql, referência)

    End Function
    ''' <summary>
    ''' Selects each distinct ncm longer than seven characters and skips nulls and empty strings,
    ''' ordered by ncm. It returns a List(Of NCM) rather than a number, or Nothing when no code
    ''' qualifies, so a caller gets the count from the list.
    ''' </summary>
    Public Function ConsultarQuantidadeNCM()
        MySql = "select  distinct ncm  from produtos where ncm  is not  null and ncm <> '' and len(ncm)>7 order by ncm"
        Return ConsultarQuantidadeRegistros(MySql)

    End Function
    ''' <summary>
    ''' Unlike the single lookups, this one returns every product with the given NCM as a list, or
    ''' Nothing when there are none.
    ''' </summary>
    Public Function ConsultarProdutosPorNCM(ByVal ncm As String)
        MySql = "select  * from produtos where ncm=?"
        Return ConsultarProdutosNCM(MySql, ncm)

    End Function


    ''' <summary>
    ''' The SKU and site-code lookups also go through Consultar, so only the first match comes back.
    ''' </summary>
    Public Function ConsultarProdutosPorSKU(ByVal SKU As String)
        MySql = "select  * from produtos where sku=?"
        Return Consultar(MySql, SKU)

    End Function
    Public Function ConsultarProdutosPorCódigoSite(ByVal CódigoSite As String)
        MySql = "select  * from produtos where códigoSite=?"
        Return Consultar(MySql, CódigoSite)

    End Function
    ''' <summary>
    ''' Runs a one-parameter query and maps every row with AtualizaCampos into a list of Produtos
    ''' models.
    ''' </summary>
    Private Function ConsultarProdutosNCM(ByVal mysql As String, ByVal valor As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so the "?" name is only a label and the value fills
        ' the single ? in the SQL. A Nothing value becomes "", so the query compares against empty
        ' text and does not fail on a missing value.
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing MyDR also closes
            ' Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then

                Dim ListProdutos As New List(Of Global.Produtos.Model.Produtos)
                ' Each Read moves MyDR to the next row before AtualizaCampos copies it. Calling
                ' the mapper before the first Read would find no current row.
                Do While MyDR.Read
                    ListProdutos.Add(AtualizaCampos())
                Loop
                Return ListProdutos

            End If
            ' Reached when the reader has no rows. The caller gets Nothing instead of an empty
            ' list and must test for it.
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success, on a rethrown error and after the early Return, so the connection
            ' opened above is not left open in any of these cases.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()

            End If

        End Try

    End Function
    ''' <summary>
    ''' The same flow as ConsultarProdutosNCM, but it takes no parameter and maps each row with
    ''' AtualizaCamposNCM into a List(Of NCM).
    ''' </summary>
    Private Function ConsultarQuantidadeRegistros(ByVal mysql As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then

                Dim ListNCM As New List(Of NCM)
                Do While MyDR.Read
                    ListNCM.Add(AtualizaCamposNCM())
                Loop
                Return ListNCM

            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()

            End If

        End Try

    End Function

    Private Function ConsultarRegistros(ByVal mysql As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then

                Return AtualizaCampos()

            End If

            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Runs a one-parameter query and maps only the first row, which suits lookups by a single key.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read both checks for a row and moves onto it, so AtualizaCampos sees the first row.
            ' Any later rows are never read.
            If MyDR.Read() Then

                Return AtualizaCampos()

            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()

            End If

        End Try

    End Function
    ''' <summary>
    ''' Copies only the ncm column of MyDR's current row into a new NCM object, so the query feeding
    ''' it must return a column named ncm.
    ''' </summary>
    Private Function AtualizaCamposNCM()

        'instanciando o obj model
        Dim _NFeNCM = New NCM()

        _NFeNCM.ncm = MyDR("ncm")
        Return _NFeNCM

    End Function


    ''' <summary>
    ''' Builds one Produtos model from MyDR's current row. Every column read below must be present
    ''' in the result set, which is why the callers use select *. A missing column makes the
    ''' reader's indexer throw, not return a default. Each DBNull becomes a fixed default: " " or ""
    ''' for text, 0 for numbers, False for flags and Nothing for dates.
    ''' </summary>
    Private Function AtualizaCampos()

        'instanciando o obj model
        Dim obj = New Global.Produtos.Model.Produtos

        ' This is the only field read with no DBNull check, so a null code reaches the property as
        ' DBNull.
        obj.estoque_codigo = MyDR("estoque_codigo")

        If IsDBNull(MyDR("estoque_descrição")) Then
            obj.estoque_descrição = " "
        Else
            ' Text is trimmed and then given exactly one trailing space, so "  CABO  " becomes
            ' "CABO ", and a null becomes " ". These fields are therefore never empty strings.
            obj.estoque_descrição = Trim(MyDR("estoque_descrição")) + " "

        End If
        If IsDBNull(MyDR("estoque_referência")) Then
            obj.estoque_referência = " "
        Else
            obj.estoque_referência = Trim(myDR("estoque_referência")) + " "
        End If
        If IsDBNull(myDR("estoque_codbarras")) Then
            obj.estoque_codBarras = " "
        Else
            obj.estoque_codBarras = Trim(myDR("estoque_codbarras")) + " "
        End If
        If IsDBNull(myDR("estoque_descrição2")) Then
            obj.estoque_descrição2 = " "
        Else
            obj.estoque_descrição2 = Trim(myDR("estoque_descrição2")) + " "
        End If
        If IsDBNull(myDR("estoque_descrReduzida")) Then
            obj.estoque_descrReduzida = " "
        Else
            ' The short description is neither trimmed nor padded, unlike the other description
            ' fields.
            obj.estoque_descrReduzida = myDR("estoque_descrReduzida")
        End If
        If IsDBNull(myDR("estoque_avista")) Then
            obj.estoque_avista = 0
        Else
            ' FormatNumber rounds to two decimals and returns text with the current culture's
            ' separators. For example, 19.456 becomes "19.46" under en-US, and the property then
            ' receives that rounded text converted to its own type.
            obj.estoque_avista = FormatNumber(myDR("estoque_avista"), 2)

        End If
        If IsDBNull(myDR("estoque_tabela")) Then
            obj.estoque_tabela = 0
        Else
            obj.estoque_tabela = FormatNumber(myDR("estoque_tabela"), 2)

        End If
        If IsDBNull(myDR("estoque_promocao")) Then
            obj.estoque_promocao = 0
        Else
            obj.estoque_promocao = FormatNumber(myDR("estoque_promocao"), 2)
        End If
        If IsDBNull(myDR("estoque_desconto")) Then
            obj.estoque_desconto = 0
        Else
            obj.estoque_desconto = FormatNumber(myDR("estoque_desconto"), 2)

        End If
        If IsDBNull(myDR("estoque_ultqte")) Then
            obj.estoque_ultqte = 0
        Else
            obj.estoque_ultqte = myDR("estoque_ultqte")

        End If
        ' Date columns fall back to Nothing rather than to a sentinel date.
        If IsDBNull(myDR("estoque_Cadastro")) Then
            obj.estoque_Cadastro = Nothing
        Else
            obj.estoque_Cadastro = myDR("estoque_Cadastro")

        End If
        If IsDBNull(myDR("estoque_icms")) Then
            obj.estoque_icms = 0
        Else
            obj.estoque_icms = myDR("estoque_icms")

        End If
        If IsDBNull(myDR("estoque_margem")) Then
            obj.estoque_margem = 0
        Else
            obj.estoque_margem = FormatNumber(myDR("estoque_margem"), 2)

        End If
        If IsDBNull(myDR("estoque_margem2")) Then
            obj.estoque_margem2 = 0
        Else
            obj.estoque_margem2 = FormatNumber(myDR("estoque_margem2"), 2)

        End If


        If IsDBNull(myDR("estoque_margem3")) Then
            obj.estoque_margem3 = 0
        Else
            obj.estoque_margem3 = FormatNumber(myDR("estoque_margem3"), 2)

        End If

        If IsDBNull(myDR("Percomissao")) Then
            obj.Percomissao = 0
        Else
            obj.Percomissao = FormatNumber(myDR("Percomissao"), 2)

        End If

        If IsDBNull(myDR("estoque_memo")) Then
            obj.estoque_memo = ""
        Else
            obj.estoque_memo = myDR("estoque_memo")

        End If

        If IsDBNull(myDR("estoque_pesoliq")) Then
            obj.estoque_pesoliq = 0
        Else
            ' Net weight keeps four decimals, so 0.123456 becomes "0.1235".
            obj.estoque_pesoliq = FormatNumber(myDR("estoque_pesoliq"), 4)

        End If

        If IsDBNull(myDR("estoque_custoMédio")) Then
            obj.estoque_custoMédio = 0
        Else
            obj.estoque_custoMédio = FormatNumber(myDR("estoque_custoMédio"), 2)

        End If
        If IsDBNull(myDR("entradas")) Then
            obj.entradas = 0
        Else
            obj.entradas = FormatNumber(myDR("entradas"), 2)

        End If

        If IsDBNull(myDR("estoque_anterior")) Then
            obj.Estoque_Anterior = 0
        Else
            obj.Estoque_Anterior = FormatNumber(myDR("estoque_anterior"), 2)

        End If

        If IsDBNull(myDR("saídas")) Then
            obj.Saídas = 0
        Else
            obj.Saídas = FormatNumber(myDR("saídas"), 2)

        End If
        If IsDBNull(myDR("estoque_reserva")) Then
            obj.estoque_reserva = 0
        Else
            obj.estoque_reserva = FormatNumber(myDR("estoque_reserva"), 2)

        End If
        If IsDBNull(myDR("estoque_minimo")) Then
            obj.estoque_minimo = 0
        Else
            obj.estoque_minimo = FormatNumber(myDR("estoque_minimo"), 2)
        End If
        If IsDBNull(myDR("estoque_codfor")) Then
            obj.estoque_codfor = 0
        Else
            obj.estoque_codfor = myDR("estoque_codfor")
        End If
        If IsDBNull(myDR("substmargem")) Then
            obj.SubstMargem = 0
        Else
            ' The null default here is the number 0, but a present value is trimmed text with a
            ' trailing space, so one property can hold either form.
            obj.SubstMargem = Trim(myDR("substmargem")) + " "

        End If
        If IsDBNull(myDR("IcmsSubsttrib")) Then
            obj.IcmsSubsTTrib = 0
        Else
            obj.IcmsSubsTTrib = FormatNumber(myDR("IcmsSubsttrib"), 2)
        End If
        If IsDBNull(myDR("ncm")) Then
            obj.NCM = " "
        Else
            ' NCM is trimmed without the added space, so its text matches the values that
            ' ConsultarProdutosPorNCM compares against.
            obj.NCM = Trim(myDR("ncm"))
        End If

        If IsDBNull(myDR("IcmsBaseCalc")) Then
            obj.IcmsBaseCalc = 0
        Else
            obj.IcmsBaseCalc = FormatNumber(myDR("IcmsBaseCalc"), 2)
        End If
        If IsDBNull(myDR("estoque_figura")) Then
            obj.estoque_figura = " "
        Else
            obj.estoque_figura = myDR("estoque_figura")
        End If

        If IsDBNull(myDR("estoque_ativo")) Then
            obj.estoque_ativo = False
        Else

            ' The flag is True only when the column equals "1". Any other value, such as "0" or
            ' "S", gives False, the same as a null.
            If myDR("estoque_ativo") = "1" Then
                obj.estoque_ativo = True
            Else
                obj.estoque_ativo = False
            End If


        End If

        If IsDBNull(myDR("comissionar")) Then
            obj.comissionar = False
        Else

            If myDR("comissionar") = "1" Then
                obj.comissionar = True
            Else
                obj.comissionar = False
            End If


        End If


        If IsDBNull(myDR("estoque_grade")) Then
            obj.estoque_grade = False
        Else
            If myDR("estoque_grade") = "1" Then
                obj.estoque_grade = True
            Else
                obj.estoque_grade = False

            End If



        End If
        If IsDBNull(myDR("estoque_linha")) Then
            obj.estoque_linha = 0
        Else
            obj.estoque_linha = myDR("estoque_linha")
        End If
        If IsDBNull(myDR("estoque_setor")) Then
            obj.estoque_setor = 0
        Else
            obj.estoque_setor = myDR("estoque_setor")
        End If
        If IsDBNull(myDR("estoque_marca")) Then
            obj.estoque_marca = 0
        Else
            obj.estoque_marca = myDR("estoque_marca")

        End If
        If IsDBNull(myDR("estoque_unidade")) Then
            ' A missing unit defaults to "UN" instead of an empty string.
            obj.estoque_unidade = "UN"
        Else
            obj.estoque_unidade = myDR("estoque_unidade")
        End If


        If IsDBNull(myDR("estoque_local")) Then
            obj.estoque_local = 0
        Else
            obj.estoque_local = myDR("estoque_local")
        End If

        If IsDBNull(myDR("moeda")) Then
            obj.Moeda = 0
        Else
            obj.Moeda = myDR("moeda")
        End If


        If IsDBNull(myDR("TipoProduto")) Then
            obj.TipoProduto = 0
        Else
            obj.TipoProduto = myDR("TipoProduto")

        End If

        If IsDBNull(myDR("estoque_syneza")) Then
            obj.estoque_syneza = 0
        Else
            obj.estoque_syneza = myDR("estoque_syneza")

        End If


        If IsDBNull(myDR("estoque_ultdata")) Then
            obj.estoque_ultdata = Nothing
        Else
            obj.estoque_ultdata = myDR("estoque_ultdata")

        End If

        If IsDBNull(myDR("Pacote")) Then
            obj.Pacote = 0
        Else
            obj.Pacote = myDR("Pacote")

        End If

        If IsDBNull(myDR("comprar")) Then
            obj.comprar = 0
        Else
            obj.comprar = myDR("comprar")

        End If

        If IsDBNull(myDR("tamanho")) Then
            obj.Tamanho = ""
        Else
            obj.Tamanho = myDR("tamanho")

        End If
        If IsDBNull(myDR("cor")) Then
            obj.Cor = ""
        Else
            obj.Cor = myDR("cor")

        End If

        If IsDBNull(myDR("descANP")) Then
            obj.DescANP = ""
        Else
            obj.DescANP = myDR("descANP")

        End If

        ' The If operator evaluates only the branch it picks, so myDR("cfop") is read only when
        ' the column is not null, and DBNull never reaches the property.
        obj.cfop = If(IsDBNull(myDR("cfop")), "", myDR("cfop"))
        obj.estoque_CustoReposição = If(IsDBNull(myDR("estoque_CustoReposição")), 0, myDR("estoque_CustoReposição"))
        ' This default is the string "0", unlike the numeric 0 used by the other numeric fields.
        obj.SubstTributária = If(IsDBNull(myDR("SubstTributária")), "0", myDR("SubstTributária"))
        obj.CodSubstTributária = If(IsDBNull(myDR("CodSubstTributária")), "", myDR("CodSubstTributária"))
        obj.Combustível = If(IsDBNull(myDR("combustível")), "", myDR("combustível"))

        If IsDBNull(myDR("Cubagem")) Then
            obj.Cubagem = 0
        Else
            obj.Cubagem = myDR("Cubagem")

        End If
        If IsDBNull(myDR("Altura")) Then
            obj.Altura = 0
        Else
            obj.Altura = myDR("Altura")

        End If

        If IsDBNull(myDR("Largura")) Then
            obj.Largura = 0
        Else
            obj.Largura = myDR("Largura")

        End If

        If IsDBNull(myDR("Comprimento")) Then
            obj.Comprimento = 0
        Else
            obj.Comprimento = myDR("Comprimento")

        End If

        If IsDBNull(myDR("DesctoMaximo")) Then
            obj.DesctoMaximo = 0
        Else
            obj.DesctoMaximo = myDR("DesctoMaximo")
        End If


        If IsDBNull(myDR("CodBarrasCaixa")) Then
            obj.CodBarrasCaixa = ""
        Else
            obj.CodBarrasCaixa = myDR("CodBarrasCaixa")
        End If

        If IsDBNull(myDR("CodBarrasCaixaQtde")) Then
            ' The box quantity defaults to 1 rather than 0, so a product with no box data counts
            ' as one unit per box.
            obj.CodBarrasCaixaQtde = 1
        Else
            obj.CodBarrasCaixaQtde = myDR("CodBarrasCaixaQtde")
        End If



        If IsDBNull(myDR("cstPis")) Then
            obj.CSTPis = ""
        Else
            obj.CSTPis = myDR("cstPis")

        End If

        If IsDBNull(myDR("cstCofins")) Then
            obj.CSTCofins = ""
        Else
            obj.CSTCofins = myDR("cstCofins")

        End If
        If IsDBNull(myDR("icmsCompra")) Then
            obj.ICMSCompra = 0
        Else
            obj.ICMSCompra = myDR("icmsCompra")

        End If
        If IsDBNull(myDR("estoque_ultcusto")) Then
            obj.estoque_ultcusto = 0
        Else
            obj.estoque_ultcusto = myDR("estoque_ultcusto")

        End If

        If IsDBNull(myDR("SKU")) Then
            obj.SKU = ""
        Else
            obj.SKU = myDR("SKU")
        End If

        If IsDBNull(myDR("CódigoSite")) Then
            obj.CódigoSite = ""
        Else
            obj.CódigoSite = myDR("CódigoSite")
        End If
        If IsDBNull(myDR("Modelo")) Then
            obj.Modelo = ""
        Else
            obj.Modelo = myDR("Modelo")
        End If
        If IsDBNull(myDR("Composição")) Then
            obj.Composição = ""
        Else
            obj.Composição = myDR("Composição")
        End If
        If IsDBNull(myDR("Validade")) Then
            obj.Validade = ""
        Else
            obj.Validade = myDR("Validade")
        End If

        If IsDBNull(myDR("cest")) Then
            obj.cest = ""
        Else
            obj.cest = myDR("cest")
        End If

        If IsDBNull(myDR("tributo")) Then
            obj.tributo = 0
        Else
            obj.tributo = myDR("tributo")
        End If

        If IsDBNull(myDR("tributost")) Then
            obj.tributoST = 0
        Else
            obj.tributoST = myDR("tributost")
        End If

        If IsDBNull(myDR("tipovalidade")) Then
            obj.TipoValidade = False
        Else
            ' The raw column value is assigned with no "1" test, unlike the other flags, so its
            ' conversion to the property depends on the column's stored type.
            obj.TipoValidade = myDR("tipovalidade")
        End If

        If IsDBNull(myDR("validadedias")) Then
            obj.ValidadeDias = ""
        Else
            obj.ValidadeDias = myDR("validadedias")
        End If

        If IsDBNull(myDR("TempoReposição")) Then
            obj.TempoReposição = ""
        Else
            obj.TempoReposição = myDR("TempoReposição")
        End If

        If IsDBNull(myDR("estoque_ultvenda")) Then
            obj.estoque_UltVenda = Nothing
        Else
            obj.estoque_UltVenda = myDR("estoque_ultvenda")

        End If

        If IsDBNull(myDR("sittributária")) Then
            obj.SitTributária = Nothing
        Else
            obj.SitTributária = myDR("sittributária")

        End If
        If IsDBNull(myDR("sittribIpi")) Then
            obj.SitTribIpi = Nothing
        Else
            obj.SitTribIpi = myDR("sittribIpi")

        End If
        If IsDBNull(myDR("PreçoSite")) Then
            obj.PreçoSite = 0
        Else
            obj.PreçoSite = myDR("PreçoSite")

        End If


        ' The model is returned with every property filled. MyDR stays on the same row, so the
        ' caller decides whether to Read again.
        Return obj


    End Function


End Class
End Namespace
