' Looks up a single product row in the produtos table by code, description or barcode and maps it
' into a Model.Produtos object. Each public lookup puts its query text in the shared MySql and
' passes it to Consultar. Consultar binds the search value as an OleDb parameter on the shared
' Conexao, opens a reader into the shared MyDR and, when a row exists, calls AtualizaCampos.
' AtualizaCampos copies the current row column by column, replacing database nulls with defaults
' and formatting prices by the configured decimal count and database type. Each call overwrites
' cmd and MyDR, so one lookup must finish before another starts.
Imports NotaFiscalEntrada.Model
Namespace DAO
Public Class Produtos

    ''' <summary>
    ''' Matches estoque_codigo exactly against the given text and returns the mapped product, or
    ''' Nothing when no row matches.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)

        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(Mysql, CódigoProduto)

    End Function
    ''' <summary>
    ''' Matches the whole description exactly, since the query uses equality and not LIKE. When
    ''' several products share a description, only the first row the reader returns is mapped.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)

        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(Mysql, DescriçãoDoProduto)

    End Function
    ''' <summary>
    ''' Barcode lookup through the same Consultar path. A row whose estoque_codbarras is null can
    ''' never match here.
    ''' </summary>
    Public Function ConsultarProdutoPorCodBarras(ByVal códigoBarras As String)

        MySql = "select * from produtos where estoque_codbarras= ?"
        Return Consultar(MySql, códigoBarras)

    End Function
    ''' <summary>
    ''' Returns a Model.Produtos built from the first result row, or Nothing when the query finds no
    ''' rows. Exceptions from opening or executing propagate to the caller.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)

        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OleDb matches "?" placeholders by position, not by the "@valor" name, so each query must
        ' have exactly one placeholder. A Nothing value is sent as an empty string, which matches
        ' only rows storing an empty string.
        Dim parametro As New OleDb.OleDbParameter("@valor", If(valor, ""))
        cmd.Parameters.Add(parametro)
        ' The connection is opened only when its state is Closed. It is left open afterwards for
        ' later lookups on the same Conexao.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            ' AtualizaCampos reads the current row from MyDR, so it must run while this reader is
            ' still open. Closing it leaves the shared Conexao open for the callers.
            MyDR = cmd.ExecuteReader()
            ' Only one Read is done, so rows after the first are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            End If
            ' Reached when the query returned no rows. Callers must handle Nothing before using
            ' the product.
            Return Nothing
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs after either Return above, so the reader is closed even when a product object
            ' is handed back.
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try

    End Function
    ''' <summary>
    ''' Builds a product from the row MyDR currently points at. Null text columns become " " or "",
    ''' null numbers become 0, and null dates become Date.MinValue. Many numeric columns pass
    ''' through FormatNumber, which yields a culture-formatted string before assignment to the
    ''' model.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim pro As New Model.Produtos
        Try
            pro.estoque_codigo = MyDR("estoque_codigo")
            pro.estoque_descrição = MyDR("estoque_descrição")
            ' Some text fields default to a single space rather than an empty string. Code that
            ' tests these fields for emptiness has to account for that.
            If IsDBNull(MyDR("estoque_referência")) Then
                pro.estoque_referência = " "
            Else
                pro.estoque_referência = MyDR("estoque_referência")
            End If

            If IsDBNull(MyDR("estoque_codbarras")) Then
                pro.estoque_CodBarras = " "
            Else
                pro.estoque_CodBarras = MyDR("estoque_codbarras")
            End If
            If IsDBNull(MyDR("estoque_descrição2")) Then
                pro.estoque_descrição2 = " "
            Else
                ' The value is trimmed and then given one trailing space, so "  AB  " becomes "AB
                ' ".
                pro.estoque_descrição2 = Trim(MyDR("estoque_descrição2")) & " "
            End If
            If IsDBNull(MyDR("estoque_descrReduzida")) Then
                pro.estoque_DescrReduzida = " "
            Else
                pro.estoque_DescrReduzida = MyDR("estoque_descrReduzida")
            End If

            ' Val turns the DecimalValor setting into a number. A setting of "3" uses three
            ' decimals for the three prices below, while an empty or non-numeric setting gives 0
            ' and falls back to the fixed two decimals further down.
            If Val(Fu_le_Meuini("Sistema", "DecimalValor", 10)) > 0 Then
                If IsDBNull(MyDR("estoque_avista")) Then
                    pro.estoque_avista = 0.0
                Else
                    If TipoBcoDados = "SQL" Then
                        ' For SQL, digit grouping is turned off and the dot is replaced by a
                        ' comma. With DecimalValor 2, a price of 1234.5 becomes "1234.50" and then
                        ' "1234,50".
                        pro.estoque_avista = FormatNumber(MyDR("estoque_avista"), Fu_le_Meuini("Sistema", "DecimalValor", 10), , , TriState.False).Replace(".", ",")
                    Else
                        ' Other database types keep FormatNumber's default grouping and separators
                        ' from the current culture.
                        pro.estoque_avista = FormatNumber(MyDR("estoque_avista"), Fu_le_Meuini("Sistema", "DecimalValor", 10))
                    End If
                End If
                If IsDBNull(MyDR("estoque_tabela")) Then
                    pro.estoque_tabela = 0.0
                Else
                    If TipoBcoDados = "SQL" Then
                        pro.estoque_tabela = FormatNumber(MyDR("estoque_tabela"), Fu_le_Meuini("Sistema", "DecimalValor", 10), , , TriState.False).Replace(".", ",")
                    Else
                        pro.estoque_tabela = FormatNumber(MyDR("estoque_tabela"), Fu_le_Meuini("Sistema", "DecimalValor", 10))
                    End If
                End If
                If IsDBNull(MyDR("estoque_promocao")) Then
                    pro.estoque_promocao = 0.0
                Else
                    If TipoBcoDados = "SQL" Then
                        pro.estoque_promocao = FormatNumber(MyDR("estoque_promocao"), Fu_le_Meuini("Sistema", "DecimalValor", 10), , , TriState.False).Replace(".", ",")
                    Else
                        pro.estoque_promocao = FormatNumber(MyDR("estoque_promocao"), Fu_le_Meuini("Sistema", "DecimalValor", 10))
                    End If
                End If
            Else
                ' Fallback when no positive decimal count is configured: the three prices always
                ' use two decimals.
                If IsDBNull(MyDR("estoque_avista")) Then
                    pro.estoque_avista = 0.0
                Else
                    pro.estoque_avista = FormatNumber(MyDR("estoque_avista"), 2)
                End If
                If IsDBNull(MyDR("estoque_tabela")) Then
                    pro.estoque_tabela = 0.0
                Else
                    pro.estoque_tabela = FormatNumber(MyDR("estoque_tabela"), 2)
                End If
                If IsDBNull(MyDR("estoque_promocao")) Then
                    pro.estoque_promocao = 0.0
                Else
                    pro.estoque_promocao = FormatNumber(MyDR("estoque_promocao"), 2)
                End If
            End If
            ' Unlike the three prices, the discount uses the DecimalValor setting whether or not
            ' it passed the check above.
            If Not IsDBNull(MyDR("estoque_desconto")) Then
                pro.estoque_desconto = FormatNumber(MyDR("estoque_desconto"), Fu_le_Meuini("Sistema", "DecimalValor", 10))
            Else
                pro.estoque_desconto = 0.0
            End If
            If IsDBNull(MyDR("estoque_ultqte")) Then
                pro.estoque_ultqte = 0
            Else
                pro.estoque_ultqte = MyDR("estoque_ultqte")
            End If
            If IsDBNull(MyDR("estoque_cadastro")) Then
                ' Date.MinValue marks a null registration date, so callers can tell it apart from
                ' a real date.
                pro.estoque_Cadastro = Date.MinValue
            Else
                pro.estoque_Cadastro = MyDR("estoque_cadastro")
            End If
            If Not IsDBNull(MyDR("estoque_icms")) Then
                pro.estoque_icms = FormatNumber(MyDR("estoque_icms"), 2)
            Else : pro.estoque_icms = 0
            End If
            If Not IsDBNull(MyDR("estoque_margem")) Then
                pro.estoque_margem = FormatNumber(MyDR("estoque_margem"), 2)
            Else : pro.estoque_margem = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_margem2")) Then
                pro.estoque_margem2 = FormatNumber(MyDR("estoque_margem2"), 2)
            Else : pro.estoque_margem2 = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_margem3")) Then
                pro.estoque_margem3 = FormatNumber(MyDR("estoque_margem3"), 2)
            Else : pro.estoque_margem3 = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_memo")) Then
                pro.estoque_memo = MyDR("estoque_memo")
            Else : pro.estoque_memo = ""
            End If
            If Not IsDBNull(MyDR("estoque_pesoliq")) Then
                pro.estoque_pesoliq = FormatNumber(MyDR("estoque_pesoliq"), 2)
            Else : pro.estoque_pesoliq = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_custoMédio")) Then
                pro.estoque_custoMédio = FormatNumber(MyDR("estoque_custoMédio"), 2)
            Else : pro.estoque_custoMédio = 0.0
            End If
            If Not IsDBNull(MyDR("entradas")) Then
                pro.entradas = FormatNumber(MyDR("entradas"), 2)
            Else : pro.entradas = 0.0
            End If
            If Not IsDBNull(MyDR("Estoque_Anterior")) Then
                pro.Estoque_Anterior = FormatNumber(MyDR("Estoque_Anterior"), 2)
            Else : pro.Estoque_Anterior = 0.0
            End If
            If Not IsDBNull(MyDR("Saídas")) Then
                pro.Saídas = FormatNumber(MyDR("Saídas"), 2)
            Else : pro.Saídas = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_reserva")) Then
                pro.estoque_reserva = MyDR("estoque_reserva")
            Else : pro.estoque_reserva = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_minimo")) Then
                pro.estoque_minimo = MyDR("estoque_minimo")
            Else : pro.estoque_minimo = 0.0
            End If
            If Not IsDBNull(MyDR("estoque_codfor")) Then
                pro.estoque_codfor = MyDR("estoque_codfor")
            Else : pro.estoque_codfor = 0
            End If
            If IsDBNull(MyDR("substmargem")) Then
                pro.SubstMargem = 0
            Else
                ' Trimmed and given one trailing space, the same as estoque_descrição2. A null
                ' becomes 0 instead.
                pro.SubstMargem = Trim(MyDR("substmargem")) & " "
            End If
            If IsDBNull(MyDR("IcmsSubsttrib")) Then
                pro.IcmsSubsTTrib = 0.0
            Else
                pro.IcmsSubsTTrib = FormatNumber(MyDR("IcmsSubsttrib"), 2)
            End If
            If IsDBNull(MyDR("ncm")) Then
                pro.NCM = " "
            Else
                pro.NCM = Trim(MyDR("ncm"))
            End If
            If IsDBNull(MyDR("IcmsBaseCalc")) Then
                pro.IcmsBaseCalc = 0.0
            Else
                pro.IcmsBaseCalc = FormatNumber(MyDR("IcmsBaseCalc"), 2)
            End If
            If IsDBNull(MyDR("sittributária")) Then
                pro.SitTributária = 0

            Else
                pro.SitTributária = Trim(MyDR("sittributária"))
            End If
            If IsDBNull(MyDR("estoque_figura")) Then
                pro.estoque_figura = ""
            Else
                pro.estoque_figura = Trim(MyDR("estoque_figura"))
            End If
            ' Only a stored value equal to "1" makes the product active. Null or any other value
            ' gives False. AndAlso skips the comparison when the column is null.
            If Not IsDBNull(MyDR("estoque_ativo")) AndAlso MyDR("estoque_ativo") = "1" Then
                pro.estoque_ativo = True
            Else
                pro.estoque_ativo = False
            End If
            If Not IsDBNull(MyDR("comissionar")) AndAlso MyDR("comissionar") = "1" Then
                pro.comissionar = True
            Else
                pro.comissionar = False
            End If
            If IsDBNull(MyDR("estoque_linha")) Then
                pro.estoque_linha = 0
            Else
                pro.estoque_linha = Trim(MyDR("estoque_linha"))
            End If
            If IsDBNull(MyDR("estoque_setor")) Then
                pro.estoque_setor = 0
            Else
                pro.estoque_setor = Trim(MyDR("estoque_setor"))
            End If
            If IsDBNull(MyDR("estoque_marca")) Then
                pro.estoque_marca = 0
            Else
                pro.estoque_marca = Trim(MyDR("estoque_marca"))
            End If
            If IsDBNull(MyDR("estoque_unidade")) Then
                pro.estoque_unidade = ""
            Else
                pro.estoque_unidade = Trim(MyDR("estoque_unidade"))
            End If
            If IsDBNull(MyDR("estoque_local")) Then
                pro.estoque_local = ""
            Else
                pro.estoque_local = MyDR("estoque_local")
            End If
            If IsDBNull(MyDR("Moeda")) Then
                pro.Moeda = 0
            Else
                pro.Moeda = MyDR("Moeda")
            End If
            If IsDBNull(MyDR("TipoProduto")) Then
                pro.TipoProduto = ""
            Else
                pro.TipoProduto = MyDR("TipoProduto")
            End If
            If IsDBNull(MyDR("estoque_syneza")) Then
                pro.estoque_syneza = ""
            Else
                pro.estoque_syneza = MyDR("estoque_syneza")
            End If
            If IsDBNull(MyDR("estoque_ultdata")) Then
                pro.estoque_ultdata = Date.MinValue
            Else
                pro.estoque_ultdata = MyDR("estoque_ultdata")
            End If
            If IsDBNull(MyDR("pacote")) Then
                pro.pacote = 0.0
            Else
                pro.pacote = MyDR("pacote")

            End If
        Catch ex As Exception
            ' Any failure while reading a column shows a message box and stops the copying. Fields
            ' not yet reached keep their defaults from Model.Produtos.
            MsgBox("Erro: " & Err.Description)
        End Try
        ' Returned even after an error, so Consultar never gets Nothing from here. The caller
        ' cannot tell a fully read product from a partly filled one.
        Return pro
    End Function
End Class
End Namespace
