' Builds product-listing PDF reports from the filter, sort and check-box state of the
' relatorioProdutos form, and passes combo filling and check-box handling through to produtosDAO.
' Each report method assembles a FROM list, a join WHERE clause and a filter tail
' (Model.complemento) with `?` placeholders, and fills a list of parameter values in the same
' order. It appends an ORDER BY, runs the query through OleDb, and draws each row onto
' Root.Reports pages, starting a new page with a repeated header when the vertical cursor
' Model.linha passes a limit. The SQL text, command, connection, reader, cursor and header labels
' all live in shared Model fields, so each call overwrites the values left by the previous one.
' Both methods save to produtos.pdf under Model.App_Path and open the file through the shell.
Imports System.Data.OleDb
Imports Root.Reports
''' <summary>
''' Controller between the product report form and the data layer: the simple members delegate to
''' one DAO instance, and the report methods query and render the data themselves.
''' </summary>
Public Class produtosControl
    ''' <summary>
    ''' A single DAO instance is created with the controller and shared by both pass-through methods
    ''' below.
    ''' </summary>
    Dim DaoProduto As New produtosDAO
    ''' <summary>
    ''' Forwards the combo, the SQL text and the field name unchanged to the DAO, which decides how
    ''' the combo's items are loaded.
    ''' </summary>
    Public Sub preencherCombos(NomeCombo As ComboBox, Sql As String, NomeCampo As String)
        DaoProduto.preenchercombos(NomeCombo, Sql, NomeCampo)
    End Sub
    ''' <summary>
    ''' Both controls are passed ByRef and forwarded as they are to DaoProduto.Check, which holds
    ''' all of the logic linking the combo to its check box.
    ''' </summary>
    Public Sub verificaCheck(ByRef cmb As ComboBox, ByRef cbx As CheckBox)
        DaoProduto.Check(cmb, cbx)

    End Sub
    ''' <summary>
    ''' Produces the detailed landscape report, with two text lines per product and an optional
    ''' location column. It works in three steps: build the SQL from the form state, draw the
    ''' header, then read each row, draw it and break pages as the cursor moves down.
    ''' </summary>
    Public Sub ShowPdfProduto() 'pdf padrão 297x210
        Dim Empresa As New EmpresaModel()

        Dim produtomodel As New ProdutosModel()
        Dim Sqlfrom As String = ""
        Dim wherepegar As String = ""
        ' Values are added in the same order in which their `?` markers are appended to
        ' complemento (linha, setor, marca, descrição). OleDb binds `?` by position, so adding a
        ' new filter means keeping both sequences in step.
        Dim parametros As New List(Of String)
        ' complemento is a shared Model field and would otherwise still hold the filter text from
        ' the previous report.
        Model.complemento = ""
        ' The FROM list starts with produtos alone. Each lookup filter adds a comma-separated
        ' table, and its join condition goes into wherepegar.
        Sqlfrom = "   produtos "
        wherepegar = ""
        'pegar os dados e comparar nas tabela
        If relatorioProdutos.checkLinha.Checked = True Then
            ' Cleared first and then set to the combo text. The value is reused in the header
            ' summary line, not only as the SQL parameter.
            Model.linha_1 = ""

            Sqlfrom += ", linha "
            ' Linha is the first filter tested, so when it is checked it always opens the WHERE
            ' clause.
            wherepegar += "  where  estoque_linha = linha_codigo "
            Model.linha_1 = relatorioProdutos.cbxLinha.Text
            ' The final SQL puts complemento after wherepegar, so these and-prefixed value tests
            ' always follow at least the join condition that this same branch added.
            Model.complemento += "and linha_descricao = ?"
            parametros.Add(Model.linha_1)
        End If
        If relatorioProdutos.checkSetor.Checked = True Then
            Model.setor = ""
            Sqlfrom += ", setor "
            ' Setor opens the WHERE only when linha did not, which keeps exactly one `where`
            ' keyword no matter which of the lookups are checked.
            If wherepegar = "" Then
                wherepegar += " where  estoque_setor = setor_codigo "
            Else
                wherepegar += " and estoque_setor = setor_codigo "
            End If
            ' The combo's displayed text is matched against setor_descricao, not against a code.
            ' The filter therefore depends on the description stored in the setor table.
            Model.setor = relatorioProdutos.cbxSetor.Text
            Model.complemento += "and setor_descricao = ?"
            parametros.Add(Model.setor)

        End If
        If relatorioProdutos.checkMarca.Checked = True Then
            Model.marca = ""
            Sqlfrom += ", marca "
            If wherepegar = "" Then
                ' The marca join uses the table-qualified marca.código, and the value test below
                ' uses marca.marca.
                wherepegar += " where   estoque_marca = marca.código "
            Else
                wherepegar += " and  estoque_marca = marca.código "
            End If
            Model.marca = relatorioProdutos.cbxMarca.Text
            Model.complemento += "and marca.marca = ?"
            parametros.Add(Model.marca)

        End If
        If relatorioProdutos.checkDescricao.Checked = True Then
            ' The description filter has no join of its own. It opens the WHERE itself when no
            ' lookup filter or location join was chosen.
            If wherepegar = "" And relatorioProdutos.CheckUtilizarLocal.Checked = False Then
                Model.complemento += " where estoque_descrição like ?"
            Else
                Model.complemento += " And estoque_descrição like ?"
            End If
            ' The text is wrapped in % so LIKE matches it anywhere in the description. For
            ' example, typing caneta binds %caneta%.
            parametros.Add("%" & relatorioProdutos.txtDescricao.Text & "%")
        End If
        ' The location join is added after the description text has already been chosen. This is
        ' why the description branch above also looks at CheckUtilizarLocal: with only description
        ' and location checked, this block writes the `where` and the description test follows
        ' with `And`.
        If relatorioProdutos.CheckUtilizarLocal.Checked = True Then
            If wherepegar = "" Then

                ' The location choice adds no parameter. It only joins localização and makes the
                ' SELECT read its descrição column as EstoqueLocal.
                Sqlfrom += " ,localização"
                wherepegar += " where  estoque_local = localização.código "
            Else

                Sqlfrom += " ,localização"
                wherepegar += " and estoque_local = localização.código "
            End If
        End If
        ' If no sort radio is checked, Ordenar stays empty and the query has no ORDER BY.
        Model.Ordenar = ""

        ' rdoasc picks the direction, and any other state gives descending. Inside each branch the
        ' later If overwrites the earlier one if more than one radio reads as checked.
        If relatorioProdutos.rdoasc.Checked = True Then
            If relatorioProdutos.rdoCodigo.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_codigo asc"
            End If
            If relatorioProdutos.rdoDescricao.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_descrição asc"
            End If
            If relatorioProdutos.rdoReferencia.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_referência asc"
            End If
        Else
            If relatorioProdutos.rdoCodigo.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_codigo desc"
            End If
            If relatorioProdutos.rdoDescricao.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_descrição desc"
            End If
            If relatorioProdutos.rdoReferencia.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_referência  desc"
            End If
        End If
        Dim vpage As Integer = 1
        ' All pages are created against this Report and collected by it until rep.Save writes the
        ' PDF at the end.
        Dim rep = New Root.Reports.Report(New PdfFormatter())

        Dim fontDefInformix = New FontDef(rep, "Arial")
        ' The MM font and pen classes take sizes in millimetres, so 2, 3, 4 and 6 are text heights
        ' and 0.6, 0.4 and 0.2 are line widths in mm.
        Dim fontPropInformix6 = New FontPropMM(fontDefInformix, 2)
        Dim fontPropInformix10 = New FontPropMM(fontDefInformix, 4)
        Dim pagina = New Page(rep)
        ' Landscape is needed here because the rules are 280 mm long, drawn from x=5 to x=285.
        pagina.SetLandscape()
        Dim fontDefPadrao = New FontDef(rep, CType(3, FontDef.StandardFont))
        Dim fontDefBarCode = New FontDef(rep, FontDef.StandardFont.Courier)
        ' The three pen weights separate the layout: 0.6 mm for the heavy header rules, 0.4 mm for
        ' the column-header frame, and 0.2 mm for the separator under each product.
        Dim penProp = New PenPropMM(rep, 0.6, System.Drawing.Color.Black)
        Dim penProp08 = New PenPropMM(rep, 0.4, System.Drawing.Color.Black)
        Dim penPropEnderecos = New PenPropMM(rep, 0.2, System.Drawing.Color.Black)
        Dim fontPropTitulo = New FontPropMM(fontDefPadrao, 6)
        Dim fontProp8 = New FontPropMM(fontDefPadrao, 2)
        Dim fontProp9 = New FontPropMM(fontDefPadrao, 3)
        Dim fontProp10 = New FontPropMM(fontDefPadrao, 4)
        fontPropTitulo.bBold = True
        fontProp9.bBold = True
        fontProp8.bBold = True

        ' Model.linha is the vertical cursor in mm. The header is placed relative to 30: company
        ' at y=7, title at y=15, filter summary at y=32, and column labels at 41.5 and 45.5.
        Model.linha = 30
        ' The date and time are drawn only on the first page; the page-break block below does not
        ' repeat them.
        pagina.AddLT_MM(5, 5, New RepString(fontProp8, Date.Now.ToShortDateString))
        pagina.AddLT_MM(5, 8, New RepString(fontProp8, Date.Now.ToShortTimeString))
        fontProp10.bUnderline = True
        fontProp10.bBold = True
        ' Company data comes from the shared Model.carregaBancosControll and is cast to
        ' EmpresaModel, and its Empresa text is centred at the top.
        Empresa = CType(Model.carregaBancosControll.CarregaDBEmpresa(), EmpresaModel)

        ' AddCT_MM places the string centred on x=155, while the AddLT_MM calls anchor strings at
        ' their left edge.
        pagina.AddCT_MM(155, CInt(Model.linha) - 23, New RepString(fontProp10, Empresa.Empresa))


        pagina.AddLT_MM(128, CInt(Model.linha) - 15, New RepString(fontProp10, "Relatório de produtos"))
        fontProp10.bUnderline = False
        pagina.AddLT_MM(5, 30, New RepLineMM(penProp, 280, 0))
        ' The summary line joins the linha, setor and marca labels with "/ ". For example,
        ' Escolar, Papelaria and Acme print as Escolar/ Papelaria/ Acme.
        pagina.AddLT_MM(5, CInt(Model.linha) + 2, New RepString(fontProp9, Model.linha_1 & "/ " & Model.setor & "/ " & Model.marca))
        pagina.AddLT_MM(5, 37, New RepLineMM(penProp, 280, 0))
        pagina.AddLT_MM(5, 40, New RepLineMM(penProp08, 280, 0))
        ' There are two header rows, at +11.5 and +15.5, because each product takes two text
        ' lines. Each label sits at roughly the x where its value is drawn in the row loop.
        pagina.AddLT_MM(5, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Codigo"))
        pagina.AddLT_MM(19, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Referencia"))
        pagina.AddLT_MM(55, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Descrição"))
        pagina.AddLT_MM(125, CInt(Model.linha) + 11.5, New RepString(fontProp8, "UN."))
        pagina.AddLT_MM(134, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.tabela"))
        pagina.AddLT_MM(148, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Promoção"))
        pagina.AddLT_MM(167, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Avista"))
        pagina.AddLT_MM(182, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Desconto"))
        pagina.AddLT_MM(199, CInt(Model.linha) + 11.5, New RepString(fontProp8, "CustoMedio"))
        pagina.AddLT_MM(216, CInt(Model.linha) + 11.5, New RepString(fontProp8, "CodBarras"))
        pagina.AddLT_MM(232, CInt(Model.linha) + 11.5, New RepString(fontProp8, "EstoqueAtivo"))
        pagina.AddLT_MM(251, CInt(Model.linha) + 11.5, New RepString(fontProp8, "EstoqueMínimo"))
        pagina.AddLT_MM(275, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Cest"))
        pagina.AddLT_MM(19, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Estoque"))
        pagina.AddLT_MM(55, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Local"))
        pagina.AddLT_MM(125, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Setor"))
        pagina.AddLT_MM(134, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Marca"))
        pagina.AddLT_MM(148, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Linha"))
        pagina.AddLT_MM(167, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem"))
        pagina.AddLT_MM(182, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem 2"))
        pagina.AddLT_MM(199, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem 3"))
        pagina.AddLT_MM(216, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Pacote"))
        pagina.AddLT_MM(232, CInt(Model.linha) + 15.5, New RepString(fontProp8, "NCM"))
        pagina.AddLT_MM(251, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Peso Liq"))
        pagina.AddLT_MM(273, CInt(Model.linha) + 15.5, New RepString(fontProp8, "SitTribut"))
        ' The first product row is drawn relative to y=51, just under the rule at y=50 that closes
        ' the column headers.
        Model.linha = 51
        pagina.AddLT_MM(5, 50, New RepLineMM(penProp08, 280, 0))

        ' A new connection is made on each call from Model.ConnectionString and kept in the shared
        ' Model.Conexao so the Finally block can close it.
        Model.Conexao = New OleDb.OleDbConnection(Model.ConnectionString)
        ' mid(...,1,45) cuts reference and description to 45 characters so they fit their columns.
        ' The aliases are the keys the reader uses below, so renaming an alias means changing the
        ' matching Mydr lookup.
        Model.Sql = "SELECT  estoque_codigo as Código,mid(estoque_referência,1,45) As Referência,mid(estoque_descrição,1,45) As Descrição,estoque_unidade as Unidade,"
        Model.Sql += " estoque_avista as [A vista], estoque_desconto as Desconto, estoque_promocao as Promoção, estoque_tabela as Tabela, estoque_custoMédio as [Custo Médio], "
        ' Estoque is computed in the query as opening stock plus entries minus exits. For example,
        ' 10 + 5 - 3 gives 7.
        Model.Sql += " estoque_CodBarras as [Cod Barras], estoque_ativo as Ativo, CEST, estoque_anterior + entradas - saídas as Estoque, estoque_linha as Linha, "
        ' The location description exists only when localização is joined. Otherwise a Null
        ' literal keeps the EstoqueLocal column present, so the reader lookup for it never fails
        ' on a missing column.
        Model.Sql += " estoque_setor as Setor, estoque_marca as Marca, " & IIf(relatorioProdutos.CheckUtilizarLocal.Checked, "descrição", "Null") & " as EstoqueLocal, estoque_margem as Margem, "
        Model.Sql += " estoque_margem2 as [Margem 2], estoque_margem3 as [Margem 3], estoque_minimo as Mínimo, NCM, Pacote, estoque_pesoliq as [Peso Liq], SitTributária "
        Model.Sql += "FROM " & Sqlfrom
        Model.Sql += wherepegar
        ' The final order is SELECT, FROM list, join conditions, the value filters with their `?`
        ' markers, then ORDER BY. The trailing empty string adds nothing.
        Model.Sql += Model.complemento & Model.Ordenar & ""

        ' Each value is added with the same name `?`, because OleDb ignores the name and binds the
        ' values to the markers by position.
        Model.Cmd = New OleDbCommand(Model.Sql, Model.Conexao)
        For Each valor As String In parametros
            Model.Cmd.Parameters.AddWithValue("?", valor)
        Next
        Try

            Model.Cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block still closes
            ' Model.Conexao if it is open.
            Model.Mydr = Model.Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' One ProdutosModel instance is reused for every row. Every field it draws is
            ' reassigned each pass, so no value leaks from one product to the next.
            Do While Model.Mydr.Read = True
                ' Each column read follows the same pattern: a DBNull becomes 0, so the Format and
                ' RepString calls below never receive DBNull.
                If IsDBNull(Model.Mydr("Código")) Then
                    produtomodel.estoque_codigo = 0
                Else
                    produtomodel.estoque_codigo = Model.Mydr("Código")
                End If

                If IsDBNull(Model.Mydr("Referência")) Then
                    produtomodel.estoque_referência = 0
                Else
                    produtomodel.estoque_referência = Model.Mydr("Referência")
                End If
                If IsDBNull(Model.Mydr("Descrição")) Then
                    produtomodel.estoque_descrição = 0
                Else
                    produtomodel.estoque_descrição = Model.Mydr("Descrição")
                End If
                If IsDBNull(Model.Mydr("Unidade")) Then
                    produtomodel.estoque_unidade = 0
                Else
                    produtomodel.estoque_unidade = Model.Mydr("Unidade")
                End If
                If IsDBNull(Model.Mydr("A vista")) Then
                    produtomodel.estoque_avista = 0
                Else
                    produtomodel.estoque_avista = Model.Mydr("A vista")
                End If
                If IsDBNull(Model.Mydr("Desconto")) Then
                    produtomodel.estoque_desconto = 0
                Else
                    produtomodel.estoque_desconto = Model.Mydr("Desconto")
                End If
                If IsDBNull(Model.Mydr("Promoção")) Then
                    produtomodel.estoque_promocao = 0
                Else
                    produtomodel.estoque_promocao = Model.Mydr("Promoção")
                End If
                If IsDBNull(Model.Mydr("Tabela")) Then
                    produtomodel.estoque_tabela = 0
                Else
                    produtomodel.estoque_tabela = Model.Mydr("Tabela")
                End If
                If IsDBNull(Model.Mydr("Custo Médio")) Then
                    produtomodel.estoque_custoMédio = 0
                Else
                    produtomodel.estoque_custoMédio = Model.Mydr("Custo Médio")
                End If
                If IsDBNull(Model.Mydr("Cod Barras")) Then
                    produtomodel.estoque_CodBarras = 0
                Else
                    produtomodel.estoque_CodBarras = Model.Mydr("Cod Barras")
                End If
                If IsDBNull(Model.Mydr("Ativo")) Then
                    produtomodel.estoque_ativo = 0
                Else

                    ' Ativo is compared with the texts "True" and "False" and shown as Ativo or
                    ' Inativo. Any other stored value is printed unchanged.
                    If Model.Mydr("Ativo") = "True" Then
                        produtomodel.estoque_ativo = "Ativo"
                    ElseIf Model.Mydr("Ativo") = "False" Then
                        produtomodel.estoque_ativo = "Inativo"
                    Else
                        produtomodel.estoque_ativo = Model.Mydr("Ativo")
                    End If
                End If
                If IsDBNull(Model.Mydr("CEST")) Then
                    produtomodel.cest = 0
                Else
                    produtomodel.cest = Model.Mydr("CEST")
                End If
                If IsDBNull(Model.Mydr("Estoque")) Then
                    produtomodel.Estoque = 0
                Else
                    produtomodel.Estoque = Model.Mydr("Estoque")
                End If
                If IsDBNull(Model.Mydr("Linha")) Then
                    produtomodel.estoque_linha = 0
                Else
                    produtomodel.estoque_linha = Model.Mydr("Linha")
                End If
                If IsDBNull(Model.Mydr("Setor")) Then
                    produtomodel.estoque_setor = 0
                Else
                    produtomodel.estoque_setor = Model.Mydr("Setor")
                End If
                If IsDBNull(Model.Mydr("Marca")) Then
                    produtomodel.estoque_marca = 0
                Else
                    produtomodel.estoque_marca = Model.Mydr("Marca")
                End If

                ' EstoqueLocal is Null whenever the location join is off, so it becomes 0 here. It
                ' is drawn only when the location check box is ticked.
                If IsDBNull(Model.Mydr("EstoqueLocal")) Then
                    produtomodel.estoque_local = 0
                Else
                    produtomodel.estoque_local = Model.Mydr("EstoqueLocal")
                End If
                If IsDBNull(Model.Mydr("Margem")) Then
                    produtomodel.estoque_margem = 0
                Else
                    produtomodel.estoque_margem = Model.Mydr("Margem")
                End If
                If IsDBNull(Model.Mydr("Margem 2")) Then
                    produtomodel.estoque_margem2 = 0
                Else
                    produtomodel.estoque_margem2 = Model.Mydr("Margem 2")
                End If
                If IsDBNull(Model.Mydr("Margem 3")) Then
                    produtomodel.estoque_margem3 = 0
                Else
                    produtomodel.estoque_margem3 = Model.Mydr("Margem 3")
                End If
                If IsDBNull(Model.Mydr("Mínimo")) Then
                    produtomodel.estoque_minimo = 0
                Else
                    produtomodel.estoque_minimo = Model.Mydr("Mínimo")
                End If
                If IsDBNull(Model.Mydr("NCM")) Then
                    produtomodel.NCM = 0
                Else
                    produtomodel.NCM = Model.Mydr("NCM")
                End If
                If IsDBNull(Model.Mydr("Pacote")) Then
                    produtomodel.Pacote = 0
                Else
                    produtomodel.Pacote = Model.Mydr("Pacote")
                End If
                If IsDBNull(Model.Mydr("Peso Liq")) Then
                    produtomodel.estoque_pesoliq = 0
                Else
                    produtomodel.estoque_pesoliq = Model.Mydr("Peso Liq")
                End If
                If IsDBNull(Model.Mydr("SitTributária")) Then
                    produtomodel.SitTributária = 0
                Else
                    produtomodel.SitTributária = Model.Mydr("SitTributária")
                End If

                ' The code is drawn 2 mm lower than the other first-line fields at +2. The second
                ' line of each product is at +6 and the row separator at +9.
                pagina.AddLT_MM(5, CInt(Model.linha) + 4, New RepString(fontProp8, produtomodel.estoque_codigo))
                pagina.AddLT_MM(17, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_referência))
                pagina.AddLT_MM(55, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_descrição))
                pagina.AddLT_MM(125, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_unidade))
                ' The custom format gives two decimals with group separators from the current
                ' culture. For example, 1234.5 becomes 1,234.50 under an en-US culture.
                pagina.AddLT_MM(134, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_tabela, "###,###,###0.00")))
                pagina.AddLT_MM(150, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_promocao, "###,###,###0.00")))

                pagina.AddLT_MM(167, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_avista, "###,###,###0.00")))
                pagina.AddLT_MM(184, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_desconto, "###,###,###0.00")))

                pagina.AddLT_MM(201, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_custoMédio, "###,###,###0.00")))
                pagina.AddLT_MM(215, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_CodBarras))
                pagina.AddLT_MM(238, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_ativo))
                pagina.AddLT_MM(255, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_minimo, "###,###,###0.00")))
                pagina.AddLT_MM(274, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.cest))
                pagina.AddLT_MM(17, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.Estoque))
                If relatorioProdutos.CheckUtilizarLocal.Checked = True Then
                    ' The location text is drawn only when its join is active; otherwise the Local
                    ' column is left blank for the row.
                    pagina.AddLT_MM(55, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_local))
                End If

                pagina.AddLT_MM(125, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_setor))
                pagina.AddLT_MM(134, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_marca))
                pagina.AddLT_MM(150, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_linha))
                pagina.AddLT_MM(167, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_margem))
                pagina.AddLT_MM(184, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_margem2))
                pagina.AddLT_MM(201, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_margem3))
                pagina.AddLT_MM(215, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.Pacote))
                pagina.AddLT_MM(238, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.NCM))
                pagina.AddLT_MM(255, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.estoque_pesoliq))
                pagina.AddLT_MM(274, CInt(Model.linha) + 6, New RepString(fontProp8, produtomodel.SitTributária))
                pagina.AddLT_MM(5, CInt(Model.linha) + 9, New RepLineMM(penPropEnderecos, 280, 0))
                ' Each product advances the cursor 8 mm, which covers its two text lines and the
                ' separator.
                Model.linha = CInt(Model.linha) + 8
                ' The break happens when the cursor reaches 195. Starting from 51, after 18
                ' products it is 51 + 18*8 = 195, so each landscape page holds 18 products.
                If CInt(Model.linha) >= 195 Then
                    ' The new page repeats the landscape setting, company, title, summary and
                    ' column headers, and resets the cursor to 51 so the next product starts under
                    ' the header.
                    pagina = New Page(rep)
                    pagina.SetLandscape()
                    Model.linha = 30


                    fontProp10.bUnderline = True
                    fontProp10.bBold = True
                    pagina.AddCT_MM(155, CInt(Model.linha) - 23, New RepString(fontProp10, Empresa.Empresa))


                    pagina.AddLT_MM(128, CInt(Model.linha) - 15, New RepString(fontProp10, "Relatório de produtos"))
                    fontProp10.bUnderline = False
                    pagina.AddLT_MM(5, 30, New RepLineMM(penProp, 280, 0))
                    pagina.AddLT_MM(5, CInt(Model.linha) + 2, New RepString(fontProp9, Model.linha_1 & "/ " & Model.setor & "/ " & Model.marca))
                    pagina.AddLT_MM(5, 37, New RepLineMM(penProp, 280, 0))
                    pagina.AddLT_MM(5, 40, New RepLineMM(penProp08, 280, 0))
                    pagina.AddLT_MM(5, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Codigo"))
                    pagina.AddLT_MM(19, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Referencia"))
                    pagina.AddLT_MM(55, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Descrição"))
                    pagina.AddLT_MM(125, CInt(Model.linha) + 11.5, New RepString(fontProp8, "UN."))
                    pagina.AddLT_MM(134, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.tabela"))
                    pagina.AddLT_MM(148, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Promoção"))

                    pagina.AddLT_MM(167, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Avista"))
                    pagina.AddLT_MM(182, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Vr.Desconto"))

                    pagina.AddLT_MM(199, CInt(Model.linha) + 11.5, New RepString(fontProp8, "CustoMedio"))
                    pagina.AddLT_MM(216, CInt(Model.linha) + 11.5, New RepString(fontProp8, "CodBarras"))
                    pagina.AddLT_MM(232, CInt(Model.linha) + 11.5, New RepString(fontProp8, "EstoqueAtivo"))
                    pagina.AddLT_MM(251, CInt(Model.linha) + 11.5, New RepString(fontProp8, "EstoqueMínimo"))
                    pagina.AddLT_MM(275, CInt(Model.linha) + 11.5, New RepString(fontProp8, "Cest"))
                    pagina.AddLT_MM(19, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Estoque"))
                    pagina.AddLT_MM(55, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Local"))
                    pagina.AddLT_MM(125, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Setor"))
                    pagina.AddLT_MM(134, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Marca"))
                    pagina.AddLT_MM(148, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Linha"))
                    pagina.AddLT_MM(167, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem"))
                    pagina.AddLT_MM(182, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem 2"))
                    pagina.AddLT_MM(199, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Margem 3"))
                    pagina.AddLT_MM(216, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Pacote"))
                    pagina.AddLT_MM(232, CInt(Model.linha) + 15.5, New RepString(fontProp8, "NCM"))
                    pagina.AddLT_MM(251, CInt(Model.linha) + 15.5, New RepString(fontProp8, "Peso Liq"))
                    pagina.AddLT_MM(273, CInt(Model.linha) + 15.5, New RepString(fontProp8, "SitTribut"))
                    Model.linha = 51
                    pagina.AddLT_MM(5, 50, New RepLineMM(penProp08, 280, 0))
                    ' vpage counts the pages started, beginning at 1 for the first page.
                    vpage += 1
                End If
            Loop

        Catch ex As Exception
            ' Any failure while opening, executing or reading ends the row loop. The report built
            ' so far is still saved by the second Try below.
            MsgBox("Produto não Encontrado" & ex.Message, MsgBoxStyle.Information, "Garmevio")


        Finally
            ' The state check avoids closing a connection that never opened, for example when Open
            ' itself threw.
            If Model.Conexao.State = ConnectionState.Open Then
                Model.Conexao.Close()
            End If

        End Try

        Try

            ' The completion message is shown before rep.Save runs, so a save error is reported
            ' only after it.
            MsgBox("Operação Concluída.", MsgBoxStyle.Information)
            ' The output path is fixed, App_Path plus produtos.pdf, so both report methods write
            ' to the same file. Process.Start then opens it with the system's default handler for
            ' PDF files.
            rep.Save(Model.App_Path() & "\produtos.pdf")
            System.Diagnostics.Process.Start(Model.App_Path() & "\produtos.pdf")
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
        ' Clearing the shared sort clause leaves no ORDER BY text behind for the next code that
        ' builds SQL from Model.
        Model.Ordenar = ""
    End Sub

    ''' <summary>
    ''' Produces the compact report, with one text line per product and nine columns. It builds the
    ''' same lookup filters but has no location join, and unchecked filters put placeholder labels
    ''' in the header summary.
    ''' </summary>
    Public Sub ShowPdfProdutoSimples()
        Dim Empresa As New EmpresaModel()

        Dim produtomodel As New ProdutosModel()
        Dim Sqlfrom As String = ""
        Dim wherepegar As String = ""
        Dim parametros As New List(Of String)
        Model.complemento = ""
        Sqlfrom = "   produtos "
        wherepegar = ""
        Model.complemento = ""
        If relatorioProdutos.checkLinha.Checked = True Then
            Model.linha_1 = ""
            Sqlfrom += ", linha "
            wherepegar += " where  estoque_linha = linha_codigo "
            Model.complemento += "and linha_descricao = ?"
            ' The value goes into parametros in the same order as its `?` marker, as in the
            ' detailed report; OleDb binds them by position.
            parametros.Add(relatorioProdutos.cbxLinha.Text)
            Model.linha_1 = relatorioProdutos.cbxLinha.Text

        Else
            ' An unchecked filter gets a placeholder label. For example, with only marca checked
            ' as Acme, the summary reads " * Linha / * Setor / Acme".
            Model.linha_1 = " * Linha "

        End If
        If relatorioProdutos.checkSetor.Checked = True Then
            Model.setor = ""
            Sqlfrom += ", setor "
            If wherepegar = "" Then
                wherepegar += " where  estoque_setor = setor_codigo "
            Else
                wherepegar += " and estoque_setor = setor_codigo "
            End If
            ' The value tests for setor and marca start with a space and `And`, and each follows
            ' the join conditions in the final SQL.
            Model.complemento += " And setor_descricao = ?"
            parametros.Add(relatorioProdutos.cbxSetor.Text)
            Model.setor = relatorioProdutos.cbxSetor.Text
        Else
            Model.setor = " * Setor "
        End If
        If relatorioProdutos.checkMarca.Checked = True Then
            Model.marca = ""
            Sqlfrom += ", marca "
            If wherepegar = "" Then
                wherepegar += " where   estoque_marca = marca.código "
            Else
                wherepegar += " and  estoque_marca = marca.código "
            End If
            ' Here the marca value is compared with an unqualified marca column, resolved against
            ' the joined tables.
            Model.complemento += " And marca = ?"
            parametros.Add(relatorioProdutos.cbxMarca.Text)
            Model.marca = relatorioProdutos.cbxMarca.Text
        Else
            Model.marca = " * Marca "
        End If
        If relatorioProdutos.checkDescricao.Checked = True Then

            ' With no location join in this method, the description filter opens the WHERE only
            ' when no lookup filter was checked.
            If wherepegar = "" Then
                Model.complemento += " where estoque_descrição like ?"
            Else
                Model.complemento += " And estoque_descrição like ?"
            End If
            parametros.Add("%" & relatorioProdutos.txtDescricao.Text & "%")
        End If

        Model.Ordenar = ""

        If relatorioProdutos.rdoasc.Checked = True Then
            If relatorioProdutos.rdoCodigo.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_codigo asc"
            End If
            If relatorioProdutos.rdoDescricao.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_descrição asc"
            End If
            If relatorioProdutos.rdoReferencia.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_referência asc"
            End If
        Else
            If relatorioProdutos.rdoCodigo.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_codigo desc"
            End If
            If relatorioProdutos.rdoDescricao.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_descrição desc"
            End If
            If relatorioProdutos.rdoReferencia.Checked = True Then
                Model.Ordenar = " ORDER BY estoque_referência  desc"
            End If
        End If
        Dim vpage As Integer = 1
        Dim rep = New Root.Reports.Report(New PdfFormatter())

        Dim fontDefInformix = New FontDef(rep, "Arial")
        Dim fontPropInformix6 = New FontPropMM(fontDefInformix, 2)
        Dim fontPropInformix10 = New FontPropMM(fontDefInformix, 4)
        ' Unlike the detailed report, this page is not switched to landscape. The layout uses 200
        ' mm rules and a page limit of 280 mm.
        Dim pagina = New Page(rep)
        Dim fontDefPadrao = New FontDef(rep, CType(3, FontDef.StandardFont))
        Dim fontDefBarCode = New FontDef(rep, FontDef.StandardFont.Courier)
        Dim penProp = New PenPropMM(rep, 0.6, System.Drawing.Color.Black)
        Dim penProp08 = New PenPropMM(rep, 0.4, System.Drawing.Color.Black)
        Dim penPropEnderecos = New PenPropMM(rep, 0.2, System.Drawing.Color.Black)
        Dim fontPropTitulo = New FontPropMM(fontDefPadrao, 6)
        Dim fontProp8 = New FontPropMM(fontDefPadrao, 2)
        Dim fontProp9 = New FontPropMM(fontDefPadrao, 3)
        Dim fontProp10 = New FontPropMM(fontDefPadrao, 4)
        fontPropTitulo.bBold = True
        fontProp9.bBold = True
        fontProp8.bBold = True

        Model.linha = 30
        pagina.AddLT_MM(5, 5, New RepString(fontProp8, Date.Now.ToShortDateString))
        pagina.AddLT_MM(5, 8, New RepString(fontProp8, Date.Now.ToShortTimeString))
        fontProp10.bUnderline = True
        fontProp10.bBold = True
        Empresa = CType(Model.carregaBancosControll.CarregaDBEmpresa(), EmpresaModel)

        ' Company and title are both centred on x=110, about halfway across the 200 mm rule that
        ' starts at x=5.
        pagina.AddCT_MM(110, CInt(Model.linha) - 23, New RepString(fontProp10, Empresa.Empresa))


        pagina.AddCT_MM(110, CInt(Model.linha) - 15, New RepString(fontProp10, "Relatório de produtos"))
        fontProp10.bUnderline = False
        pagina.AddLT_MM(5, 30, New RepLineMM(penProp, 200, 0))
        pagina.AddLT_MM(5, CInt(Model.linha) + 2, New RepString(fontProp9, Model.linha_1 & "/ " & Model.setor & "/ " & Model.marca))
        pagina.AddLT_MM(5, 37, New RepLineMM(penProp, 200, 0))
        pagina.AddLT_MM(5, 40, New RepLineMM(penProp08, 200, 0))
        ' There is a single row of column labels at +12.5, since each product takes one line; the
        ' header closes with the rule at y=47.
        pagina.AddLT_MM(5, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Codigo"))
        pagina.AddLT_MM(19, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Referencia"))
        pagina.AddLT_MM(50, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Descrição"))
        pagina.AddLT_MM(120, CInt(Model.linha) + 12.5, New RepString(fontProp8, "UN."))
        pagina.AddLT_MM(129, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Avista"))
        pagina.AddLT_MM(143, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Promoção"))
        pagina.AddLT_MM(162, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Tabela"))
        pagina.AddLT_MM(177, CInt(Model.linha) + 12.5, New RepString(fontProp8, "CustoMedio"))
        pagina.AddLT_MM(194, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Estoque"))
        Model.linha = 51
        pagina.AddLT_MM(5, 47, New RepLineMM(penProp08, 200, 0))

        Model.Conexao = New OleDb.OleDbConnection(Model.ConnectionString)
        Model.Sql = "SELECT  estoque_codigo as Código,mid(estoque_referência,1,45) As Referência,mid(estoque_descrição,1,45) As Descrição,estoque_unidade as Unidade,"
        Model.Sql += " estoque_avista as [A vista], estoque_desconto as Desconto, estoque_promocao as Promoção, estoque_tabela as Tabela, estoque_custoMédio as [Custo Médio], "
        Model.Sql += " estoque_CodBarras as [Cod Barras], estoque_ativo as Ativo, CEST, estoque_anterior + entradas - saídas as Estoque, estoque_linha as Linha, "
        ' The SELECT has no EstoqueLocal column, so this method must not read that key from the
        ' reader.
        Model.Sql += " estoque_setor as Setor, estoque_marca as Marca, estoque_margem as Margem, "
        Model.Sql += " estoque_margem2 as [Margem 2], estoque_margem3 as [Margem 3], estoque_minimo as Mínimo, NCM, Pacote, estoque_pesoliq as [Peso Liq], SitTributária "
        Model.Sql += "FROM " & Sqlfrom
        Model.Sql += wherepegar

        Model.Sql += Model.complemento & Model.Ordenar & ""
        Model.Cmd = New OleDbCommand(Model.Sql, Model.Conexao)
        For Each valor As String In parametros
            Model.Cmd.Parameters.AddWithValue("?", valor)
        Next
        Try

            Model.Cmd.Connection.Open()
            Model.Mydr = Model.Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While Model.Mydr.Read = True
                ' Only the columns this layout prints are copied into the model. The other
                ' selected columns are fetched but never read.
                If IsDBNull(Model.Mydr("Código")) Then
                    produtomodel.estoque_codigo = 0
                Else
                    produtomodel.estoque_codigo = Model.Mydr("Código")
                End If

                If IsDBNull(Model.Mydr("Referência")) Then
                    produtomodel.estoque_referência = 0
                Else
                    produtomodel.estoque_referência = Model.Mydr("Referência")
                End If
                If IsDBNull(Model.Mydr("Descrição")) Then
                    produtomodel.estoque_descrição = 0
                Else
                    produtomodel.estoque_descrição = Model.Mydr("Descrição")
                End If
                If IsDBNull(Model.Mydr("Unidade")) Then
                    produtomodel.estoque_unidade = 0
                Else
                    produtomodel.estoque_unidade = Model.Mydr("Unidade")
                End If
                If IsDBNull(Model.Mydr("A vista")) Then
                    produtomodel.estoque_avista = 0
                Else
                    produtomodel.estoque_avista = Model.Mydr("A vista")
                End If

                If IsDBNull(Model.Mydr("Promoção")) Then
                    produtomodel.estoque_promocao = 0
                Else
                    produtomodel.estoque_promocao = Model.Mydr("Promoção")
                End If
                If IsDBNull(Model.Mydr("Tabela")) Then
                    produtomodel.estoque_tabela = 0
                Else
                    produtomodel.estoque_tabela = Model.Mydr("Tabela")
                End If
                If IsDBNull(Model.Mydr("Custo Médio")) Then
                    produtomodel.estoque_custoMédio = 0
                Else
                    produtomodel.estoque_custoMédio = Model.Mydr("Custo Médio")
                End If

                If IsDBNull(Model.Mydr("Estoque")) Then
                    produtomodel.Estoque = 0
                Else
                    produtomodel.Estoque = Model.Mydr("Estoque")
                End If

                ' All fields share the line at +2 and the separator goes at +6, so each product
                ' takes exactly 6 mm.
                pagina.AddLT_MM(5, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_codigo))
                pagina.AddLT_MM(17, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_referência))
                pagina.AddLT_MM(45, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_descrição))
                pagina.AddLT_MM(120, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.estoque_unidade))
                pagina.AddLT_MM(129, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_avista, "###,###,###0.00")))
                pagina.AddLT_MM(145, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_promocao, "###,###,###0.00")))
                pagina.AddLT_MM(162, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_tabela, "###,###,###0.00")))

                pagina.AddLT_MM(179, CInt(Model.linha) + 2, New RepString(fontProp8, Format(produtomodel.estoque_custoMédio, "###,###,###0.00")))
                pagina.AddLT_MM(196, CInt(Model.linha) + 2, New RepString(fontProp8, produtomodel.Estoque))
                pagina.AddLT_MM(5, CInt(Model.linha) + 6, New RepLineMM(penPropEnderecos, 200, 0))
                Model.linha = CInt(Model.linha) + 6
                ' From 51 in 6 mm steps the cursor reaches 279 after 38 products and 285 after 39,
                ' so each page holds 39 products before the break.
                If CInt(Model.linha) >= 280 Then
                    ' The new page gets the same header without the date and time, and the cursor
                    ' is reset to 51.
                    pagina = New Page(rep)
                    Model.linha = 30


                    fontProp10.bUnderline = True
                    fontProp10.bBold = True
                    pagina.AddCT_MM(110, CInt(Model.linha) - 23, New RepString(fontProp10, Empresa.Empresa))


                    pagina.AddCT_MM(110, CInt(Model.linha) - 15, New RepString(fontProp10, "Relatório de produtos"))
                    fontProp10.bUnderline = False
                    pagina.AddLT_MM(5, 30, New RepLineMM(penProp, 200, 0))
                    pagina.AddLT_MM(5, CInt(Model.linha) + 2, New RepString(fontProp9, Model.linha_1 & "/ " & Model.setor & "/ " & Model.marca))
                    pagina.AddLT_MM(5, 37, New RepLineMM(penProp, 200, 0))
                    pagina.AddLT_MM(5, 40, New RepLineMM(penProp08, 200, 0))
                    pagina.AddLT_MM(5, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Codigo"))
                    pagina.AddLT_MM(19, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Referencia"))
                    pagina.AddLT_MM(50, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Descrição"))
                    pagina.AddLT_MM(120, CInt(Model.linha) + 12.5, New RepString(fontProp8, "UN."))
                    pagina.AddLT_MM(129, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Avista"))
                    pagina.AddLT_MM(143, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Promoção"))
                    pagina.AddLT_MM(162, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Vr.Tabela"))
                    pagina.AddLT_MM(177, CInt(Model.linha) + 12.5, New RepString(fontProp8, "CustoMedio"))
                    pagina.AddLT_MM(194, CInt(Model.linha) + 12.5, New RepString(fontProp8, "Estoque"))
                    Model.linha = 51
                    pagina.AddLT_MM(5, 47, New RepLineMM(penProp08, 200, 0))
                    vpage += 1
                End If
            Loop

        Catch ex As Exception
            ' A query or read failure shows the exception text and stops the loop. The rows drawn
            ' so far are still saved below.
            MsgBox("Produto não Encontrado" & ex.Message, MsgBoxStyle.Information, "Garmevio")


        Finally
            If Model.Conexao.State = ConnectionState.Open Then
                Model.Conexao.Close()
            End If

        End Try

        Try

            ' The completion message comes before the save, as in the detailed report, and writes
            ' the same produtos.pdf path.
            MsgBox("Operação Concluída.", MsgBoxStyle.Information)
            ' Any exception from saving or opening the file is caught and nothing is shown to the
            ' user.
            rep.Save(Model.App_Path() & "\produtos.pdf")
            System.Diagnostics.Process.Start(Model.App_Path() & "\produtos.pdf")
        Catch ex As Exception


        End Try
        ' The shared sort clause is cleared after use, leaving no ORDER BY text in Model for the
        ' next query.
        Model.Ordenar = ""
    End Sub

End Class
