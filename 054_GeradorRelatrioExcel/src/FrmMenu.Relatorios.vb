' Builds the form's list reports. Each report method takes a Consulta from a builder and hands it
' to RelatórioPDF or RelatórioExcel; the Consulta holds a title, SQL with positional ? marks,
' values in matching order and a connection string. Both outputs run the query through Consultar,
' which stops the report with a message when the query fails or returns no rows. Builders take the
' period from Início and Fim. They add screen filters through LinhaSetorMarca and Filtro, which
' append a condition and its value together so the two stay in step.
Imports System.Data.OleDb
Imports System.IO
Imports Independentsoft.Office.Spreadsheet

''' <summary>
''' The reports of the lists that are written nowhere else, each in its plainest form: a query of the period (DataInicial
''' to DataFinal) and of the screen's filters, listed as a PDF (RelatórioPDF, laid out like TransferênciaEstoque and saved
''' as Arquivo) or as a workbook (RelatórioExcel, like PosiçãoEstoqueExcel). A report and its other-format twin share one
''' query. Also the screen's pickers and filter boxes.
''' </summary>
Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

#Region "Consultas"

    ''' <summary>A report's query: its title, SQL, positional values and database.</summary>
    Private Class Consulta
        Public Título, Sql, Conexão As String
        ''' <summary>
        ''' Values are bound by position, so the n-th entry must belong to the n-th ? in Sql; every
        ''' builder adds a value at the moment it appends its ?.
        ''' </summary>
        Public Valores As New List(Of Object)
    End Class

    ''' <summary>
    ''' Uses the main connection string; the trailing values are added first, so when a builder
    ''' passes Início and Fim, the first two ? marks of its SQL must be the period bounds.
    ''' </summary>
    Private Function Nova(título As String, sql As String, ParamArray valores() As Object) As Consulta
        Dim c As New Consulta With {.Título = título, .Sql = sql, .Conexão = ConnectionString}
        c.Valores.AddRange(valores)
        Return c
    End Function

    ''' <summary>The period's first and last moments.</summary>
    Private Function Início() As Date
        ' Midnight at the start of the first day, so rows from any hour of that day pass the >=
        ' test.
        Return DataInicial.Value.Date
    End Function

    Private Function Fim() As Date
        ' A final day D gives D+1 at midnight minus one second, that is D at 23:59:59, so rows
        ' stamped any time on D pass the <= test.
        Return DataFinal.Value.Date.AddDays(1).AddSeconds(-1)
    End Function

    ''' <summary>The checked line, sector and brand as tables and conditions added to a query on produtos.</summary>
    Private Sub LinhaSetorMarca(c As Consulta, ByRef tabelas As String, ByRef condições As String)
        ' Each checked box adds its table to the comma list as an implicit join. It also adds a
        ' condition tying that table's key to the product's estoque_* column and comparing its
        ' description with the combo text, and it adds that text as the next value. Conditions
        ' land after whatever condições already holds, so callers call this after their own ?
        ' marks and before any later ones.
        If CheckLinha.Checked Then
            tabelas &= ",linha"
            condições &= " and linha_codigo = estoque_linha and linha_descricao = ?"
            c.Valores.Add(Combolinha.Text)
        End If
        If CheckSetor.Checked Then
            tabelas &= ",setor"
            condições &= " and setor_codigo = estoque_setor and setor_descricao = ?"
            c.Valores.Add(ComboSetor.Text)
        End If
        If CheckMarca.Checked Then
            tabelas &= ",marca"
            condições &= " and marca.código = estoque_marca and marca.marca = ?"
            c.Valores.Add(ComboMarca.Text)
        End If
    End Sub

    ''' <summary>A text box's value as a condition ("" when the box is empty).</summary>
    Private Function Filtro(c As Consulta, caixa As TextBox, condição As String) As String
        ' A blank or whitespace-only box adds neither value nor condition; otherwise the trimmed
        ' text becomes the next value, and the returned condition must carry exactly one ? and be
        ' appended at once.
        If caixa.Text.Trim = "" Then Return ""
        c.Valores.Add(caixa.Text.Trim)
        Return condição
    End Function

    Private Function ConsultaFaturas() As Consulta
        ' Shared by the PDF list ListaFaturasAbastece and the workbook ListaFaturasExcel; the
        ' period bounds are its only values.
        Return Nova("Faturas do Período", "select f.número as Nota, f.emissão as Emissão, c.razaosocial as Cliente, f.cidade as Cidade, f.estado as UF, f.pedido as Pedido, f.totalnota as Total " &
                    "from fatura f, clientes c where f.cliente = c.codigocliente and f.emissão >= ? and f.emissão <= ? order by f.número", Início, Fim)
    End Function

    Private Function ConsultaItensNFSaída() As Consulta
        ' Items are joined to their note by number and listed in lançamento order within each
        ' note; ListaItensNFSaída and, through it, ListaFaturaItensPDF use it.
        Return Nova("Notas de Saída - Itens", "select f.número as Nota, f.emissão as Emissão, i.código as Produto, i.descrição as Descrição, i.qtde as Qtde, i.unitário as Unitário, i.total as Total " &
                    "from fatura f, itensnota i where i.númerodanota = f.número and f.emissão >= ? and f.emissão <= ? order by f.número, i.lançamento", Início, Fim)
    End Function

    ''' <summary>The items of the period's incoming invoices, as the entry list of 048_NotaFiscalEntrada reads them.</summary>
    Private Function ConsultaItensNFEntrada() As Consulta
        ' Shared by ListaItensNFEntrada_PDF, also reached from ListaItensNFEntrada, and by
        ' ListaItensNFEntradaExcel.
        Return Nova("Entrada Nota Fiscal", "select e.emissão as Emissão, e.nfiscal as Nota, f.forn_razao as Fornecedor, i.coditem as Produto, i.descrição as Descrição, i.qte as Qtde, i.unitário as Unitário, i.totitem as Total " &
                    "from entradas e, fornecedores f, itens_in i where e.emissão >= ? and e.emissão <= ? and e.codfor = f.forn_codigo and e.nfiscal = i.nfiscal order by e.emissão, e.nfiscal", Início, Fim)
    End Function

    Private Function ConsultaPosiçãoEstoque() As Consulta
        ' Starts with no values and an empty SQL, because the filters decide the table list and
        ' the values before the statement is assembled at the end.
        Dim c As Consulta = Nova("Posição de Estoque", "")
        Dim tabelas As String = "produtos"
        ' Codes are compared as text, so '0' and empty codes are left out while any code sorting
        ' after '0' passes.
        Dim condições As String = " where estoque_codigo > '0'"
        ' The questions are asked each time the query is built, so both PosiçãoEstoque (PDF) and
        ' PosiçãoDeEstoque (workbook) ask them; No narrows the list, Yes leaves it whole.
        If MsgBox("Listar produtos inativos ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then condições &= " and estoque_ativo = '1'"
        ' Stock is derived as estoque_anterior+entradas-saídas: 10 before, 5 in and 12 out give 3,
        ' which passes, while 0 or a negative result is dropped.
        If MsgBox("Listar produtos com estoque zero ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then condições &= " and estoque_anterior+entradas-saídas > 0"
        LinhaSetorMarca(c, tabelas, condições)
        ' Assembled only after LinhaSetorMarca, since that call may add tables and conditions;
        ' this query has no dates, so the filter values are its first values.
        c.Sql = "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_anterior+entradas-saídas as Estoque, estoque_customédio as Custo, estoque_tabela as Tabela, estoque_codbarras as Barras from " & tabelas & condições & " order by estoque_codigo"
        Return c
    End Function

    Private Function ConsultaPosiçãoEstoqueContábil() As Consulta
        ' Lists only positive stock; Total is stock times average cost, e.g. 4 units at 2.50 give
        ' 10.00. Shared by PosiçãoEstoque_Gerancial and PosiçãoEstoqueContábil_Emp.
        Return Nova("Posição de Estoque (Contábil)", "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_anterior+entradas-saídas as Estoque, estoque_customédio as Custo, " &
                    "(estoque_anterior+entradas-saídas)*estoque_customédio as Total from produtos where estoque_anterior+entradas-saídas > 0 order by estoque_codigo")
    End Function

    ''' <summary>The period's sales (movimento, tipo 'S') item by item, with the line/sector/brand filters.</summary>
    Private Function ConsultaMovimentoDeVendas(título As String, ParamArray colunas() As String) As Consulta
        ' Início and Fim go in first to match the two date ? marks in condições, and
        ' LinhaSetorMarca's values follow them.
        Dim c As Consulta = Nova(título, "", Início, Fim)
        Dim tabelas As String = "movimento, produtos"
        Dim condições As String = " where codpro = estoque_codigo and tipo = 'S' and data >= ? and data <= ?"
        LinhaSetorMarca(c, tabelas, condições)
        ' Each extra column string is joined on right after Total, so it must start with a comma,
        ' as MovimentodeVendasLinhaSetorMarcaExcel's does; passing none leaves the six base
        ' columns.
        c.Sql = "select data as Data, codpro as Produto, estoque_descrição as Descrição, qte as Qtde, valunitário as Unitário, qte*valunitário as Total" & String.Join("", colunas) &
                " from " & tabelas & condições & " order by data, codpro"
        Return c
    End Function

    ''' <summary>The period's sales summed by product; Contendo filters the description, ordem sorts.</summary>
    Private Function ConsultaVendasPorProduto(título As String, ordem As String) As Consulta
        Dim c As Consulta = Nova(título, "", Início, Fim)
        Dim tabelas As String = "movimento, produtos"
        Dim condições As String = " where codpro = estoque_codigo and tipo = 'S' and data >= ? and data <= ?"
        LinhaSetorMarca(c, tabelas, condições)
        ' The product code filter comes after the line, sector and brand values, matching its
        ' place in the SQL.
        condições &= Filtro(c, txtCodpro, " and codpro = ?")
        ' Applies only while the box is both visible and filled; the text is wrapped in % so any
        ' description containing it matches.
        If txtContendoDescrição.Visible And txtContendoDescrição.Text.Trim <> "" Then
            condições &= " and estoque_descrição like ?"
            c.Valores.Add("%" & txtContendoDescrição.Text.Trim & "%")
        End If
        ' ordem becomes the whole order by clause: callers pass codpro to list by product code,
        ' while the ABC lists pass a descending sum so the biggest sellers come first.
        c.Sql = "select codpro as Produto, estoque_descrição as Descrição, sum(qte) as Qtde, sum(qte*valunitário) as Total from " & tabelas & condições &
                " group by codpro, estoque_descrição order by " & ordem
        Return c
    End Function

    Private Function ConsultaMovimentoResumo() As Consulta
        ' One row per sale date; count(*) counts movement lines, not documents.
        Return Nova("Movimento de Vendas Resumo", "select data as Data, count(*) as Itens, sum(qte) as Qtde, sum(qte*valunitário) as Total from movimento where tipo = 'S' and data >= ? and data <= ? group by data order by data", Início, Fim)
    End Function

    Private Function ConsultaTransferência() As Consulta
        Dim c As Consulta = Nova("Transferência de estoque", "", Início, Fim)
        c.Sql = "select data as Data, código as Código, estoque_descrição as Descrição, anterior as Anterior, qte as Enviado, obs as Loja from ajuste, produtos where código = estoque_codigo and data >= ? and data <= ?"
        ' Only an item selected in ComboFiltro1 narrows the list, and its text may appear anywhere
        ' inside obs; with no selection every transfer of the period is listed.
        If ComboFiltro1.SelectedIndex <> -1 Then
            c.Sql &= " and obs like ?"
            c.Valores.Add("%" & ComboFiltro1.Text & "%")
        End If
        ' Appended last so the optional condition stays inside the where clause.
        c.Sql &= " order by data, código"
        Return c
    End Function

    Private Function ConsultaTabelaPreços() As Consulta
        Dim c As Consulta = Nova("Tabela de Preços", "")
        Dim tabelas As String = "produtos"
        ' The same query serves tabelaPreços, TabeladepreçosSintetica and tabelaPreçosExcel, so
        ' CheckSintético, not the caller, picks the three-column form.
        Dim condições As String = " where estoque_ativo = '1'"
        LinhaSetorMarca(c, tabelas, condições)
        If CheckSintético.Checked Then
            c.Sql = "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_tabela as Tabela from " & tabelas & condições & " order by estoque_descrição"
        Else
            c.Sql = "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_unidade as Un, estoque_avista as AVista, estoque_tabela as Tabela, estoque_promocao as Promoção from " &
                    tabelas & condições & " order by estoque_descrição"
        End If
        Return c
    End Function

    Private Function ConsultaComissão() As Consulta
        ' Sales are summed per seller and the rate applied to the sum, so 1,000.00 of sales at a
        ' rate of 5 gives 50.00; grouping also by v.comissão lets the rate be shown as a plain
        ' column.
        Return Nova("Comissão Vendas (Caixa)", "select v.nome as Vendedor, sum(m.qte*m.valunitário) as Vendas, v.comissão as Perc, sum(m.qte*m.valunitário)*v.comissão/100 as Comissão " &
                    "from movimento m, vendedores v where m.vendedor = v.código and m.tipo = 'S' and m.data >= ? and m.data <= ? group by v.nome, v.comissão order by v.nome", Início, Fim)
    End Function

    Private Function ConsultaVendasPorCliente() As Consulta
        Dim c As Consulta = Nova("Vendas por cliente", "", Início, Fim)
        ' Filtro runs while this expression is evaluated, after Nova has added the dates, so a
        ' customer code becomes the third value, matching the third ?.
        c.Sql = "select c.codigocliente as Cliente, c.razaosocial as Nome, sum(m.qte) as Qtde, sum(m.qte*m.valunitário) as Total from movimento m, clientes c " &
                "where m.clifor = c.codigocliente and m.tipo = 'S' and m.data >= ? and m.data <= ?" & Filtro(c, txtCodcli, " and c.codigocliente = ?") &
                " group by c.codigocliente, c.razaosocial order by c.razaosocial"
        Return c
    End Function

    Private Function ConsultaCaixaResumo() As Consulta
        Return Nova("Caixa - Resumo recebimentos", "select recebimento as Recebimento, count(*) as Lançamentos, sum(valor) as Valor from caixa where data >= ? and data <= ? group by recebimento order by recebimento", Início, Fim)
    End Function

    Private Function ConsultaResumoRecebimentos(título As String, pagos As Boolean) As Consulta
        ' pagos True keeps only titles with a payment date; False adds no payment condition, so
        ' paid and open titles both appear. The period is tested on the due date.
        Return Nova(título, "select r.vencimento as Vencimento, r.numerotitulo as Título, r.parcela as Parcela, c.razaosocial as Cliente, r.valor as Valor, r.pagamento as Pagamento " &
                    "from recebimento r, clientes c where r.idcliente = c.codigocliente and r.vencimento >= ? and r.vencimento <= ?" & IIf(pagos, " and r.pagamento is not null", "") &
                    " order by r.vencimento, r.numerotitulo", Início, Fim)
    End Function

    Private Function ConsultaResumoPagamentos(pagos As Boolean) As Consulta
        Dim c As Consulta = Nova("Resumo Pagamentos", "", Início, Fim)
        ' Filtro is evaluated inside this expression after the dates, so a supplier code, when
        ' given, is the third value; the optional checks below append their ? and value in the
        ' same order.
        c.Sql = "select p.vencimento as Vencimento, p.numerotitulo as Título, f.forn_razao as Fornecedor, p.valor as Valor, p.pagamento as Pagamento, p.ccusto as CCusto " &
                "from pagamento p, fornecedores f where p.idfornecedor = f.forn_codigo and p.vencimento >= ? and p.vencimento <= ?" & IIf(pagos, " and p.pagamento is not null", "") &
                Filtro(c, txtCodFor, " and p.idfornecedor = ?")
        If CheckCCusto.Checked Then
            c.Sql &= " and p.ccusto = ?"
            ' Appending "" turns a Nothing SelectedValue into an empty string, so a value is
            ' always supplied for the ?.
            c.Valores.Add(ComboCCusto.SelectedValue & "")
        End If
        If CheckDespesa.Checked Then
            c.Sql &= " and p.tipodespesa = ?"
            c.Valores.Add(ComboDespesa.SelectedValue & "")
        End If
        If CheckDocumentos.Checked Then
            c.Sql &= " and p.tipo = ?"
            c.Valores.Add(ComboDocumento.SelectedValue & "")
        End If
        c.Sql &= " order by p.vencimento, p.numerotitulo"
        Return c
    End Function

    Private Function ConsultaSat(comChave As Boolean) As Consulta
        ' comChave adds only the key column; ListaSat and ListaSatExcel pass False,
        ' ListaSat_codBarras passes True.
        Dim c As Consulta = Nova("Relatório SAT Fiscal", "select pedido as Pedido, data as Data, ncfe as CFe, valor as Valor, cpf as CPF" & IIf(comChave, ", chave as Chave", "") &
                                 " from PedidosSAT where data >= ? and data <= ? order by data, pedido", Início, Fim)
        ' These rows are read from the SAT database instead of the main one that Nova set.
        c.Conexão = ConnectionStringSAT
        Return c
    End Function

    Private Function ConsultaDespesas() As Consulta
        Return Nova("Relatório de Despesas (Caixa)", "select data as Data, documento as Documento, obs as Obs, valor as Valor from caixa where dc = 'D' and data >= ? and data <= ? order by data", Início, Fim)
    End Function

    Private Function ConsultaPedidos() As Consulta
        Dim c As Consulta = Nova("Lista Pedidos do período", "", Início, Fim)
        ' Rows with lançamento 0 are read here as whole orders (cliente, valor, statuspedido),
        ' while the item lists use rows with lançamento > 0 (produto, qte).
        c.Sql = "select p.número as Pedido, p.data as Data, c.razaosocial as Cliente, p.vendedor as Vendedor, p.valor as Valor, p.statuspedido as Status from pedidos p, clientes c " &
                "where p.lançamento = 0 and p.cliente = c.codigocliente and p.data >= ? and p.data <= ?" & Filtro(c, txtCodcli, " and p.cliente = ?")
        ' The number range applies only when both boxes are filled; Val gives 0 for text without
        ' leading digits. Its two values follow the optional customer code, as their ? marks do.
        If txtPedidoInicial.Text.Trim <> "" And txtPedidoFinal.Text.Trim <> "" Then
            c.Sql &= " and p.número >= ? and p.número <= ?"
            c.Valores.Add(Val(txtPedidoInicial.Text))
            c.Valores.Add(Val(txtPedidoFinal.Text))
        End If
        ' Kept as the final clause because PedidosStatus_XLS inserts its status condition in front
        ' of this " order by".
        c.Sql &= " order by p.número"
        Return c
    End Function

    Private Function ConsultaPedidosNãoFaturados() As Consulta
        ' An order counts as not invoiced when numnota is null or empty.
        Return Nova("Pedidos Não Faturados", "select p.número as Pedido, p.data as Data, c.razaosocial as Cliente, p.valor as Valor from pedidos p, clientes c " &
                    "where p.lançamento = 0 and p.cliente = c.codigocliente and (p.numnota is null or p.numnota = '') and p.data >= ? and p.data <= ? order by p.número", Início, Fim)
    End Function

    Private Function ConsultaCurvaABCPedidos(título As String, ordem As String) As Consulta
        ' Reads the item rows (lançamento > 0) of pedidos, summed per product; ordem is the order
        ' by clause picked by the two ABC workbook callers.
        Return Nova(título, "select produto as Produto, descrição as Descrição, sum(qte) as Qtde, sum(qte*valor) as Total from pedidos where lançamento > 0 and data >= ? and data <= ? " &
                    "group by produto, descrição order by " & ordem, Início, Fim)
    End Function

#End Region

#Region "Relatórios"

    ' Lista ABASTECE/RENOVE
    Private Sub ListaFaturasAbastece()
        RelatórioPDF(ConsultaFaturas())
    End Sub

    Private Sub ListaFretes()
        ' The carrier filter compares ComboFiltro1's text exactly, and an empty box lists every
        ' carrier; sorting by carrier first keeps each carrier's notes together.
        Dim c As Consulta = Nova("Fretes do período/Transportadora", "", Início, Fim)
        c.Sql = "select t.empresa as Transportadora, f.número as Nota, f.emissão as Emissão, c.razaosocial as Cliente, f.qtevolume as Volumes, f.pesobruto as Peso, f.frete as Frete " &
                "from fatura f, clientes c, transportadora t where f.cliente = c.codigocliente and t.código = f.transportadora and f.emissão >= ? and f.emissão <= ?"
        If ComboFiltro1.Text <> "" Then
            c.Sql &= " and t.empresa = ?"
            c.Valores.Add(ComboFiltro1.Text)
        End If
        c.Sql &= " order by t.empresa, f.número"
        RelatórioPDF(c)
    End Sub

    Private Sub ListaCustos()
        ' Reads entry items alone, dated by i.dataentrada, so no supplier join is needed.
        RelatórioPDF(Nova("Entradas/Custo", "select i.dataentrada as Entrada, i.nfiscal as Nota, i.coditem as Produto, i.descrição as Descrição, i.qte as Qtde, i.unitário as Custo, i.totitem as Total " &
                          "from itens_in i where i.dataentrada >= ? and i.dataentrada <= ? order by i.dataentrada, i.nfiscal", Início, Fim))
    End Sub

    Private Sub ListaItensNFSaída()
        RelatórioPDF(ConsultaItensNFSaída())
    End Sub

    Private Sub ListaItensNFEntrada()
        ListaItensNFEntrada_PDF()
    End Sub

    Private Sub ListaPedidosNãoEntregues()
        ' An invoice counts as not delivered when its order header has no datarecebida.
        RelatórioPDF(Nova("Pedidos Faturados e não enviados", "select f.número as Nota, f.emissão as Emissão, p.número as Pedido, c.razaosocial as Cliente, f.totalnota as Total " &
                          "from fatura f, pedidos p, clientes c where f.pedido = p.número and p.lançamento = 0 and p.datarecebida is null and f.cliente = c.codigocliente " &
                          "and f.emissão >= ? and f.emissão <= ? order by f.número", Início, Fim))
    End Sub

    Private Sub ProdutosVendasPorPeríodoExcel()
        RelatórioExcel(ConsultaVendasPorProduto("Produtos - Vendas por período", "codpro"))
    End Sub

    Private Sub GiroDeEstoque()
        ' Stock is part of the grouping so it can be shown beside summed sales; products with no
        ' sales in the period are absent because the join needs a movement row.
        RelatórioPDF(Nova("Giro de estoque", "select estoque_codigo as Produto, estoque_descrição as Descrição, estoque_anterior+entradas-saídas as Estoque, sum(qte) as Vendas " &
                          "from produtos, movimento where codpro = estoque_codigo and tipo = 'S' and data >= ? and data <= ? " &
                          "group by estoque_codigo, estoque_descrição, estoque_anterior+entradas-saídas order by estoque_codigo", Início, Fim))
    End Sub

    Private Sub PedidosFaltasPrazo_XLS()
        ' Lists only order item lines whose faltas is above zero, with their delivery date.
        RelatórioExcel(Nova("Pedidos - Faltas-Prazo", "select número as Pedido, data as Data, produto as Produto, descrição as Descrição, qte as Qtde, faltas as Faltas, dataentrega as Prazo " &
                            "from pedidos where lançamento > 0 and faltas > 0 and data >= ? and data <= ? order by número, lançamento", Início, Fim))
    End Sub

    Private Sub FenraNoImportados()
        Dim c As Consulta = Nova("FenraNo - importados", "select dataimportação as Importação, dataarquivo as Arquivo, nome as Nome, horário as Horário, qtdepedidos as Pedidos, " &
                                 "pedidoinicial as Inicial, pedidofinal as Final from fenraNo where dataimportação >= ? and dataimportação <= ? order by dataimportação", Início, Fim)
        ' Rows are read from the FenraNo database set here, not the main one.
        c.Conexão = ConnectionStringFenraNo
        RelatórioPDF(c)
    End Sub

    Private Sub PedidosNãoFaturados()
        RelatórioPDF(ConsultaPedidosNãoFaturados())
    End Sub

    Private Sub PedidosNãoFaturadosSintético()
        ' Sums the item lines of orders still without an invoice number, per product.
        RelatórioPDF(Nova("Pedidos Não Faturados - Sintético", "select produto as Produto, descrição as Descrição, sum(qte) as Qtde, sum(qte*valor) as Total from pedidos " &
                          "where lançamento > 0 and (numnota is null or numnota = '') and data >= ? and data <= ? group by produto, descrição order by produto", Início, Fim))
    End Sub

    Private Sub RomaneioDeEntrega()
        ' Sorted by city and then number, so the notes for one city come together.
        RelatórioPDF(Nova("Romaneio de Entrega", "select f.cidade as Cidade, f.número as Nota, f.pedido as Pedido, c.razaosocial as Cliente, f.endereço as Endereço, f.bairro as Bairro, " &
                          "f.qtevolume as Volumes, f.pesobruto as Peso from fatura f, clientes c where f.cliente = c.codigocliente and f.emissão >= ? and f.emissão <= ? order by f.cidade, f.número", Início, Fim))
    End Sub

    Private Sub SeparaçãoDiáriaPorPedido()
        RelatórioPDF(Nova("Separação diária por pedido", "select número as Pedido, produto as Produto, descrição as Descrição, qte as Qtde, localização as Local from pedidos " &
                          "where lançamento > 0 and data >= ? and data <= ? order by número, lançamento", Início, Fim))
    End Sub

    ''' <summary>A workbook, as both the PDF and the Excel lists call it.</summary>
    Private Sub PosiçãoDeEstoque()
        RelatórioExcel(ConsultaPosiçãoEstoque())
    End Sub

    Private Sub ListadeProdutos()
        RelatórioPDF(Nova("Lista de Produtos", "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_unidade as Un, estoque_codbarras as Barras, estoque_tabela as Tabela from produtos order by estoque_codigo"))
    End Sub

    Private Sub ListaLocal()
        RelatórioPDF(Nova("Lista Local", "select estoque_local as Local, estoque_codigo as Código, estoque_descrição as Descrição, estoque_anterior+entradas-saídas as Estoque from produtos order by estoque_local, estoque_codigo"))
    End Sub

    Private Sub ListaFaturasValor()
        ' An invoice appears once per receivable linked by r.notafiscal, and one with no
        ' receivable is left out by the join.
        RelatórioPDF(Nova("Faturas do Período / Recebimentos", "select f.número as Nota, f.emissão as Emissão, c.razaosocial as Cliente, f.totalnota as Total, r.numerotitulo as Título, r.vencimento as Vencimento, r.valor as Valor " &
                          "from fatura f, clientes c, recebimento r where f.cliente = c.codigocliente and r.notafiscal = f.número and f.emissão >= ? and f.emissão <= ? order by f.número, r.vencimento", Início, Fim))
    End Sub

    Private Sub PosiçãoDeEstoqueArmazem()
        ' Only products with an armazem row appear; Armazem shows that quantity beside the overall
        ' stock.
        RelatórioPDF(Nova("Posição de estoque Armazem", "select a.código as Código, estoque_descrição as Descrição, a.qte as Armazem, estoque_anterior+entradas-saídas as Estoque from armazem a, produtos where a.código = estoque_codigo order by a.código"))
    End Sub

    ' Lista ZALDENIX
    Private Sub ZaldenixListaRecebimentosPDF()
        ' The period is tested on the payment date, so only titles paid within it appear.
        RelatórioPDF(Nova("Recebimentos do Período", "select r.pagamento as Pagamento, r.numerotitulo as Título, c.razaosocial as Cliente, r.valor as Valor, r.valorpago as Pago " &
                          "from recebimento r, clientes c where r.idcliente = c.codigocliente and r.pagamento >= ? and r.pagamento <= ? order by r.pagamento", Início, Fim))
    End Sub

    Private Sub ZaldenixListaItensNotaPDF()
        RelatórioPDF(Nova("Faturamento Regional", "select estado as UF, cidade as Cidade, count(*) as Notas, sum(totalnota) as Total from fatura where emissão >= ? and emissão <= ? group by estado, cidade order by estado, cidade", Início, Fim))
    End Sub

    Private Sub ListaFaturaCFOPPDF()
        ' year and month split the period into calendar months; the period bounds still cut the
        ' first and last months where they fall.
        RelatórioPDF(Nova("Faturamento Mensal (CFOP)", "select year(f.emissão) as Ano, month(f.emissão) as Mês, i.cfop as CFOP, sum(i.total) as Total from fatura f, itensnota i " &
                          "where i.númerodanota = f.número and f.emissão >= ? and f.emissão <= ? group by year(f.emissão), month(f.emissão), i.cfop order by year(f.emissão), month(f.emissão), i.cfop", Início, Fim))
    End Sub

    ''' <summary>The period's invoices with their nature of operation, as the invoice list of 047_NotaFiscal reads them.</summary>
    Private Sub ListaFaturaPDF()
        ' Invoices whose natureza has no match in the natureza table are left out by the join.
        RelatórioPDF(Nova("Lista Faturas do Período", "select f.número as Nota, n.descrição as Natureza, f.emissão as Emissão, c.razaosocial as Cliente, f.pedido as Pedido, f.estado as UF, f.totalnota as Total " &
                          "from fatura f, clientes c, natureza n where f.cliente = c.codigocliente and f.natureza = n.código and f.emissão >= ? and f.emissão <= ? order by f.número", Início, Fim))
    End Sub

    ' Lista GLASS
    Private Sub ListaFaturaPorEstado()
        RelatórioPDF(Nova("Faturas por estado", "select estado as UF, count(*) as Notas, sum(totalprodutos) as Produtos, sum(totalnota) as Total from fatura where emissão >= ? and emissão <= ? group by estado order by estado", Início, Fim))
    End Sub

    Private Sub ListaFaturaLucro()
        ' Cost uses each product's current average cost times the item quantity; Lucro is the
        ' note's product total minus that sum, e.g. 500.00 against 320.00 of cost gives 180.00.
        RelatórioPDF(Nova("Faturas Lucro", "select f.número as Nota, f.emissão as Emissão, f.totalprodutos as Produtos, sum(i.qtde*estoque_customédio) as Custo, f.totalprodutos-sum(i.qtde*estoque_customédio) as Lucro " &
                          "from fatura f, itensnota i, produtos where i.númerodanota = f.número and i.código = estoque_codigo and f.emissão >= ? and f.emissão <= ? " &
                          "group by f.número, f.emissão, f.totalprodutos order by f.número", Início, Fim))
    End Sub

    Private Sub ListaFaturaTransporte()
        ListaFretes()
    End Sub

    Private Sub PosiçãoEstoque()
        RelatórioPDF(ConsultaPosiçãoEstoque())
    End Sub

    Private Sub MovimentodeVendasResumo()
        RelatórioPDF(ConsultaMovimentoResumo())
    End Sub

    Private Sub MovimentodeVendasResumoMensal()
        RelatórioPDF(Nova("Movimento de Vendas Resumo Mensal", "select year(data) as Ano, month(data) as Mês, sum(qte) as Qtde, sum(qte*valunitário) as Total from movimento " &
                          "where tipo = 'S' and data >= ? and data <= ? group by year(data), month(data) order by year(data), month(data)", Início, Fim))
    End Sub

    Private Sub MovimentodeVendas_ABC_Valor()
        ' A descending sum of value puts the best-selling products first, the order an ABC curve
        ' reads.
        RelatórioPDF(ConsultaVendasPorProduto("Curva ABC por valor", "sum(qte*valunitário) desc"))
    End Sub

    Private Sub MovimentodeVendas_ABC_QTde()
        RelatórioPDF(ConsultaVendasPorProduto("Curva ABC por Qtde", "sum(qte) desc"))
    End Sub

    Private Sub ListaFaturasEDI()
        RelatórioExcel(Nova("Faturas EDI", "select f.número as Nota, f.emissão as Emissão, c.cgccpf as CNPJ, c.razaosocial as Cliente, f.pedido as Pedido, f.seupedido as PedCli, f.totalnota as Total, f.chave as Chave " &
                            "from fatura f, clientes c where f.cliente = c.codigocliente and f.emissão >= ? and f.emissão <= ? order by f.número", Início, Fim))
    End Sub

    Private Sub ListaFaturasEDI_MAel()
        ListaFaturasEDI()
    End Sub

    Private Sub MovimentodeVendas_Pedidos_ABC_Valor_Excel()
        RelatórioExcel(ConsultaCurvaABCPedidos("Curva ABC por valor (Pedidos)", "sum(qte*valor) desc"))
    End Sub

    Private Sub MovimentodeVendas_Pedidos_ABC_Qtde_Excel()
        RelatórioExcel(ConsultaCurvaABCPedidos("Curva ABC por Qtde (Pedidos)", "sum(qte) desc"))
    End Sub

    Private Sub ListaFaturasExcel()
        RelatórioExcel(ConsultaFaturas())
    End Sub

    ''' <summary>The period's orders; a status chosen in ComboFiltro1 (CodStatus) narrows them.</summary>
    Private Sub PedidosStatus_XLS()
        ' ConsultaPedidos' SQL holds exactly one " order by", at its end, so Replace slips the
        ' status condition just before it; that ? is then the last mark, matching CodStatus added
        ' last.
        Dim c As Consulta = ConsultaPedidos()
        If ComboFiltro1.Text.Trim <> "" Then
            c.Sql = c.Sql.Replace(" order by", " and p.statuspedido = ? order by")
            c.Valores.Add(CodStatus)
        End If
        RelatórioExcel(c)
    End Sub

    Private Sub ListapedidosdoPeriodoExcel()
        RelatórioExcel(ConsultaPedidos())
    End Sub

    Private Sub ResumoRecebimentosExcel_2()
        ' Only the exact text "Pagos" in ComboFiltro1 limits the list to paid titles; any other
        ' text lists all.
        RelatórioExcel(ConsultaResumoRecebimentos("Resumo Recebimentos", ComboFiltro1.Text = "Pagos"))
    End Sub

    Private Sub ResumoPagamentosExcel_2()
        RelatórioExcel(ConsultaResumoPagamentos(ComboFiltro1.Text = "Pagos"))
    End Sub

    ' Lista padrão (PDF)
    Private Sub MovimentodeVendas()
        RelatórioPDF(ConsultaMovimentoDeVendas("Movimento de vendas"))
    End Sub

    Private Sub MovimentodeVendasSintético()
        RelatórioPDF(ConsultaVendasPorProduto("Movimento de vendas Sintético", "codpro"))
    End Sub

    Private Sub tabelaPreços()
        RelatórioPDF(ConsultaTabelaPreços())
    End Sub

    Private Sub TabeladepreçosSintetica()
        RelatórioPDF(ConsultaTabelaPreços())
    End Sub

    Private Sub ComissãoVendasCaixa()
        RelatórioPDF(ConsultaComissão())
    End Sub

    Private Sub VendasPorCliente()
        RelatórioPDF(ConsultaVendasPorCliente())
    End Sub

    Private Sub ListaItensNFEntrada_PDF()
        RelatórioPDF(ConsultaItensNFEntrada())
    End Sub

    Private Sub CaixaResumoRecebimentos()
        RelatórioPDF(ConsultaCaixaResumo())
    End Sub

    Private Sub Vendasporproduto()
        RelatórioPDF(ConsultaVendasPorProduto("Vendas por produto no período", "codpro"))
    End Sub

    Private Sub ResumoRecebimentos()
        RelatórioPDF(ConsultaResumoRecebimentos("Resumo recebimentos Parcelados", False))
    End Sub

    Private Sub ListaSat()
        RelatórioPDF(ConsultaSat(False))
    End Sub

    Private Sub ListaDespesas()
        RelatórioPDF(ConsultaDespesas())
    End Sub

    Private Sub MovimentodeVendasPorPedido()
        ' numdoc groups the movement lines of each document per day.
        RelatórioPDF(Nova("Movimento de vendas por pedido", "select numdoc as Pedido, data as Data, count(*) as Itens, sum(qte*valunitário) as Total from movimento " &
                          "where tipo = 'S' and data >= ? and data <= ? group by numdoc, data order by data, numdoc", Início, Fim))
    End Sub

    Private Sub PedidosPorPeríodoResumo()
        ' Rows with lançamento 0 stand for whole orders here, counted and summed per day.
        RelatórioPDF(Nova("Pedidos por período (Resumo)", "select data as Data, count(*) as Pedidos, sum(valor) as Valor from pedidos where lançamento = 0 and data >= ? and data <= ? group by data order by data", Início, Fim))
    End Sub

    Private Sub PagamentosAgrupandoFiliais()
        RelatórioPDF(ConsultaResumoPagamentos(ComboFiltro1.Text = "Pagos"))
    End Sub

    Private Sub RecebimentosAgrupandoFiliais()
        RelatórioPDF(ConsultaResumoRecebimentos("Contas a Receber", False))
    End Sub

    Private Sub PosiçãoEstoque_Gerancial()
        RelatórioPDF(ConsultaPosiçãoEstoqueContábil())
    End Sub

    Private Sub ListaPedidosDoPeríodoPDF()
        RelatórioPDF(ConsultaPedidos())
    End Sub

    Private Sub ListaSat_codBarras()
        RelatórioPDF(ConsultaSat(True))
    End Sub

    Private Sub ListaFaturaItensPDF()
        ListaItensNFSaída()
    End Sub

    Private Sub PosiçãoEstoqueMínimo()
        ' Lists products whose derived stock is below estoque_minimo.
        Dim c As Consulta = Nova("Posição de estoque mínimo", "select estoque_codigo as Código, estoque_descrição as Descrição, estoque_anterior+entradas-saídas as Estoque, estoque_minimo as Mínimo " &
                                 "from produtos where estoque_anterior+entradas-saídas < estoque_minimo")
        ' This filter reads the box whenever it holds text, whether or not it is visible.
        If txtContendoDescrição.Text.Trim <> "" Then
            c.Sql &= " and estoque_descrição like ?"
            c.Valores.Add("%" & txtContendoDescrição.Text.Trim & "%")
        End If
        c.Sql &= " order by estoque_codigo"
        RelatórioPDF(c)
    End Sub

    ' Lista padrão (Excel)
    Private Sub MovimentodeVendasExcel()
        RelatórioExcel(ConsultaMovimentoDeVendas("Movimento de vendas"))
    End Sub

    Private Sub MovimentodeVendasSintéticoExcel()
        RelatórioExcel(ConsultaVendasPorProduto("Movimento de vendas Sintético", "codpro"))
    End Sub

    Private Sub MovimentodeVendasFiltroExcel()
        RelatórioExcel(ConsultaMovimentoDeVendas("Movimento de vendas Filtro"))
    End Sub

    Private Sub MovimentodeVendasLinhaSetorMarcaExcel()
        ' The extra columns come with their leading comma, as ConsultaMovimentoDeVendas requires.
        RelatórioExcel(ConsultaMovimentoDeVendas("Movimento de vendas Linha-Setor-Marca", ", estoque_linha as Linha, estoque_setor as Setor, estoque_marca as Marca"))
    End Sub

    Private Sub TransferênciaEstoqueExcel()
        RelatórioExcel(ConsultaTransferência())
    End Sub

    Private Sub tabelaPreçosExcel()
        RelatórioExcel(ConsultaTabelaPreços())
    End Sub

    Private Sub ComissãoVendasCaixaExcel()
        RelatórioExcel(ConsultaComissão())
    End Sub

    Private Sub VendasPorClienteExcel()
        RelatórioExcel(ConsultaVendasPorCliente())
    End Sub

    Private Sub ListaItensNFEntradaExcel()
        RelatórioExcel(ConsultaItensNFEntrada())
    End Sub

    Private Sub CaixaResumoRecebimentosExcel()
        RelatórioExcel(ConsultaCaixaResumo())
    End Sub

    Private Sub VendasporprodutoExcel()
        RelatórioExcel(ConsultaVendasPorProduto("Vendas por produto no período", "codpro"))
    End Sub

    Private Sub ResumoRecebimentosExcel()
        RelatórioExcel(ConsultaResumoRecebimentos("Resumo recebimentos Parcelados", False))
    End Sub

    Private Sub ListaSatExcel()
        RelatórioExcel(ConsultaSat(False))
    End Sub

    Private Sub ListaDespesasExcel()
        RelatórioExcel(ConsultaDespesas())
    End Sub

    Private Sub ListaClientesExcel()
        RelatórioExcel(Nova("Lista de Clientes", "select codigocliente as Código, razaosocial as Nome, cgccpf as CNPJ, rg_inscr as IE, email as Email, parametro1 as Parametro1, parametro2 as Parametro2 from clientes order by razaosocial"))
    End Sub

    Private Sub PosiçãoEstoqueContábil_Emp()
        RelatórioExcel(ConsultaPosiçãoEstoqueContábil())
    End Sub

