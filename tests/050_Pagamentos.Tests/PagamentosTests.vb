' Drives the payables screens through their forms against a freshly built database, checking saved
' rows, screen fields, shown messages and written files. Each test starts with Abrir, which
' disposes leftover forms, recreates the data and opens the bill screen. Título and Receber then
' add bills and receipts, and AbrirFicha or AbrirConta open the financial sheet over them. Forms
' that open mid-test are handled through Caixas.AoAbrir, and shown message texts are read back
' from Caixas.Textos.
Imports Xunit

''' <summary>
''' Places the class in the xUnit collection Serial so its tests never run in parallel with others
''' of that collection. They all share the same database files, estoque.ini and
''' Application.OpenForms.
''' </summary>
<Collection("Serial")>
Public Class PagamentosTests

    ''' <summary>
    ''' Runs Dados.AjustarPasta once, before the first use of the class.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>Fresh data: supplier 5, customer 7, document type 1, account 1 (bank 237, account 12345) and the bill screen open.</summary>
    Private Function Abrir() As Pagamentos.Pagamentos
        ' Copies OpenForms to a list before disposing, because disposing a form changes the
        ' collection being enumerated.
        For Each aberto As Form In Application.OpenForms.Cast(Of Form).ToList()
            aberto.Dispose()
        Next
        Dados.Criar()
        ' Supplier 5 and customer 7 are the fixed ids that Título, Receber and the estoque.ini
        ' files written by the import tests refer to.
        Valor("insert into fornecedores (forn_codigo, forn_razao, forn_datacadastro) values (5, 'FORNECEDOR 5', #01/01/2020#)")
        Valor("insert into clientes (codigocliente, razaosocial) values (7, 'CLIENTE 7')")
        Valor("insert into Documentos (Documento, Descrição) values ('1', 'DUPLICATA')")
        Valor("insert into contacontabil (código, descrição, data, banco, conta, saldo, ativo) values (1, 'BANCO', #01/01/2026#, '237', '12345', 1000, 1)")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Pagamentos.Pagamentos)()
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Runs the SQL on emp01.mdb with the values filling its ? placeholders in order. Tests read
    ''' the returned value as a scalar for selects and ignore it for writes.
    ''' </summary>
    Private Function Valor(sql As String, ParamArray valores() As Object) As Object
        Return Dados.Consultar("emp01.mdb", sql, valores)
    End Function

    ''' <summary>
    ''' Adds a bill of supplier 5 with type 1 on account '1', issued ten days before its due date.
    ''' Without pagamento the column gets DBNull and the bill stays open. For example, Título("A",
    ''' Today.AddDays(-5), 100) gives an unpaid bill that is five days overdue.
    ''' </summary>
    Private Sub Título(número As String, vencimento As Date, quantia As Decimal, Optional pagamento As Object = Nothing)
        Valor("insert into Pagamento (NumeroTitulo, IdFornecedor, Tipo, Emissao, Valor, Vencimento, Pagamento, ContaContabil) values (?, 5, 1, ?, ?, ?, ?, '1')",
              número, vencimento.AddDays(-10), quantia, vencimento, If(pagamento, DBNull.Value))
    End Sub

    <Fact>
    Public Sub GravaEAbreUmTítulo()
        Dim f = Abrir()
        ' Backslashes are replaced before comparing so the connection string path matches
        ' Dados.Pasta whatever separator each uses.
        Assert.Contains(Dados.Pasta & "emp01.mdb", CStr(PagamentosModulo.ConnectionString).Replace("\", "/"))
        f.txtCodigo.Text = "5"
        f.txtNumDoc.Text = "NF-1"
        f.cbTipoDoc.Text = "DUPLICATA"
        f.DateVencimento.Value = #3/10/2026#
        ' The amount uses a decimal comma, so 150,50 must be stored as 150.5. The description
        ' DUPLICATA must be stored as its Documento code 1.
        f.txtValor.Text = "150,50"
        f.ComboFormaDepagamento.Text = "BOLETO"
        f.Salvar.PerformClick()
        Assert.Equal(150.5D, CDec(Valor("select valor from Pagamento where NumeroTitulo='NF-1' and IdFornecedor=5")))
        Assert.Equal(1, CInt(Valor("select tipo from Pagamento where NumeroTitulo='NF-1'")))

        ' After clearing these fields, Enter in the document number must reload the saved bill by
        ' its number: supplier name, amount formatted back as 150,50, type and due date.
        f.txtValor.Text = "" : f.cbTipoDoc.Text = "" : f.txtFornecedor.Text = ""
        Partes.Chamar(f, "txtNumDoc_KeyDown", f.txtNumDoc, New KeyEventArgs(Keys.Enter))
        Assert.Equal("FORNECEDOR 5", f.txtFornecedor.Text)
        Assert.Equal("150,50", f.txtValor.Text)
        Assert.Equal("DUPLICATA", f.cbTipoDoc.Text)
        Assert.Equal(#3/10/2026#, f.DateVencimento.Value.Date)

        ' Saving again with the same number and supplier must update the row rather than add one,
        ' leaving one bill worth 99.
        f.txtValor.Text = "99"
        f.Salvar.PerformClick()
        Assert.Equal(1, CInt(Valor("select count(*) from Pagamento")))
        Assert.Equal(99D, CDec(Valor("select valor from Pagamento where NumeroTitulo='NF-1'")))
        f.Close()
    End Sub

    ''' <summary>
    ''' Seeds bill A (overdue by five days), bill B (due in twenty days) and bill C (overdue but
    ''' paid two days ago), then opens the financial sheet from the bill screen.
    ''' </summary>
    Private Function AbrirFicha(f As Pagamentos.Pagamentos) As FichaFinanceira
        Título("A", Today.AddDays(-5), 100)
        Título("B", Today.AddDays(20), 200)
        Título("C", Today.AddDays(-40), 300, Today.AddDays(-2))
        f.Ficha.PerformClick()
        Return Partes.Formulário(Of FichaFinanceira)()
    End Function

    ''' <summary>
    ''' Joins one grid column's values with commas and skips the blank new-row placeholder. Column 2
    ''' holds the document number, and in the account views column 6 holds the running balance.
    ''' </summary>
    Private Function Linhas(ficha As FichaFinanceira, coluna As Integer) As String
        Return String.Join(",", ficha.DataFicha.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(coluna).Value)))
    End Function

    <Fact>
    Public Sub FichaPorSituação()
        Dim ficha = AbrirFicha(Abrir())
        ' Vencidos keeps only unpaid bills past their due date, so only A (100) remains, shown in
        ' salmon. C is overdue but paid, and B is not yet due.
        ficha.txtSaldoFicha.SelectedItem = "Vencidos"
        Assert.Equal("A", Linhas(ficha, 2))
        Assert.Equal("100,00", ficha.LblSaldo.Text)
        Assert.Equal(Color.Salmon, ficha.DataFicha.Rows(0).DefaultCellStyle.BackColor)
        ficha.txtSaldoFicha.SelectedItem = "Todos"
        Assert.Equal("C,A,B", Linhas(ficha, 2))
        Assert.Equal("600,00", ficha.LblSaldo.Text)
        ' A filter text that matches no bill, applied with Button1, empties the grid.
        ficha.txtFiltro.Text = "nada"
        ficha.Button1.PerformClick()
        Assert.Equal("", Linhas(ficha, 2))
        ficha.Close()
    End Sub

    ''' <summary>
    ''' Adds a receipt of customer 7 on account '1', built like Título: issued ten days before it is
    ''' due and left open unless pagamento is given.
    ''' </summary>
    Private Sub Receber(número As String, vencimento As Date, quantia As Decimal, Optional pagamento As Object = Nothing)
        Valor("insert into Recebimento (NumeroTitulo, IdCliente, Tipo, Emissao, Valor, Vencimento, Pagamento, contabil) values (?, 7, 1, ?, ?, ?, ?, '1')",
              número, vencimento.AddDays(-10), quantia, vencimento, If(pagamento, DBNull.Value))
    End Sub

    ''' <summary>Account 1: balance 1000 on 14/11/2026, 100 paid on 20/11, then bills and receipts of December.</summary>
    Private Function AbrirConta(extrato As Boolean) As FichaFinanceira
        Dim f = Abrir()
        ' Moves the account's balance date to 14/11/2026, so P0 (paid on 20/11 for 100) falls
        ' before the December period and the opening line becomes 1000 - 100 = 900.
        Valor("update contacontabil set data = #11/14/2026#")
        Título("P0", #11/20/2026#, 100, #11/20/2026#)
        Título("C", #12/5/2026#, 300, #12/5/2026#)
        Título("A", #12/3/2026#, 100)
        Título("B", #12/8/2026#, 200)
        Receber("R1", #12/6/2026#, 500, #12/6/2026#)
        Receber("R2", #12/7/2026#, 250)
        f.Ficha.PerformClick()
        Dim ficha = Partes.Formulário(Of FichaFinanceira)()
        ' The extract view lists settled entries and the cash-flow view lists open ones; both
        ' start from the same 900 opening line.
        If extrato Then ficha.checkExtrato.Checked = True Else ficha.CheckFluxo.Checked = True
        ficha.PeríodoInicial.Value = #12/1/2026#
        ficha.PeríodoFinal.Value = #12/10/2026#
        ficha.ComboContaContabil.SelectedIndex = 0
        Return ficha
    End Function

    <Fact>
    Public Sub ExtratoDaConta()
        Dim ficha = AbrirConta(True)
        ' Settled entries from 1 to 10/12 run as follows: 900, then C paid 300 on 5/12 gives 600,
        ' then R1 received 500 on 6/12 gives 1100. Debits total 300.
        Assert.Equal("Saldo Anterior,C,R1", Linhas(ficha, 2))
        Assert.Equal("900,00,600,00,1100,00", Linhas(ficha, 6))
        Assert.Equal("Saldo Atual: 1.100,00", ficha.LblSaldo.Text)
        Assert.Equal("Débitos: 300,00", ficha.Label6.Text)
        ' The three rows in fluxocaixa match the three lines the extract shows.
        Assert.Equal(3, CInt(Valor("select count(*) from fluxocaixa")))
        ficha.Close()
    End Sub

    <Fact>
    Public Sub FluxoDeCaixa()
        Dim ficha = AbrirConta(False)
        ' Open entries in due-date order run as follows: 900, A's 100 due 3/12 gives 800, R2's 250
        ' due 7/12 gives 1050, and B's 200 due 8/12 gives 850.
        Assert.Equal("Saldo Anterior,A,R2,B", Linhas(ficha, 2))
        Assert.Equal("900,00,800,00,1050,00,850,00", Linhas(ficha, 6))
        Assert.Equal("Saldo Atual: 850,00", ficha.LblSaldo.Text)
        ficha.Close()
    End Sub

    <Fact>
    Public Sub GráficoDoFluxo()
        Dim ficha = AbrirConta(False)
        Dim meses As String = Nothing
        ' For each chart series, records point 10's value and point 11's label and value, then
        ' closes the chart form.
        Caixas.AoAbrir = Sub(c)
                             If Not TypeOf c Is GráficoFluxo Then Return
                             Dim g = CType(c, GráficoFluxo).Chart1
                             meses = String.Join(";", g.Series.Select(Function(s) s.Name & ":" & s.Points(10).YValues(0) & "/" & s.Points(11).AxisLabel & "=" & s.Points(11).YValues(0)))
                             c.Close()
                         End Sub
        ficha.BtnGráfico.PerformClick()
        ' Point 11, labelled Dez, holds December's open totals: bills A + B = 100 + 200 = 300 and
        ' receipt R2 = 250.
        Assert.Equal("Pagamentos:0/Dez=300;Recebimentos:900/Dez=250", meses)
        ficha.Close()
    End Sub

    <Fact>
    Public Sub BaixaEmLoteESomaDosSelecionados()
        Dim ficha = AbrirFicha(Abrir())
        ficha.txtSaldoFicha.SelectedItem = "Todos"
        ficha.DataFicha.Rows(1).Selected = True
        ficha.DataFicha.Rows(2).Selected = True
        ficha.Button2.PerformClick()
        Assert.Equal("Soma: 300,00", ficha.LblSaldo.Text)
        ' Only A stays selected for the batch settle. A gets today's payment date, B stays unpaid,
        ' the action is logged under document A and the closing message is shown.
        ficha.DataFicha.Rows(2).Selected = False
        ficha.RadioBaixarSeleção.Checked = True
        ficha.DataFicha.Rows(1).Selected = True
        ficha.ComboAlterarLote.Text = "Baixar"
        ficha.Button1.PerformClick()
        Assert.Equal(Today, CDate(Valor("select pagamento from Pagamento where NumeroTitulo='A'")))
        Assert.True(IsDBNull(Valor("select pagamento from Pagamento where NumeroTitulo='B'")))
        Assert.Contains("documento: A", IO.File.ReadAllText(Dados.Pasta & "LOGwalleg.dat"))
        Assert.Equal("Operação Conluída.", Caixas.Textos.Last())
        ficha.Close()
    End Sub

    <Fact>
    Public Sub AbreOTítuloDaFicha()
        Dim f = Abrir()
        Dim ficha = AbrirFicha(f)
        ficha.txtSaldoFicha.SelectedItem = "Vencidos"
        ' Under Vencidos, row 0 is A. Double-clicking it loads A into the bill screen (supplier 5,
        ' document A) and hides the sheet.
        ficha.DataFicha.CurrentCell = ficha.DataFicha.Rows(0).Cells(0)
        Partes.Chamar(ficha, "DataFicha_CellDoubleClick", ficha.DataFicha, New DataGridViewCellEventArgs(0, 0))
        Caixas.Esperar(500)
        Assert.Equal("5", f.txtCodigo.Text)
        Assert.Equal("A", f.txtNumDoc.Text)
        Assert.False(ficha.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub RelatórioEmPdf()
        Dim ficha = AbrirFicha(Abrir())
        ficha.txtSaldoFicha.SelectedItem = "Todos"
        ' Earlier PDFs are deleted first so Assert.Single sees only the report written by Button4.
        For Each pdf In IO.Directory.GetFiles(Dados.Pasta, "*.pdf") : IO.File.Delete(pdf) : Next
        ficha.Button4.PerformClick()
        Assert.Single(IO.Directory.GetFiles(Dados.Pasta, "relatórioPagamentos-*.pdf"))
        ficha.Close()
    End Sub

    <Fact>
    Public Sub ImportaExtratoOfx()
        Dim f = Abrir()
        ' This current-account row for bank 237, account 12345 matches the account named in the
        ' OFX file below.
        Valor("insert into contacorrente (banco, conta) values ('237', '12345')")
        Dim ofx = Dados.Pasta & "extrato.ofx"
        ' A statement ending 10/12/2026 with a debit of -150.00 posted 05/12 and a credit of 80.50
        ' posted 15/12.
        IO.File.WriteAllLines(ofx, {"OFXHEADER:100", "<OFX>", "<BANKACCTFROM>", "<BANKID>0237", "<ACCTID>12345", "</BANKACCTFROM>",
            "<BANKTRANLIST>", "<DTSTART>20261201", "<DTEND>20261210",
            "<STMTTRN>", "<TRNTYPE>DEBIT", "<DTPOSTED>20261205", "<TRNAMT>-150.00", "<FITID>123456", "<CHECKNUM>1", "<MEMO>PAGTO FORNEC", "</STMTTRN>",
            "<STMTTRN>", "<TRNTYPE>CREDIT", "<DTPOSTED>20261215", "<TRNAMT>80.50", "<FITID>654321", "<CHECKNUM>2", "<MEMO>DEPOSITO", "</STMTTRN>",
            "</BANKTRANLIST>", "</OFX>"})
        ' estoque.ini names default supplier 5 for debits and default customer 7 for credits, and
        ' the imported bill and receipt are assigned to them.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Pagamentos]" & vbCrLf & "FornecedorPadrao=5" & vbCrLf & "[Recebimentos]" & vbCrLf & "ClientePadrao=7" & vbCrLf)
        Dim imp = Partes.Formulário(Of ImportarExtrato)()
        imp.Show()
        imp.txtarquivos.Text = ofx & vbCrLf
        Partes.Chamar(imp, "LerArquivoTexto")
        ' Reading the file yields bank 237 from BANKID 0237, account 12345, and the last
        ' reconciliation date from DTEND 20261210.
        Assert.Equal("237/12345/10/12/2026", imp.txtBanco.Text & "/" & imp.txtConta.Text & "/" & imp.txtUltimaDataConc.Text)
        Assert.Equal(2, imp.DataGridView1.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        imp.ComboContábil.SelectedIndex = 0
        Assert.True(imp.Button1.Enabled)
        ' Both statement rows are marked in column 6 and selected so the import takes them.
        For i = 0 To 1
            imp.DataGridView1.Rows(i).Cells(6).Value = "1"
            imp.DataGridView1.Rows(i).Selected = True
        Next
        imp.Button1.PerformClick()
        ' Each entry is saved under FITID-dd-MM-yyyy of its posting date. The debit becomes bill
        ' 123456-05-12-2026 worth 150 and due 5/12; the credit becomes receipt 654321-15-12-2026
        ' worth 80.5.
        Assert.Equal(150D, CDec(Valor("select valor from Pagamento where NumeroTitulo='123456-05-12-2026' and IdFornecedor=5")))
        Assert.Equal(#12/5/2026#, CDate(Valor("select vencimento from Pagamento where NumeroTitulo='123456-05-12-2026'")))
        Assert.Equal(80.5D, CDec(Valor("select valor from Recebimento where NumeroTitulo='654321-15-12-2026' and IdCliente=7")))
        ' The import stores the statement end date as DataConciliacao in estoque.ini.
        Assert.Contains("DataConciliacao=10/12/2026", IO.File.ReadAllText(Dados.Pasta & "estoque.ini"))
        ' Importing the same rows again is refused as already reconciled and adds no bill.
        imp.Button1.PerformClick()
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("lançamento já conciliado: 123456"))
        Assert.Equal(1, CInt(Valor("select count(*) from Pagamento")))
        imp.Close()
    End Sub

    ''' <summary>Bill NF-9 of supplier 5 paid by the given form of payment, then its tax slip screen driven by preencher.</summary>
    Private Sub Tributo(f As Pagamentos.Pagamentos, forma As String, preencher As Action(Of FrmTributos))
        ' Fills the bill fields the slip is tied to (number NF-9, amount 250,00) before opening
        ' the slip screen with the chosen form of payment.
        f.txtCodigo.Text = "5" : f.txtNumDoc.Text = "NF-9" : f.txtValor.Text = "250,00"
        f.ComboFormaDepagamento.Text = forma
        f.Tributos.PerformClick()
        preencher(Partes.Formulário(Of FrmTributos)())
    End Sub

    ''' <summary>
    ''' Reads one column of the slip row for bill NF-9 of supplier 5. The tests keep a single such
    ''' row so the value read is unambiguous.
    ''' </summary>
    Private Function Slip(coluna As String) As Object
        Return Valor("select " & coluna & " from Pagamento_Tributos where NumeroTitulo='NF-9' and IdFornecedor=5")
    End Function

    <Fact>
    Public Sub GuiaDeTributoDoTítulo()
        Dim f = Abrir()
        ' The company name and CNPJ in empresa.mdb feed the slip's contributor name and
        ' identifier.
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='EMPRESA TESTE', cgc='11222333000181'")
        Dim nome As String = Nothing
        ' In the first pass the screen opens showing tax code 01 - GPS and the company name;
        ' payment code item 7 is then chosen and saved.
        Tributo(f, "GPS", Sub(g)
                              nome = g.ComboCodTributo.Text & "/" & g.txtGPSNome.Text
                              g.comboGPSCodPagto.SelectedIndex = 7
                              g.Button1.PerformClick()
                          End Sub)
        Assert.Equal("01 - GPS/EMPRESA TESTE", nome)
        ' Item 7 stores receipt code 2100 with the company CNPJ as identifier, and both the
        ' principal and the bill keep 250.
        Assert.Equal("01/2100/11222333000181", Slip("CódigoTributo") & "/" & Slip("CódigoReceita") & "/" & Slip("Identificador"))
        Assert.Equal(250D, CDec(Slip("ValorPrincipal")))
        Assert.Equal(250D, CDec(Valor("select valor from Pagamento where NumeroTitulo='NF-9'")))

        ' The second pass reopens the saved slip with code 2100 shown. A fine of 10,00 raises the
        ' total to 260.
        Tributo(f, "GPS", Sub(g)
                              nome = g.comboGPSCodPagto.Text
                              g.txtGPSMultaJuros.Text = "10,00"
                              g.txtGPSValorTotal.Text = "260,00"
                              g.Button1.PerformClick()
                          End Sub)
        Assert.Equal("2100 - Empresas em Geral – CNPJ", nome)
        Assert.Equal(260D, CDec(Slip("ValorTotal")))
        Assert.Equal(10D, CDec(Slip("Multa")))
        ' Saving updates the bill's value to 260 and rewrites the existing slip row instead of
        ' adding one. It also logs the change to NF-9.
        Assert.Equal(260D, CDec(Valor("select valor from Pagamento where NumeroTitulo='NF-9'")))
        Assert.Equal(1, CInt(Valor("select count(*) from Pagamento_Tributos")))
        Assert.Contains("Alterando Pagamento. NF-9", IO.File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
        f.Close()
    End Sub

    <Fact>
    Public Sub GuiaDeContribuinteComChavesNoNomeGravaOTítulo()
        Dim f = Abrir()
        ' A company name containing braces must be stored in the slip as written, with no error
        ' message shown.
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='LOJA {CENTRO}', cgc='11222333000181'")
        Tributo(f, "GPS", Sub(g)
                              g.comboGPSCodPagto.SelectedIndex = 7
                              g.Button1.PerformClick()
                          End Sub)
        Assert.Equal("LOJA {CENTRO}", Slip("NomeContribuinte"))
        Assert.Equal(250D, CDec(Valor("select valor from Pagamento where NumeroTitulo='NF-9'")))
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaImpressaDeTítulos()
        Dim f = Abrir()
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='EMPRESA TESTE'")
        Título("A", #12/3/2026#, 100)
        Título("B", #12/8/2026#, 200)
        ' Z is due in March 2027, outside the 1/11 to 31/12/2026 range, so only A and B count.
        Título("Z", #3/8/2027#, 900)
        Dim previa As Boolean = False, títulos As Integer = -1
        ' When the preview opens it is marked and closed. Any other new form except the bill and
        ' print screens has ContadorMax recorded and is answered OK.
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is PrintPreviewDialog Then
                                 Caixas.Esperar(500)
                                 previa = True
                                 c.Close()
                             ElseIf c IsNot f AndAlso Not TypeOf c Is ImprimirDocumento Then
                                 títulos = ContadorMax
                                 c.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.Imprimir.PerformClick()
        Dim imp = Partes.Formulário(Of ImprimirDocumento)()
        imp.DateInicial.Value = #11/1/2026#
        imp.DateFinal.Value = #12/31/2026#
        imp.btImprimir.PerformClick()
        Assert.True(previa)
        Assert.Equal(2, títulos)
        ' After printing, ContadorMax is back to 0 and EmpresaRPT holds the company name.
        Assert.Equal(0, ContadorMax)
        Assert.Equal("EMPRESA TESTE", EmpresaRPT)
        ' Leaving the print screen disposes it and re-enables the bill screen.
        imp.btSair.PerformClick()
        Assert.True(imp.IsDisposed AndAlso f.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub IpvaGuardaPrincipalETotalEmSeusCampos()
        Dim f = Abrir()
        ' Interest of 5,00 on a paid total of 255,00 is stored as code 07, with principal 250 and
        ' total 255.
        Tributo(f, "IPVA", Sub(g)
                               g.txtDPVATJuros.Text = "5,00"
                               g.txtDPVATValorPago.Text = "255,00"
                               g.Button1.PerformClick()
                           End Sub)
        Assert.Equal("07/250/255", Slip("CódigoTributo") & "/" & CDec(Slip("ValorPrincipal")) & "/" & CDec(Slip("ValorTotal")))
        Dim telas As String = Nothing
        ' Reopening the slip shows principal and total back in their fields as 250,00 and 255,00.
        Tributo(f, "IPVA", Sub(g) telas = g.TxtDPVATValorTotal.Text & "/" & g.txtDPVATValorPago.Text)
        Assert.Equal("250,00/255,00", telas)
        f.Close()
    End Sub

    <Fact>
    Public Sub GuiasDarfGareGnre()
        Dim f = Abrir()
        ' Each item pairs a form of payment with the tax code its slip must get. The slip table is
        ' emptied first each time so Slip reads only the new row.
        For Each guia In {"DARF SIMPLES:03", "DARF:02", "GARE:05", "GNRE:00"}
            Valor("delete from Pagamento_Tributos")
            Tributo(f, guia.Split(":"c)(0), Sub(g)
                                                ' Only GNRE gets a fine of 7,00, and its stored
                                                ' total is still asserted as 250.
                                                If guia.StartsWith("GNRE") Then g.txtGNREMultaJuros.Text = "7,00"
                                                g.Button1.PerformClick()
                                            End Sub)
            Assert.Equal(guia.Split(":"c)(1) & "/250", Slip("CódigoTributo") & "/" & CDec(Slip("ValorTotal")))
        Next
        ' GNRE runs last, so the remaining slip row is its own and carries the fine of 7.
        Assert.Equal(7D, CDec(Slip("Multa")))
        f.Close()
    End Sub

    <Fact>
    Public Sub GnreMostraAMultaGravada()
        Dim f = Abrir()
        ' A saved GNRE slip with fine 7 and total 107 must show that fine when the screen opens
        ' for NF-9.
        Valor("insert into Pagamento_Tributos (NumeroTitulo, IdFornecedor, CódigoTributo, ValorPrincipal, Multa, JurosEncargos, ValorTotal) values ('NF-9', 5, '00', 100, 7, 0, 107)")
        Valor("update Pagamento_Tributos set Vencimento = #12/20/2026#")
        Dim multa As String = Nothing
        Tributo(f, "GNRE", Sub(g) multa = g.txtGNREMultaJuros.Text)
        Assert.Equal("7,00", multa)
        f.Close()
    End Sub

    <Fact>
    Public Sub TributoSemCasoOuSemDocumentoNãoGrava()
        Dim f = Abrir()
        Tributo(f, "GPS", Sub(g)
                              g.comboGPSCodPagto.SelectedIndex = 7
                              g.Button1.PerformClick()
                          End Sub)
        ' Choosing the unknown code 04 - DARJ, and then saving with an empty document number, each
        ' show their message and save nothing, so only the first slip remains.
        Tributo(f, "GPS", Sub(g)
                              g.ComboCodTributo.Enabled = True
                              g.ComboCodTributo.SelectedItem = "04 - DARJ"
                              g.Button1.PerformClick()
                              g.TxtNumDoc.Text = ""
                              g.Button1.PerformClick()
                              g.Close()
                          End Sub)
        Assert.Equal(1, CInt(Valor("select count(*) from Pagamento_Tributos")))
        Assert.Contains("Código de Tributo Inexistente.", Caixas.Textos)
        Assert.Contains("Verificar Documento e Fornecedor do Pagamento.", Caixas.Textos)
        f.Close()
    End Sub

    <Fact>
    Public Sub VencidosNoPeríodo()
        Dim ficha = AbrirFicha(Abrir())
        ficha.FiltrarPeríodo.Checked = True
        ' Filtering by due date from 60 days back to 60 ahead keeps all three bills (600);
        ' Vencidos then leaves only A (100).
        ficha.PeríodoInicial.Value = Today.AddDays(-60)
        ficha.PeríodoFinal.Value = Today.AddDays(60)
        ficha.ComboPeríodo.SelectedItem = "Vencimento"
        Assert.Equal("600,00", ficha.LblSaldo.Text)
        ficha.txtSaldoFicha.SelectedItem = "Vencidos"
        Assert.Equal("A", Linhas(ficha, 2))
        Assert.Equal("100,00", ficha.LblSaldo.Text)
        ficha.Close()
    End Sub

    <Fact>
    Public Sub ExtratoEmPdfETítuloDeCliente()
        Dim ficha = AbrirConta(True)
        For Each pdf In IO.Directory.GetFiles(Dados.Pasta, "*.pdf") : IO.File.Delete(pdf) : Next
        ficha.Button4.PerformClick()
        Assert.Single(IO.Directory.GetFiles(Dados.Pasta, "relatórioPagamentos-*.pdf"))
        ' In the extract, row 2 is receipt R1. Double-clicking it looks for the receipts module
        ' and reports that it was not found.
        ficha.DataFicha.CurrentCell = ficha.DataFicha.Rows(2).Cells(0)
        Partes.Chamar(ficha, "DataFicha_CellDoubleClick", ficha.DataFicha, New DataGridViewCellEventArgs(0, 2))
        Assert.Contains("Módulo Recebimentos, Não encontrado.", Caixas.Textos)
        ficha.Close()
    End Sub

    <Fact>
    Public Sub AgendaAutorizaEMudaVencimentoEmLote()
        Dim ficha = AbrirFicha(Abrir())
        ficha.txtSaldoFicha.SelectedItem = "Todos"
        ficha.RadioBaixarSeleção.Checked = True
        For Each ação In {"Agendar", "Autorizar", "Vencimento"}
            ficha.DataFicha.ClearSelection()
            ficha.DataFicha.Rows(If(ação = "Agendar", 1, 2)).Selected = True
            ficha.ComboAlterarLote.Text = ação
            ficha.Button1.PerformClick()
        Next
        Assert.Equal("True/False/True", Valor("select agendado from Pagamento where NumeroTitulo='A'") & "/" & CBool(Valor("select count(*) from Pagamento where NumeroTitulo='A' and autorizado")) & "/" & Valor("select autorizado from Pagamento where NumeroTitulo='B'"))
        Assert.Equal(Today, CDate(Valor("select vencimento from Pagamento where NumeroTitulo='B'")))
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Erro"))
        ficha.Close()
    End Sub

    <Fact>
    Public Sub EscolheOFornecedorDaLista()
        Abrir()
        Dim imp = Partes.Formulário(Of ImprimirDocumento)()
        imp.Show()
        imp.btProcurarForn.PerformClick()
        Dim explorar = Partes.Formulário(Of ExplorarFornecedores)()
        ' Searching for forn leaves only supplier 5. Double-clicking it writes 5 into the print
        ' screen's supplier code and hides the list.
        explorar.txtProcurar.Text = "forn"
        Assert.Equal(1, explorar.DataGridView1.RowCount)
        Partes.Chamar(explorar, "DataGridView1_DoubleClick")
        Assert.Equal("5", imp.txtCod.Text)
        Assert.False(explorar.Visible)
        imp.Close()
    End Sub

    <Fact>
    Public Sub ConfiguraçõesComSenha()
        Dim f = Abrir()
        ' The settings file holds an email under [recebimentos], which the settings screen must
        ' show.
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[recebimentos]" & vbCrLf & "email=cobranca@x.com" & vbCrLf)
        Dim lido As String = ""
        ' The password form first gets a wrong password, which shows Senha Inválida!, and then
        ' SenhaNova. The settings form records the email it read, sets the SMTP host and saves it
        ' to estoque.ini.
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is Recebimentos.frmsenha Then
                                 For Each senha In {"errada", "SenhaNova"}
                                     Partes.Controle(Of TextBox)(j, "TxtSenha").Text = senha
                                     Partes.Controle(Of Button)(j, "Button1").PerformClick()
                                 Next
                             ElseIf TypeOf j Is Recebimentos.ConfiguraçãoINI Then
                                 lido = Partes.Controle(Of TextBox)(j, "txtemail").Text
                                 Partes.Controle(Of TextBox)(j, "txtsmtp").Text = "smtp.local"
                                 Partes.Controle(Of Button)(j, "Button1").PerformClick()
                             End If
                         End Sub
        f.Configuração.PerformClick()
        Assert.Contains("Senha Inválida!", Caixas.Textos)
        Assert.Equal("cobranca@x.com", lido)
        Assert.Contains("smtp=smtp.local", IO.File.ReadAllText(Dados.Pasta & "estoque.ini"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaPorFornecedorTotalizaCadaFornecedor()
        Dim f = Abrir()
        ' Supplier 6 gets two bills of 300 (C and D) beside A of supplier 5, so the list ordered
        ' by supplier has two groups to total.
        Valor("insert into fornecedores (forn_codigo, forn_razao, forn_datacadastro) values (6, 'FORNECEDOR 6', #01/01/2020#)")
        Título("A", #12/3/2026#, 100)
        For Each número In {"C", "D"}
            Valor("insert into Pagamento (NumeroTitulo, IdFornecedor, Tipo, Emissao, Valor, Vencimento) values (?, 6, 1, #11/20/2026#, 300, #12/5/2026#)", número)
        Next
        Caixas.AoAbrir = Sub(c)
                             If TypeOf c Is PrintPreviewDialog Then
                                 Caixas.Esperar(500)
                                 c.Close()
                             ElseIf c IsNot f AndAlso Not TypeOf c Is ImprimirDocumento Then
                                 c.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.Imprimir.PerformClick()
        Dim imp = Partes.Formulário(Of ImprimirDocumento)()
        imp.DateInicial.Value = #11/1/2026#
        imp.DateFinal.Value = #12/31/2026#
        ' Both report types are printed in supplier order. Each must leave ContadorMax at 0 and
        ' show no exception message.
        For Each tipo In {"Completo", "Simples"}
            imp.cbTipoRelatorio.Text = tipo
            imp.CheckFornecedorOrdem.Checked = True
            imp.btImprimir.PerformClick()
            Assert.Equal(0, ContadorMax)
        Next
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.Contains("Exception"))
        imp.btSair.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub ExtratoComValorAcimaDeMil()
        Abrir()
        Valor("insert into contacorrente (banco, conta) values ('237', '12345')")
        Dim ofx = Dados.Pasta & "extrato.ofx"
        ' A single debit of -1500.00 checks that an amount above a thousand is imported whole, as
        ' 1500.
        IO.File.WriteAllLines(ofx, {"OFXHEADER:100", "<OFX>", "<BANKACCTFROM>", "<BANKID>0237", "<ACCTID>12345", "</BANKACCTFROM>",
            "<BANKTRANLIST>", "<DTSTART>20261201", "<DTEND>20261210",
            "<STMTTRN>", "<TRNTYPE>DEBIT", "<DTPOSTED>20261205", "<TRNAMT>-1500.00", "<FITID>123456", "<CHECKNUM>1", "<MEMO>ALUGUEL", "</STMTTRN>",
            "</BANKTRANLIST>", "</OFX>"})
        IO.File.WriteAllText(Dados.Pasta & "estoque.ini", "[Pagamentos]" & vbCrLf & "FornecedorPadrao=5" & vbCrLf)
        Dim imp = Partes.Formulário(Of ImportarExtrato)()
        imp.Show()
        imp.txtarquivos.Text = ofx & vbCrLf
        Partes.Chamar(imp, "LerArquivoTexto")
        imp.ComboContábil.SelectedIndex = 0
        imp.DataGridView1.Rows(0).Cells(6).Value = "1"
        imp.DataGridView1.Rows(0).Selected = True
        imp.Button1.PerformClick()
        Assert.Equal(1500D, CDec(Valor("select valor from Pagamento where NumeroTitulo='123456-05-12-2026'")))
        imp.Close()
    End Sub

    <Fact>
    Public Sub TipoDeDocumentoEmUsoNãoSeExclui()
        Abrir()
        ' Code 01 is used by bill T1; code 02 is not.
        Valor("insert into [Tipo de Documento] (Código, Descrição) values ('01', 'ALUGUEL')")
        Valor("insert into [Tipo de Documento] (Código, Descrição) values ('02', 'ENERGIA')")
        Valor("insert into Pagamento (NumeroTitulo, IdFornecedor, Valor, TipoDespesa) values ('T1', 5, 10, '01')")
        Dim t = Partes.Formulário(Of TipoDespesa)()
        t.Show()
        ' Row 1 (02) is deleted first so that row 0 still holds 01. Deleting 01 is then refused
        ' because T1 uses it, leaving only 01.
        For Each linha In {1, 0}
            t.DataGridView1.CurrentCell = t.DataGridView1.Rows(linha).Cells(0)
            t.Button3.PerformClick()
        Next
        Assert.Equal("01", CStr(Valor("select Código from [Tipo de Documento]")))
        Assert.Contains(Caixas.Textos, Function(x) x.StartsWith("Existem pagamentos vinculados"))
        t.Close()
    End Sub

    <Fact>
    Public Sub GuiaFgtsGuardaOTotal()
        Dim f = Abrir()
        ' An FGTS slip saved with no extra input stores code 11 and the bill's 250 as its total.
        Tributo(f, "FGTS", Sub(g) g.Button1.PerformClick())
        Assert.Equal("11/250", Slip("CódigoTributo") & "/" & CDec(Slip("ValorTotal")))
        f.Close()
    End Sub
End Class