#End Region

#Region "Saída"

    ''' <summary>
    ''' Returns Nothing after a message both when the query throws and when it yields no rows, so
    ''' callers only test for Nothing, and any table returned has at least one row.
    ''' </summary>
    Private Function Consultar(c As Consulta) As DataTable
        Dim tabela As New DataTable
        Try
            ' Each value is bound in list order under the name ?, since OleDb matches these
            ' parameters by position; Fill opens and closes the connection itself.
            Dim da As New OleDbDataAdapter(c.Sql, New OleDbConnection(c.Conexão))
            For Each valor As Object In c.Valores
                da.SelectCommand.Parameters.AddWithValue("?", valor)
            Next
            da.Fill(tabela)
        Catch ex As Exception
            MsgBox("ERRO: " & Err.Description)
            Return Nothing
        End Try
        If tabela.Rows.Count = 0 Then
            MsgBox("Sem registros no período.", vbInformation)
            Return Nothing
        End If
        Return tabela
    End Function

    Private Function Texto(valor As Object) As String
        ' DBNull becomes empty text, dates dd/MM/yyyy, and Double, Decimal and Single two decimals
        ' in the culture's format (3.456 gives 3.46); anything else uses its ToString.
        If IsDBNull(valor) Then Return ""
        If TypeOf valor Is Date Then Return Format(valor, "dd/MM/yyyy")
        If TypeOf valor Is Double Or TypeOf valor Is Decimal Or TypeOf valor Is Single Then Return FormatNumber(valor, 2)
        Return valor.ToString
    End Function

    ''' <summary>The rows as a PDF list: company, title and period, column captions, one line per row, page numbers.</summary>
    Private Sub RelatórioPDF(c As Consulta)
        Dim tabela As DataTable = Consultar(c)
        If tabela Is Nothing Then Exit Sub
        ' The wait cursor is set only once there are rows to print.
        Me.Cursor = Cursors.WaitCursor
        Dim Report As New Root.Reports.Report(New Root.Reports.PdfFormatter())
        Dim Arial As New Root.Reports.FontDef(Report, "Arial")
        Dim toolpanel As New Root.Reports.FontPropMM(Arial, 2)
        Dim negrito As New Root.Reports.FontPropMM(Arial, 2) With {.bBold = True}
        Dim titulo As New Root.Reports.FontPropMM(Arial, 4) With {.bBold = True}
        Dim caneta As New Root.Reports.PenPropMM(Report, 0.2, Color.Black)
        ' Splits 200 mm evenly among the columns, so 5 columns give 40 mm each.
        Dim largura As Double = 200 / tabela.Columns.Count
        Dim Page As Root.Reports.Page = Nothing
        ' Starting above 280 forces a new page before the first row.
        Dim linha As Double = 999
        Dim pagina As Integer = 0
        For Each registro As DataRow In tabela.Rows
            ' Captions sit at 22 mm, the rule 3 mm below, and rows begin 1 mm after it, 4 mm
            ' apart; rows at 26 to 278 mm give 64 per page before the next one passes 280.
            If linha > 280 Then
                Page = New Root.Reports.Page(Report)
                pagina += 1
                Page.AddCB_MM(5, New Root.Reports.RepString(titulo, Empresa.Nome))
                Page.AddLT_MM(190, 10, New Root.Reports.RepString(toolpanel, Today))
                Page.AddCB_MM(16, New Root.Reports.RepString(negrito, c.Título & " - " & Format(DataInicial.Value, "dd/MM/yyyy") & " a " & Format(DataFinal.Value, "dd/MM/yyyy")))
                Page.AddCB_MM(197, 292, New Root.Reports.RepString(toolpanel, "Página. " & pagina))
                linha = 22
                For i As Integer = 0 To tabela.Columns.Count - 1
                    Page.AddLT_MM(5 + i * largura, linha, New Root.Reports.RepString(negrito, tabela.Columns(i).ColumnName))
                Next
                linha += 3
                Page.AddLT_MM(5, linha, New Root.Reports.RepLineMM(caneta, 200, 0))
                linha += 1
            End If
            For i As Integer = 0 To tabela.Columns.Count - 1
                ' Each cell is cut to CInt(largura / 1.2) characters so text stays in its column;
                ' 7 columns give 28.57 mm and 24 characters.
                Page.AddLT_MM(5 + i * largura, linha, New Root.Reports.RepString(toolpanel, Mid(Texto(registro(i)), 1, CInt(largura / 1.2))))
            Next
            linha += 4
        Next
        ' Page is always set here, because Consultar never returns an empty table and so the loop
        ' made at least one page.
        Page.AddLT_MM(5, linha + 1, New Root.Reports.RepLineMM(caneta, 200, 0))
        Try
            ' Saves to Arquivo and opens it with the file's associated program; a failure in
            ' either shows one message, and the cursor is restored afterwards.
            Report.Save(Arquivo)
            Process.Start(Arquivo)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Relatório, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>The rows as a workbook: the column captions on row 1, one row per record, in the arquivos folder.</summary>
    Private Sub RelatórioExcel(c As Consulta)
        Dim tabela As DataTable = Consultar(c)
        If tabela Is Nothing Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Planilha As New Worksheet()
        For i As Integer = 0 To tabela.Columns.Count - 1
            ' Column i goes to letter Chr(65 + i), so column 0 is A and column 2 is C; row 1 holds
            ' the captions and record r goes to row r + 2.
            Planilha(Chr(65 + i) & "1") = New Cell(tabela.Columns(i).ColumnName)
            For r As Integer = 0 To tabela.Rows.Count - 1
                Dim valor As Object = tabela.Rows(r)(i)
                ' Dates, nulls, strings and non-numeric values go in as text through Texto, so a
                ' code string such as '007' keeps its zeros; other numeric values are written as
                ' Double.
                If TypeOf valor Is Date OrElse IsDBNull(valor) OrElse Not IsNumeric(valor) OrElse TypeOf valor Is String Then
                    Planilha(Chr(65 + i) & (r + 2)) = New Cell(Texto(valor))
                Else
                    Planilha(Chr(65 + i) & (r + 2)) = New Cell(CDbl(valor))
                End If
            Next
        Next
        ' The title keeps only letters and digits: "Curva ABC por valor (Pedidos)" becomes
        ' "CurvaABCporvalorPedidos".
        Dim nome As New String(c.Título.Where(AddressOf Char.IsLetterOrDigit).ToArray())
        ' The current date and time are appended with slashes turned to dashes and colons removed,
        ' so runs in different seconds write different files.
        Dim ArquivoExcel As String = App_Path() & "arquivos\" & nome & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
        ' The folder is created when missing, before Save writes into it.
        If Not Directory.Exists(App_Path() & "arquivos") Then Directory.CreateDirectory(App_Path() & "arquivos")
        Try
            Dim arquivoPesquisa As New Workbook
            arquivoPesquisa.Sheets.Add(Planilha)
            arquivoPesquisa.Save(ArquivoExcel, True)
            System.Diagnostics.Process.Start(ArquivoExcel)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try
        Cursor = Cursors.Default
    End Sub

#End Region

#Region "Filtros e pesquisas"

    ''' <summary>The window of 055_Produtos that reports a batch's progress: one form serves both parts.</summary>
    Private ReadOnly Property FrmImportarCSV As Global.Produtos.FrmImportarCSV
        Get
            ' Each read of the property builds a new window.
            Return New Global.Produtos.FrmImportarCSV
        End Get
    End Property

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Button3_Click(sender, e)
    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs) Handles Button3.Click
        procuraprodutos.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ExplorarClientes.ShowDialog()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ExplorarFornecedores.ShowDialog()
    End Sub

    Private Sub CheckLinha_CheckedChanged(sender As Object, e As EventArgs) Handles CheckLinha.CheckedChanged
        ' Each combo is usable only while its box is checked, and LinhaSetorMarca reads a combo
        ' only then.
        Combolinha.Enabled = CheckLinha.Checked
    End Sub

    Private Sub CheckSetor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetor.CheckedChanged
        ComboSetor.Enabled = CheckSetor.Checked
    End Sub

    Private Sub CheckMarca_CheckedChanged(sender As Object, e As EventArgs) Handles CheckMarca.CheckedChanged
        ComboMarca.Enabled = CheckMarca.Checked
    End Sub

    Private Sub txtCodcli_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodcli.KeyDown
        If e.KeyCode = Keys.Enter And txtCodcli.Text.Trim <> "" Then
            ' The customer found is kept in the form's Clientes field; Enter on a blank box does
            ' nothing, and a failed lookup leaves the name box as it was.
            Clientes = oClientes.ConsultarClientePorCódigo(txtCodcli.Text.Trim)
            If Clientes Is Nothing Then
                MsgBox("Cliente não encontrado.", vbInformation)
            Else
                txtDescriçãoCliente.Text = Clientes.RazaoSocial
            End If
        End If
    End Sub

    Private Sub txtPedidoInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedidoInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter makes the range a single order.
            txtPedidoFinal.Text = txtPedidoInicial.Text
            ' Focus moves to the final box so the copied number can be changed into a wider range.
            txtPedidoFinal.Focus()
        End If
    End Sub

#End Region

End Class
