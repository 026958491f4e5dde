' Drives the receivables form and the screens it opens through xUnit, covering title lookup,
' saving, deleting, duplicate titles, the financial ledger, scheduled entries, printed listings,
' settings, bank slips and e-mail. Every test starts from the data that Dados.Criar sets up in the
' constructor, plus one client (code 10) and the lookup rows. Small helpers then seed titles or
' schedules. Controls are driven by setting their properties and by invoking protected key
' handlers or named event handlers through Partes.Chamar. The results are checked in the
' databases, in estoque.ini, in files on disk and in the message texts gathered in Caixas.Textos.
' Dialogs are answered by a Caixas.AoAbrir hook that a test installs before the click that opens
' them, and any child process a test starts is killed in a Finally block.
Imports System.IO
Imports TestSupport
Imports Xunit
Imports R = Recebimentos

''' <summary>
''' All tests share the database files, estoque.ini, the working folder and the shared fields of
''' RecebimentosModulo, so the xUnit collection keeps them from running in parallel.
''' </summary>
<Collection("Serial")>
Public Class RecebimentosTests
    Implements IDisposable

    ''' <summary>
    ''' A shared constructor runs once per test run, before the first instance is built, so the
    ''' folder is adjusted only once.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for every test, so this constructor runs before each one.
        ' The rows inserted here are the keys the helpers rely on: client 10, document type '1'
        ' (DUPLICATA), seller 3, cost centre 4 (VENDAS) and account 5 (RECEITAS). For example,
        ' Agendamento stores ccusto '4', and the schedule grid then shows "VENDAS".
        Dados.Criar()
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial, cgccpf, email) values (10, 'ALFA LTDA', '11.222.333/0001-81', 'alfa@x.com')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, estado, cep) values (10, 1, 'RUA UM', '5', 'CENTRO', 'SANTOS', 'SP', '11000000')")
        Dados.Consultar("emp01.mdb", "insert into documentos (documento, descrição) values ('1', 'DUPLICATA')")
        Dados.Consultar("emp01.mdb", "insert into vendedores (código, nome) values (3, 'VENDEDOR TRÊS')")
        Dados.Consultar("emp01.mdb", "insert into [centro de custo] (código, descrição) values (4, 'VENDAS')")
        Dados.Consultar("emp01.mdb", "insert into contacontabil (código, descrição) values (5, 'RECEITAS')")
        ' Caixas.Responder is called before any form opens, so prompts raised during a test are
        ' answered automatically. ExcluirTítulo relies on this to get past the delete confirmation
        ' without a queued answer.
        Caixas.Responder()
        ' The module's shared fields outlive a test within the same process, so they are reset
        ' here. Without the reset, a test that configures the company as SQL would leave
        ' TipoBcoDados set for the tests that follow it.
        Partes.Definir(GetType(R.RecebimentosModulo), "AcbrAtivo", False)
        Partes.Definir(GetType(R.RecebimentosModulo), "TipoBcoDados", Nothing) ' unset, as in a new process (a SQL Server company leaves it "SQL")
        ' File.Delete does not throw when the file is absent, so the first test runs cleanly too.
        File.Delete(Dados.Pasta & "visualizador.log")
    End Sub

    ''' <summary>
    ''' Runs after every test. Disposing the forms keeps a form or hidden dialog left by one test
    ''' from being found by Partes.Formulário in the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList first, because disposing a form removes it from the
        ' collection, and changing a collection while enumerating it throws.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Inserts one title for client 10 with type '1', issued 01/03/2024. Amounts are passed as text
    ''' with a decimal comma: "150,5" is stored as 150.5, and the form later shows it as "150,50".
    ''' When no payment date is given, DBNull is stored, so the title counts as open in the ledger's
    ''' "Em Aberto" filter.
    ''' </summary>
    Private Shared Sub Título(número As String, valor As String, vencimento As String, Optional pagamento As Object = Nothing)
        ' The ? placeholders are positional, so the arguments must follow the column order:
        ' number, value, due date, payment.
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento, pagamento) values (?, 10, '1', '01/03/2024', ?, ?, ?)",
                        número, valor, vencimento, If(pagamento, DBNull.Value))
    End Sub

    ' The form as the program starts it (My.Forms.Recebimentos), after its Load.
    Private Shared Function Tela() As R.Recebimentos
        ' The form is shown and then Caixas.Esperar is called, so the tests can read lists and the
        ' caption that are only filled while the form loads.
        Dim f = Partes.Formulário(Of R.Recebimentos)()
        f.Show()
        Caixas.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub AbrirNaEmpresaComAsListasEAPastaDeBoletos()
        ' This checks the state right after load, with no title typed: the caption shows the user,
        ' the three combo lists come from the constructor's rows, and the boletos/enviados folder
        ' exists. Assert.Empty(Caixas.Textos) fails if loading raised any message.
        Dim f = Tela()
        Assert.Contains("Usuário: 1-MASTER", f.Text)
        Assert.Contains("DUPLICATA", f.cbTipoDoc.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Assert.Contains("VENDEDOR TRÊS", f.txtVendedor.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Assert.Contains("VENDAS", f.txtCCusto.Items.Cast(Of Object).Select(Function(i) CStr(i)))
        Assert.True(Directory.Exists(Dados.Pasta & "nfe/boletos/enviados"))
        Assert.Empty(Caixas.Textos)
    End Sub

    ''' <summary>
    ''' OnKeyPress is protected, so it is invoked through Partes.Chamar. Chr(13) is the carriage
    ''' return that the form's KeyPress handlers treat as Enter.
    ''' </summary>
    Private Shared Sub Enter(controle As Control)
        Partes.Chamar(controle, "OnKeyPress", New KeyPressEventArgs(Chr(13)))
    End Sub

    ''' <summary>
    ''' Looks up a title the way a user does, by typing its number and pressing Enter. The extra
    ''' Esperar lets the lookup finish before the caller reads the fields.
    ''' </summary>
    Private Shared Function Buscar(número As String) As R.Recebimentos
        Dim f = Tela()
        f.txtNumDoc.Text = número
        Enter(f.txtNumDoc)
        Caixas.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub LocalizarTítuloPeloNúmero()
        ' The amount "150,5" is stored as 150.5, and the lookup shows it with two decimals as
        ' "150,50". After a title is found, the number field is disabled until the screen is
        ' cleared; LimparTela checks that it becomes enabled again.
        Título("T1", "150,5", "10/04/2024")
        Dim f = Buscar("T1")
        Assert.Equal("ALFA LTDA", f.txtCliente.Text)
        Assert.Equal("10", f.txtCodigo.Text)
        Assert.Equal("150,50", f.txtValor.Text)
        Assert.Equal("DUPLICATA", f.cbTipoDoc.Text)
        Assert.False(f.txtNumDoc.Enabled)
    End Sub

    <Fact>
    Public Sub TítuloEmDuplicidadeExcluídoNaLista()
        ' The same number T2 is inserted for client 10 and for client 20. Looking it up finds two
        ' rows, which raises the warning and opens the Duplicidades grid with both titles.
        Título("T2", "10", "10/04/2024")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (20, 'BETA SA')")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, emissao, valor, vencimento) values ('T2', 20, '02/03/2024', 20, '10/04/2024')")
        Buscar("T2")
        Assert.Contains("Atenção! existem titulos em duplicidade, verificar.", Caixas.Textos)
        Dim d = Partes.Formulário(Of R.Duplicidades)()
        Assert.Equal(2, d.DataDuplicidades.Rows.Count)
        ' Selecting row 1 and pressing Delete on the grid removes exactly that title. The count
        ' then drops from 2 to 1, and the other title with the same number is kept.
        d.DataDuplicidades.CurrentCell = d.DataDuplicidades.Rows(1).Cells(0)
        Partes.Chamar(d.DataDuplicidades, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Caixas.Esperar()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T2'")))
    End Sub

    <Fact>
    Public Sub TítuloEmDuplicidadeExcluídoRegistraOUsuário()
        ' The user's name is changed first, so the log line can be shown to carry the name of the
        ' user who deleted the title, not a fixed text.
        Dados.Consultar("emp01.mdb", "update usuario set usuario='MARIA APARECIDA DOS SANTOS' where idusuario=1")
        Título("T2", "10", "10/04/2024")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (20, 'BETA SA')")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, emissao, valor, vencimento) values ('T2', 20, '02/03/2024', 20, '10/04/2024')")
        Dim log = Dados.Pasta & "LOGWALLEG.dat"
        ' The log is deleted so that the Contains check can only match a line written during this
        ' test.
        If File.Exists(log) Then File.Delete(log)
        Buscar("T2")
        Dim d = Partes.Formulário(Of R.Duplicidades)()
        d.DataDuplicidades.CurrentCell = d.DataDuplicidades.Rows(1).Cells(0)
        Partes.Chamar(d.DataDuplicidades, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Caixas.Esperar()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Contains("MARIA APARECIDA DOS SANTOS - Excluindo recebimento duplicidade. T2 - ", File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub SalvarTítuloNovoEDepoisAlterar()
        Dim f = Tela()
        ' Typing the client code and pressing Enter fills in the client before the title is saved.
        ' The due date is set through DateVencimento's Value, not typed into it.
        f.txtCodigo.Text = "10"
        Enter(f.txtCodigo)
        f.txtNumDoc.Text = "N1"
        f.cbTipoDoc.Text = "DUPLICATA"
        f.txtValor.Text = "99,90"
        f.DateVencimento.Value = New Date(2024, 5, 20)
        f.Salvar.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' "99,90" is saved as 99.9. Choosing DUPLICATA in the combo stores type "1", the code of
        ' that document in the constructor's documentos row.
        Assert.Equal(99.9D, CDec(Dados.Consultar("emp01.mdb", "select valor from recebimento where numerotitulo='N1' and idcliente=10")))
        Assert.Equal(New Date(2024, 5, 20), CDate(Dados.Consultar("emp01.mdb", "select vencimento from recebimento where numerotitulo='N1'")))
        Assert.Equal("1", CStr(Dados.Consultar("emp01.mdb", "select tipo from recebimento where numerotitulo='N1'")))

        ' A second Salvar on the same form updates the title that was just saved, since the form
        ' still holds it. The message changes to "Atualizado", and the payment date is written
        ' only because CheckPagamento is checked.
        f.txtValor.Text = "120,00"
        f.CheckPagamento.Checked = True
        f.DatePagamento.Value = New Date(2024, 5, 21)
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal(120D, CDec(Dados.Consultar("emp01.mdb", "select valor from recebimento where numerotitulo='N1'")))
        Assert.Equal(New Date(2024, 5, 21), CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='N1'")))
    End Sub

    <Fact>
    Public Sub SalvarTítuloComChavesNaObservação()
        Dim f = Tela()
        f.txtCodigo.Text = "10"
        Enter(f.txtCodigo)
        f.txtNumDoc.Text = "N2"
        f.cbTipoDoc.Text = "DUPLICATA"
        f.txtValor.Text = "50,00"
        ' The observation contains braces. Saving and writing the log line must keep the text as
        ' it is, and the log line checked below carries the title number and the client code.
        f.txtOBS.Text = "PARCELA {1} DE 3"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        Assert.False(f.txtNumDoc.Enabled)
        Assert.Contains("Salvando Recebimento. N2 - 10 - ", File.ReadAllText(Dados.Pasta & "LOGWALLEG.dat"))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub SalvarTítuloComApóstrofoNaObservação(sqlServer As Boolean)
        ' The True case switches the company in empresa.mdb to the SQL settings before the form
        ' opens. Both cases still check the result in emp01.mdb.
        If sqlServer Then Dados.Consultar("empresa.mdb", "update empresa set TipoBcoDados='SQL', NomeDoBanco='emp01', Servidor='localhost', Usuario='sa', Senha=''")
        Dim f = Tela()
        f.txtCodigo.Text = "10"
        Enter(f.txtCodigo)
        f.txtNumDoc.Text = "N3"
        f.cbTipoDoc.Text = "DUPLICATA"
        f.txtValor.Text = "75,00"
        ' Apostrophes in the observation must not break saving, both on insert and on the later
        ' update.
        f.txtOBS.Text = "Pão d'água"
        f.Salvar.PerformClick()
        Assert.Contains("Registro Salvo Com Sucesso.", Caixas.Textos)
        ' Joining two columns with & lets one query check both. The stored value 75 comes back as
        ' "75" because it has no decimals.
        Assert.Equal("Pão d'água|75", CStr(Dados.Consultar("emp01.mdb", "select obs & '|' & valor from recebimento where numerotitulo='N3' and idcliente=10")))

        f.txtOBS.Text = "Caixa D'Ávila"
        ' The update also changes the parcel number and ticks the discount-validity and payment
        ' checks, so all of these update paths run with an apostrophe in the observation.
        f.txtparcela.Text = "2"
        f.CheckPagamento.Checked = True
        f.CheckValidadeDesconto.Checked = True
        f.DatePagamento.Value = New Date(2024, 5, 21)
        f.Salvar.PerformClick()
        Assert.Contains("Registro Atualizado Com Sucesso.", Caixas.Textos)
        Assert.Equal("Caixa D'Ávila|2", CStr(Dados.Consultar("emp01.mdb", "select obs & '|' & parcela from recebimento where numerotitulo='N3'")))
        Assert.Equal(New Date(2024, 5, 21), CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='N3'")))
    End Sub

    <Fact>
    Public Sub ExcluirTítulo()
        Título("T3", "10", "10/04/2024")
        Dim f = Buscar("T3")
        ' The delete confirmation is answered by the default from Caixas.Responder. After the
        ' delete, the number field is cleared so the form is ready for another title.
        f.Excluir.PerformClick()
        Caixas.Esperar()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T3'")))
        Assert.Equal("", f.txtNumDoc.Text)
    End Sub

    <Fact>
    Public Sub ExcluirTítuloDepoisDeDesistirRegistraOUsuário()
        Dados.Consultar("emp01.mdb", "update usuario set usuario='MARIA APARECIDA DOS SANTOS' where idusuario=1")
        Título("T3", "10", "10/04/2024")
        Dim log = Dados.Pasta & "LOGWALLEG.dat"
        If File.Exists(log) Then File.Delete(log)
        Dim f = Buscar("T3")
        ' The queued No answers only the next prompt. The first Excluir must therefore leave the
        ' title in place, and the second click, which has no queued answer, deletes it.
        Caixas.Respostas.Enqueue(DialogResult.No)
        f.Excluir.PerformClick()
        Caixas.Esperar()
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T3'")))
        f.Excluir.PerformClick()
        Caixas.Esperar()
        Assert.Contains("Registro Excluido Com Sucesso.", Caixas.Textos)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T3'")))
        ' The log line carries the user, the title number and the client code 10.
        Assert.Contains("MARIA APARECIDA DOS SANTOS - Excluindo Recebimento. T3 - 10", File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub LimparTela()
        Título("T4", "10", "10/04/2024")
        Dim f = Buscar("T4")
        ' Limpar empties the client, value and number fields and enables the number field again.
        ' Joining the three texts checks that all of them are empty at once.
        f.Limpar.PerformClick()
        Assert.Equal("", f.txtCliente.Text & f.txtValor.Text & f.txtNumDoc.Text)
        Assert.True(f.txtNumDoc.Enabled)
    End Sub

    <Fact>
    Public Sub LerCódigoDeBarrasDoBoleto()
        Dim f = Tela()
        ' Typing the digit line and pressing Enter fills the bank from its first three digits, as
        ' the expected "237" shows, along with the bank's own number.
        f.txtCodBarras.Text = "23793.38128 60007.827136 95000.063305 9 75520000370000"
        Partes.Chamar(f.txtCodBarras, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("237", f.txtBanco.Text)
        Assert.Equal("078271395", f.txtNumBanco.Text)
        ' When the digit line is read, the form also looks for the slip's file, and reports it
        ' when the file is not in downloads.
        Assert.Contains("Arquivo não localizado em downloads.", Caixas.Textos)
    End Sub

    ''' <summary>
    ''' Rewrites estoque.ini with only these lines. Every call replaces the settings of the previous
    ''' one, so a test that needs several sections must pass them all in one call.
    ''' </summary>
    Private Shared Sub Ini(ParamArray linhas() As String)
        File.WriteAllLines(Dados.Pasta & "estoque.ini", linhas)
    End Sub

    ' The ledger, opened from the form's tool bar, on the filter chosen (a choice runs it).
    Private Shared Function AbrirFicha(filtro As String) As R.FichaFinanceira
        Título("A1", "100", "10/04/2024")
        Título("A2", "60,5", "10/05/2024")
        Título("P1", "40", "10/03/2024", "12/03/2024")
        ' A default slip section is written so the ledger has a slip type when it opens. Tests
        ' that need other settings call Ini again after AbrirFicha, which replaces this one.
        Ini("[Boleto-Padrao]", "boleto=BOLETO-BRADESCO")
        Dim f = Tela()
        f.FichaRecebimentos.PerformClick()
        Caixas.Esperar()
        Dim ficha = Partes.Formulário(Of R.FichaFinanceira)()
        ' Setting the period text is enough to run the filter. The Esperar afterwards lets the
        ' grid fill before the rows are read.
        ficha.ComboPeríodo.Text = filtro
        Caixas.Esperar()
        Return ficha
    End Function

    Private Shared Function Títulos(ficha As R.FichaFinanceira) As String()
        ' Column index 2 of the ledger grid holds the title number.
        Return ficha.DataFicha.Rows.Cast(Of DataGridViewRow).Select(Function(l) CStr(l.Cells(2).Value)).ToArray()
    End Function

    <Fact>
    Public Sub FichaFinanceiraFiltraTítulosEmAberto()
        Dim ficha = AbrirFicha("Em Aberto")
        ' P1 has a payment date, so the open filter leaves it out. The balance label sums only the
        ' listed rows.
        Assert.Equal({"A1", "A2"}, Títulos(ficha))
        Assert.Equal("160,50", ficha.LblSaldo.Text)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub FichaFinanceiraAbreOTítuloComDoisCliques()
        Dim ficha = AbrirFicha("Em Aberto")
        ' Row 1 is A2. The double-click handler is invoked by name with no sender, so it works
        ' from the selected row, not from a click position.
        ficha.DataFicha.Rows(1).Selected = True
        Partes.Chamar(ficha, "DataGridView1_DoubleClick", Nothing, EventArgs.Empty)
        Caixas.Esperar()
        Dim f = Partes.Formulário(Of R.Recebimentos)()
        Assert.Equal("A2", f.txtNumDoc.Text)
        ' The ledger hides itself and puts the title number into the main form. The value is only
        ' read in after the Enter that follows.
        Assert.False(ficha.Visible)
        Enter(f.txtNumDoc) ' the Enter its SendKeys gives the title field once the ledger hides
        Assert.Equal("60,50", f.txtValor.Text)
    End Sub

    <Fact>
    Public Sub FichaFinanceiraBaixaOsSelecionadosEmLote()
        Dim ficha = AbrirFicha("Em Aberto")
        ' With CheckBoxBaixar ticked and the "Pagamento" period chosen, Filtro records
        ' PeríodoInicial as the payment date for the selected rows only. A1 gets 01/06/2024, and
        ' A2 keeps a null payment because it was not selected.
        ficha.CheckBoxBaixar.Checked = True
        ficha.ComboPeríodo.Text = "Pagamento"
        ficha.PeríodoInicial.Value = New Date(2024, 6, 1)
        ficha.DataFicha.ClearSelection()
        ficha.DataFicha.Rows(0).Selected = True
        ficha.Filtro.PerformClick()
        Assert.Contains("Operação Concluída.", Caixas.Textos)
        Assert.Equal(New Date(2024, 6, 1), CDate(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='A1'")))
        Assert.IsType(Of DBNull)(Dados.Consultar("emp01.mdb", "select pagamento from recebimento where numerotitulo='A2'"))
    End Sub

    <Fact>
    Public Sub FichaFinanceiraSomaOsSelecionados()
        Dim ficha = AbrirFicha("Todos")
        ficha.DataFicha.SelectAll()
        ficha.SomarSelecionadosToolStripMenuItem.PerformClick()
        Assert.Equal(200.5D, CDec(ficha.LblSaldo.Text))
    End Sub

    <Fact>
    Public Sub FichaFinanceiraEmPdf()
        ' The folder is emptied first, so Single() finds only the PDF made by this click.
        For Each a In Directory.GetFiles(Dados.Pasta & "arquivos") : File.Delete(a) : Next
        Dim ficha = AbrirFicha("Todos")
        ficha.Button4.PerformClick()
        Dim pdf = Directory.GetFiles(Dados.Pasta & "arquivos", "relatórioRecebimentos-*.pdf").Single()
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        ' The report is opened after it is written. Dados.Abertos(1) is expected to hold exactly
        ' that one path.
        Assert.EndsWith("/arquivos/" & Path.GetFileName(pdf), Dados.Abertos(1).Single())
    End Sub

    <Fact>
    Public Sub FichaFinanceiraParaExcel()
        For Each a In Directory.GetFiles(Dados.Pasta & "arquivos") : File.Delete(a) : Next
        Dim ficha = AbrirFicha("Todos")
        ficha.Button3.PerformClick()
        Dim xlsx = Directory.GetFiles(Dados.Pasta & "arquivos", "Recebimentos-*.xlsx").Single()
        ' The workbook is read with OfficeOpenXml. Cell (3,3) holds the first title, and "200,50"
        ' is the sum of all three titles.
        Using pacote As New OfficeOpenXml.ExcelPackage(New FileInfo(xlsx))
            Dim folha = pacote.Workbook.Worksheets(1)
            Assert.Equal("A1", CStr(folha.Cells(3, 3).Value))
            Assert.Equal("200,50", CStr(folha.Cells(5, 7).Value))
        End Using
    End Sub

    ''' <summary>
    ''' Inserts a monthly schedule for client 10, first due on 15/01/2024, with its last parcel on
    ''' 15/12/2030. Cost centre '4', document '1' and account '5' match the constructor's rows. Type
    ''' 1 is listed as receivable and type 2 as payable, as AgendamentosListadosComTotais shows.
    ''' </summary>
    Private Shared Sub Agendamento(referência As String, tipo As Integer, valor As String, parcelas As String, Optional obs As String = "ALUGUEL")
        Dados.Consultar("emp01.mdb", "insert into agendamentos (numerotitulo, idfornecedor, tipo, emissao, valor, vencimento, obs, ccusto, documento, parcelas, contacontabil, ultimaparcela, tipoparcela) " &
                        "values (?, 10, ?, '01/01/2024', ?, '15/01/2024', ?, '4', '1', ?, '5', '15/12/2030', 'MENSAL')", referência, tipo, valor, obs, parcelas)
    End Sub

    Private Shared Function Agendamentos() As R.ExplorarAgendamentos
        Dim f = Tela()
        ' The schedule explorer is opened from the main form's tool bar.
        f.Agendamentos.PerformClick()
        Caixas.Esperar()
        Return Partes.Formulário(Of R.ExplorarAgendamentos)()
    End Function

    <Fact>
    Public Sub AgendamentosListadosComTotais()
        ' AL1 (type 1, 500) goes to the receivable total and PG1 (type 2, 200) to the payable
        ' total, giving a balance of 500 − 200 = 300. Only the type 1 schedule appears as a row in
        ' the grid.
        Agendamento("AL1", 1, "500", "12")
        Agendamento("PG1", 2, "200", "12")
        Dim a = Agendamentos()
        Assert.Equal("AL1", CStr(a.DataGridView1.Rows(0).Cells(0).Value))
        Assert.Equal("VENDAS", CStr(a.DataGridView1.Rows(0).Cells(10).Value))
        Assert.Equal(1, a.DataGridView1.RowCount)
        Assert.Equal("Total Receber Agendado: R$ 500,00", a.LabelReceber.Text)
        Assert.Equal("Total a Pagar Agendado: R$ 200,00", a.LblTotal.Text)
        Assert.Equal("Saldo Total R$ 300", a.LabelSaldo.Text)
    End Sub

    <Fact>
    Public Sub AgendamentosProcessadosNoMês()
        Agendamento("AL1", 1, "500", "12")
        Dim a = Agendamentos()
        ' Index 0 of the month list is January, the "01" in the generated number, and next year is
        ' chosen.
        a.ComboMês.SelectedIndex = 0
        a.ComboAno.SelectedItem = Today.Year + 1
        a.Button1.PerformClick()
        Assert.Contains("Operação Concluída, Foram Processados 1 Lançamentos.", Caixas.Textos)
        ' The processed title is numbered as the reference, a dash, the two-digit month and the
        ' four-digit year. It keeps the schedule's value, its day 15 and its cost centre.
        Dim número = "AL1-01" & (Today.Year + 1)
        Assert.Equal(500D, CDec(Dados.Consultar("emp01.mdb", "select valor from recebimento where numerotitulo=? and idcliente=10", número)))
        Assert.Equal(New Date(Today.Year + 1, 1, 15), CDate(Dados.Consultar("emp01.mdb", "select vencimento from recebimento where numerotitulo=?", número)))
        Assert.Equal("4", CStr(Dados.Consultar("emp01.mdb", "select ccusto from recebimento where numerotitulo=?", número)))
    End Sub

    <Fact>
    Public Sub AgendamentoExcluídoComOsTítulosFuturos()
        ' Schedule checking is on, with a last check date far in the past, so opening the explorer
        ' generates titles for the schedule right away. The count below finds 12 of them under
        ' AL1-.
        Ini("[Recebimentos]", "Verificaragendamentos=S", "DataAgendamento=01/01/2020")
        Agendamento("AL1", 1, "500", "99")
        Dim a = Agendamentos()
        Assert.Equal(12, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo like 'AL1-%'")))
        a.DataGridView1.CurrentCell = a.DataGridView1.Rows(0).Cells(0)
        ' Pressing Delete on the schedule's row removes the schedule and all 12 titles made from
        ' it. The recebimento table ends up empty.
        Partes.Chamar(a.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Contains("Foram excluidos 12 contas.", Caixas.Textos)
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from agendamentos")))
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento")))
    End Sub

    <Fact>
    Public Sub AgendamentoNovoEAlterado()
        Agendamento("AL1", 1, "500", "12")
        Dim a = Agendamentos()
        ' The hook calls preencher through the variable, not through a copy of the lambda.
        ' Assigning a new lambda to preencher later therefore changes what happens when the
        ' Agendamento form opens the second time.
        Dim preencher As Action(Of R.Agendamento) =
            Sub(g)
                Assert.Equal("DUPLICATA", g.cbTipoDoc.Text)
                g.TxtReferência.Text = "AL2"
                g.txtCódigoFor.Text = "10"
                ' Pressing Enter on the code field loads client 10, whose name then shows in the
                ' new grid row.
                Partes.Chamar(g.txtCódigoFor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                g.txtDataVcto.Text = "20/01/2025"
                g.TxtValorMensal.Text = "250,00"
                g.TxtParcelas.Text = "6"
                g.txtCCusto.Text = "VENDAS"
                g.ComboConta.Text = "RECEITAS"
                g.BtGravar.PerformClick()
            End Sub
        Caixas.AoAbrir = Sub(f) If TypeOf f Is R.Agendamento Then preencher(CType(f, R.Agendamento))
        a.Button3.PerformClick() ' Novo
        Assert.Equal(2, a.DataGridView1.RowCount)
        Assert.Equal("ALFA LTDA", CStr(a.DataGridView1.Rows(1).Cells(2).Value))
        Assert.Equal("1|4|5|6", CStr(Dados.Consultar("emp01.mdb", "select documento & '|' & ccusto & '|' & contacontabil & '|' & parcelas from agendamentos where numerotitulo='AL2' and tipo=1")))
        ' Six monthly parcels starting 20/01/2025 end five months later, on 20/06/2025, which is
        ' stored as ultimaparcela.
        Assert.Equal(New Date(2025, 6, 20), CDate(Dados.Consultar("emp01.mdb", "select ultimaparcela from agendamentos where numerotitulo='AL2'")))

        ' The second fill expects the form to open on the selected AL1 and only changes its
        ' monthly value.
        preencher = Sub(g)
                        Assert.Equal("AL1", g.TxtReferência.Text)
                        g.TxtValorMensal.Text = "550,00"
                        g.BtGravar.PerformClick()
                    End Sub
        a.DataGridView1.CurrentCell = a.DataGridView1.Rows(0).Cells(0)
        a.BtnAlterar.PerformClick()
        Assert.Equal(550D, CDec(Dados.Consultar("emp01.mdb", "select valor from agendamentos where numerotitulo='AL1'")))
        ' After the change the table still holds two schedules, so saving an existing schedule
        ' updates its row rather than inserting a new one.
        Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from agendamentos")))
    End Sub

    <Fact>
    Public Sub PrimeiroAgendamentoPeloNovo()
        ' With no schedules, the grid starts empty and Novo must still open the form and save.
        ' Here the document type is chosen explicitly.
        Dim a = Agendamentos()
        Assert.Equal(0, a.DataGridView1.RowCount)
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is R.Agendamento Then
                                 Dim g = CType(j, R.Agendamento)
                                 g.TxtReferência.Text = "AL1"
                                 g.txtCódigoFor.Text = "10"
                                 Partes.Chamar(g.txtCódigoFor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                 g.txtDataVcto.Text = "20/01/2025"
                                 g.TxtValorMensal.Text = "250,00"
                                 g.TxtParcelas.Text = "6"
                                 g.cbTipoDoc.Text = "DUPLICATA"
                                 g.txtCCusto.Text = "VENDAS"
                                 g.ComboConta.Text = "RECEITAS"
                                 g.BtGravar.PerformClick()
                             End If
                         End Sub
        a.Button3.PerformClick() ' Novo
        Assert.Equal(1, a.DataGridView1.RowCount)
        Assert.Equal("1|250", CStr(Dados.Consultar("emp01.mdb", "select documento & '|' & valor from agendamentos where numerotitulo='AL1' and idfornecedor=10 and tipo=1")))
        ' Saving the first schedule raises no message at all.
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub AgendamentosImpressosEmPdf()
        For Each a In Directory.GetFiles(Dados.Pasta & "arquivos") : File.Delete(a) : Next
        Agendamento("AL1", 1, "500", "12")
        ' The folder is emptied first, so Single() finds only this report, and the path that was
        ' opened must be that same file.
        Agendamentos().Button4.PerformClick()
        Dim pdf = Directory.GetFiles(Dados.Pasta & "arquivos", "Relatorio-*.pdf").Single()
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
        Assert.EndsWith("/arquivos/" & Path.GetFileName(pdf), Dados.Abertos(1).Single())
    End Sub

    <Fact>
    Public Sub ListaDeTítulosEmPrévia()
        Título("I1", "100", "10/04/2024")
        Título("I2", "50,25", "10/04/2024")
        ' The contabil column is set to '5' on every title before the listing is printed.
        Dados.Consultar("emp01.mdb", "update recebimento set contabil='5'")
        Dim f = Tela()
        Dim prévia As Boolean = False
        ' The hook handles each form the listing opens. The preview is polled for up to 20 × 500
        ' ms and closed once paginaAtual reaches 2. The options dialog prints from 01/03/2024. Any
        ' other form except the main one gets DialogResult OK, which closes it when it was shown
        ' as a dialog.
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is PrintPreviewDialog Then
                                 For i = 1 To 20 ' the preview draws its page a while after it opens
                                     Caixas.Esperar(500)
                                     If CInt(Partes.Membro(GetType(R.RecebimentosModulo), "paginaAtual")) = 2 Then Exit For
                                 Next
                                 prévia = True
                                 j.Close()
                             ElseIf TypeOf j Is R.ImprimirDocumento Then
                                 Dim d = CType(j, R.ImprimirDocumento)
                                 d.DateInicial.Value = New Date(2024, 3, 1)
                                 d.btImprimir.PerformClick()
                                 d.Close()
                             ElseIf j IsNot f Then
                                 j.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.Imprimir.PerformClick()
        Assert.True(prévia)
        ' PrintPage ran, and counted down every title the count found.
        Assert.Equal(2, CInt(Partes.Membro(GetType(R.RecebimentosModulo), "paginaAtual")))
        ' ContadorMax reads "0" after printing, and nothing raised a message.
        Assert.Equal("0", CStr(Partes.Membro(GetType(R.RecebimentosModulo), "ContadorMax")))
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ListaPorClienteTotalizaCadaCliente()
        Título("C1", "100", "10/04/2024")
        Título("C2", "50", "10/04/2024")
        ' C3 belongs to client 11, which has no row in clientes. The listing in client order
        ' therefore has two clients to subtotal.
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento) values ('C3', 11, '1', '01/03/2024', 70, '10/04/2024')")
        Dados.Consultar("emp01.mdb", "update recebimento set contabil='5'")
        Dim f = Tela()
        Dim páginas As New List(Of Integer)
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is PrintPreviewDialog Then
                                 For i = 1 To 20
                                     Caixas.Esperar(500)
                                     If CInt(Partes.Membro(GetType(R.RecebimentosModulo), "paginaAtual")) = 2 Then Exit For
                                 Next
                                 páginas.Add(CInt(Partes.Membro(GetType(R.RecebimentosModulo), "paginaAtual")))
                                 j.Close()
                             ElseIf TypeOf j Is R.ImprimirDocumento Then
                                 Dim d = CType(j, R.ImprimirDocumento)
                                 ' Both layouts are printed from the same options dialog, so the
                                 ' hook sees one preview per layout and records its final page
                                 ' counter.
                                 For Each tipo In {"Completo", "Simples"}
                                     d.DateInicial.Value = New Date(2024, 3, 1)
                                     d.CheckClienteOrdem.Checked = True
                                     d.cbTipoRelatorio.Text = tipo
                                     d.btImprimir.PerformClick()
                                 Next
                                 d.Close()
                             ElseIf j IsNot f Then
                                 j.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.Imprimir.PerformClick()
        ' Each layout printed its page to the end, past the subtotals labelled with the client's code.
        Assert.Equal({2, 2}, páginas)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ListaTotalizaOPeríodoComOÚltimoClienteZerado()
        Título("C1", "100", "10/04/2024")
        ' The last client in the period, 11, has a zero total.
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento) values ('C3', 11, '1', '01/03/2024', 0, '10/04/2024')")
        Dados.Consultar("emp01.mdb", "update recebimento set contabil='5'")
        Dim f = Tela()
        Dim totais As New List(Of Decimal)
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is PrintPreviewDialog Then
                                 For i = 1 To 20
                                     Caixas.Esperar(500)
                                     If CInt(Partes.Membro(GetType(R.RecebimentosModulo), "paginaAtual")) = 2 Then Exit For
                                 Next
                                 ' SomaValorTotal is read when each preview closes. Zero for both
                                 ' layouts means the period total was cleared after it was
                                 ' printed, even though the last subtotal was zero.
                                 totais.Add(CDec(Partes.Membro(GetType(R.RecebimentosModulo), "SomaValorTotal")))
                                 j.Close()
                             ElseIf TypeOf j Is R.ImprimirDocumento Then
                                 Dim d = CType(j, R.ImprimirDocumento)
                                 For Each tipo In {"Completo", "Simples"}
                                     d.DateInicial.Value = New Date(2024, 3, 1)
                                     d.CheckClienteOrdem.Checked = True
                                     d.cbTipoRelatorio.Text = tipo
                                     d.btImprimir.PerformClick()
                                 Next
                                 d.Close()
                             ElseIf j IsNot f Then
                                 j.DialogResult = DialogResult.OK
                             End If
                         End Sub
        f.Imprimir.PerformClick()
        ' The period total is printed (and cleared) although the last client's subtotal is zero.
        Assert.Equal({0D, 0D}, totais)
        Assert.Empty(Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ListaComCódigoDeClienteLongoNãoLocalizado()
        Tela()
        Dim d = Partes.Formulário(Of R.ImprimirDocumento)()
        d.Show()
        Caixas.Esperar()
        ' The 11-digit code 99999999999 is larger than Int32.MaxValue (2147483647), and the form
        ' must still answer with its not-found message.
        d.txtCod.Text = "99999999999"
        Enter(d.txtCod)
        Caixas.Esperar()
        Assert.Contains("Cliente Não Localizado no Banco de Dados.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ConfiguraçõesLidasEGravadasComSenha()
        ' The settings form reads estoque.ini sections in several spellings, plus two message text
        ' files, and the password form in front of it is answered by the hook.
        Ini("[recebimentos]", "email=cobranca@x.com", "smtp=localhost", "ExibirSaldo=S", "[Boleto-Itau]", "conta=12345")
        File.WriteAllText(Dados.Pasta & "mensagemReenvioboleto.txt", "Reenvio do boleto.")
        File.WriteAllText(Dados.Pasta & "mensagemAtrasoBoleto.txt", "Boleto em atraso.")
        Dim f = Tela()
        Dim lidas As String = ""
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is R.frmsenha Then
                                 CType(j, R.frmsenha).TxtSenha.Text = "SenhaNova"
                                 CType(j, R.frmsenha).Button1.PerformClick()
                             ElseIf TypeOf j Is R.ConfiguraçãoINI Then
                                 Dim c = CType(j, R.ConfiguraçãoINI)
                                 ' Reading the fields into one joined string lets a single
                                 ' assertion check each value that was loaded. The checkbox adds
                                 ' "True".
                                 lidas = c.txtsmtp.Text & "|" & c.txtcontaItau.Text & "|" & c.checkExibirSaldo.Checked & "|" & c.txtMsgEmailReenvio.Text.Trim() & "|" & c.txtMsgEmailVencido.Text.Trim()
                                 c.txtsmtp.Text = "smtp.local"
                                 c.txtMsgEmail.Text = "Segue o boleto."
                                 ' Saving writes back the changed SMTP host while keeping the
                                 ' untouched keys. The main message text goes to
                                 ' mensagemboleto.txt.
                                 c.Button1.PerformClick()
                             End If
                         End Sub
        f.Configuração.PerformClick()
        Assert.Equal("localhost|12345|True|Reenvio do boleto.|Boleto em atraso.", lidas)
        Dim gravado = File.ReadAllText(Dados.Pasta & "estoque.ini")
        Assert.Contains("smtp=smtp.local", gravado)
        Assert.Contains("conta=12345", gravado)
        Assert.Contains("ExibirSaldo=S", gravado)
        Assert.Equal("Segue o boleto.", File.ReadAllText(Dados.Pasta & "mensagemboleto.txt").Trim())
    End Sub

    <Fact>
    Public Sub MultaEJurosDoBoletoLidosEGravadosNasSuasChaves()
        ' Two bank sections carry their own fine, interest and sequence values. A third section
        ' has only a sequence number.
        Ini("[Boleto-brasil]", "PercMulta=2", "PercJurosMora=1", "NossoNumero=200", "[Boleto-Inter]", "PercMulta=3", "PercJurosMora=0,5", "NossoNumero=300",
            "[Boleto-Bradesco]", "NossoNumero=100")
        Dim f = Tela()
        Dim lidas As String = ""
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is R.frmsenha Then
                                 CType(j, R.frmsenha).TxtSenha.Text = "SenhaNova"
                                 CType(j, R.frmsenha).Button1.PerformClick()
                             ElseIf TypeOf j Is R.ConfiguraçãoINI Then
                                 Dim c = CType(j, R.ConfiguraçãoINI)
                                 lidas = c.txtBrasilPercMulta.Text & "|" & c.txtBrasilPercJuros.Text & "|" & c.txtInterPercMulta.Text & "|" & c.txtInterPercJuros.Text
                                 c.Button1.PerformClick()
                             End If
                         End Sub
        f.Configuração.PerformClick()
        Assert.Equal("2|1|3|0,5", lidas)
        Dim gravado = File.ReadAllText(Dados.Pasta & "estoque.ini")
        ' (?i) ignores case in section names. [^\[]* keeps the match inside one section, since no
        ' '[' may come before the key. \b stops "PercMulta=2" from matching "PercMulta=20".
        Assert.Matches("(?i)\[Boleto-brasil\][^\[]*PercMulta=2\b", gravado)
        Assert.Matches("(?i)\[Boleto-Inter\][^\[]*PercJurosMora=0,5\b", gravado)
        ' Each bank's sequence number stays in its own section.
        Assert.Matches("(?i)\[Boleto-brasil\][^\[]*NossoNumero=200\b", gravado)
        Assert.Matches("(?i)\[Boleto-Inter\][^\[]*NossoNumero=300\b", gravado)
    End Sub

    <Fact>
    Public Sub CadastroDeClientesIniciadoPeloNome()
        ' The script touches a file named after its own path plus ".iniciado". That marker exists
        ' only if the form really started clientes.ex; the earlier marker is deleted first.
        File.WriteAllText(Dados.Pasta & "clientes.ex", "#!/bin/sh" & vbLf & "touch ""$0.iniciado""" & vbLf)
        ' chmod +x makes the script executable, so it can be started directly by its name.
        Process.Start("chmod", "+x """ & Dados.Pasta & "clientes.ex""").WaitForExit()
        File.Delete(Dados.Pasta & "clientes.ex.iniciado")
        Tela().Clientes.PerformClick()
        Caixas.Esperar(1000)
        Assert.True(File.Exists(Dados.Pasta & "clientes.ex.iniciado"))
        File.Delete(Dados.Pasta & "clientes.ex")
    End Sub

    ' The ACBrMonitor stand-in's folder, as the part finds it: the program and its ini there, estoque.ini pointing at it.
    Private Shared Function Monitor(ParamArray linhas() As String) As String
        ' The folder is deleted and recreated so files from another test cannot satisfy the
        ' checks. The monitor program is copied from the working folder with an empty ini of its
        ' own.
        Dim pasta = Dados.Pasta & "acbr/"
        If Directory.Exists(pasta) Then Directory.Delete(pasta, True)
        Directory.CreateDirectory(pasta & "arqs")
        File.Copy(Dados.Pasta & "ACBrMonitor.exe", pasta & "ACBrMonitor.exe")
        File.WriteAllText(pasta & "ACBrMonitor.ini", "")
        ' PathAcBrNfeMonitor is written without the trailing slash, and the caller's lines are
        ' appended. Since Ini replaces the whole file, slip settings must be passed in here. The
        ' returned path keeps its slash, so callers append "arqs/..." to it.
        Ini({"[NotaFiscal]", "PathAcBrNfeMonitor=" & pasta.TrimEnd("/"c)}.Concat(linhas).ToArray())
        Return pasta
    End Function

    Private Shared Sub EncerrarMonitor(pasta As String)
        ' The process is killed through the id written in the pid file. When that file is absent,
        ' nothing is done.
        If File.Exists(pasta & "ACBrMonitor.pid") Then Process.GetProcessById(CInt(File.ReadAllText(pasta & "ACBrMonitor.pid"))).Kill()
    End Sub

    <Fact>
    Public Sub BoletoInterPeloMonitor()
        Título("T5", "321,00", "10/04/2024")
        Dim pasta = Monitor("[Boleto-padrao]", "boleto=BOLETO-INTER")
        ' The old PDF is removed, so finding it afterwards proves this click produced it.
        If File.Exists(Dados.Pasta & "nfe/boletos/T5.pdf") Then File.Delete(Dados.Pasta & "nfe/boletos/T5.pdf")
        Try
            Dim f = Buscar("T5")
            ' The "BOLETO-INTER" setting selects "Boleto-Inter" in the slip combo once the title
            ' is loaded.
            Assert.Equal("Boleto-Inter", f.ComboBoleto.Text)
            f.BtnBoleto.PerformClick()
            ' The slip is handed to the monitor through arqs/titulos.ini, which carries the title
            ' number and the client's name.
            Assert.Contains("NumeroDocumento=T5", File.ReadAllText(pasta & "arqs/titulos.ini"))
            Assert.Contains("Sacado.NomeSacado =ALFA LTDA", File.ReadAllText(pasta & "arqs/titulos.ini"))
            Assert.True(File.Exists(Dados.Pasta & "nfe/boletos/T5.pdf"))
            Assert.EndsWith("/nfe/boletos/T5.pdf", Dados.Abertos(1).Single())
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    <Fact>
    Public Sub BoletoComOPrimeiroEndereçoDoCliente()
        ' The client's first address was saved again after the second one.
        Dados.Consultar("emp01.mdb", "delete from enderecos")
        ' Address code 2 is inserted before code 1. The slip must take the street of code 1, not
        ' the first row inserted.
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, descricao, rua, numero, bairro, cidade, estado, cep) values (10, 2, 'ENTREGA', 'RUA DOIS', '7', 'CENTRO', 'SANTOS', 'SP', '11000000')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, estado, cep) values (10, 1, 'RUA UM', '5', 'CENTRO', 'SANTOS', 'SP', '11000000')")
        Título("T15", "321,00", "10/04/2024")
        Dim pasta = Monitor("[Boleto-padrao]", "boleto=BOLETO-INTER")
        Try
            Buscar("T15").BtnBoleto.PerformClick()
            Assert.Contains("Sacado.Logradouro=RUA UM", File.ReadAllText(pasta & "arqs/titulos.ini"))
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    <Fact>
    Public Sub BoletosInterDaFichaComRemessa()
        ' The account's last remittance is 4, so this batch must be numbered 5 and the account's
        ' counter must be stored as 5.
        Dados.Consultar("emp01.mdb", "insert into contacorrente (conta, digitoconta, idbanco, idagencia, ultimaremessa) values ('2606435', '9', 77, '0001', 4)")
        Dim ficha = AbrirFicha("Em Aberto")
        ' Monitor is called after the ledger is open. Its rewrite of estoque.ini replaces the slip
        ' setting from AbrirFicha with the one given here.
        Dim pasta = Monitor("[Boleto-padrao]", "boleto=BOLETO-INTER")
        Try
            ficha.DataFicha.SelectAll()
            ficha.GerarBoletoToolStripMenuItem.PerformClick()
            Assert.Contains("Operação concluída, foram gerados 2 boletos, Remessa nº 5", Caixas.Textos)
            ' Both open titles get the bank "077" and the remittance number in bordero, and
            ' remessa/5.rem includes A2.
            Assert.Equal(2, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where banco='077' and bordero='5'")))
            Assert.Equal(5, CInt(Dados.Consultar("emp01.mdb", "select ultimaremessa from contacorrente")))
            Assert.Contains("NumeroDocumento=A2", File.ReadAllText(pasta & "remessa/5.rem"))
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    <Fact>
    Public Sub BoletosInterDaFichaDepoisDeUmJáNumerado()
        Dim ficha = AbrirFicha("Em Aberto")
        ' A1 already has a bank number. With A1 selected last and so processed first, A2 must
        ' still receive its bank.
        Dados.Consultar("emp01.mdb", "update recebimento set numbanco='123' where numerotitulo='A1'")
        Dim pasta = Monitor("[Boleto-padrao]", "boleto=BOLETO-INTER")
        Try
            ficha.DataFicha.ClearSelection()
            ficha.DataFicha.Rows(1).Selected = True
            ficha.DataFicha.Rows(0).Selected = True ' the last selected goes first
            ficha.GerarBoletoToolStripMenuItem.PerformClick()
            Assert.Equal("077", Convert.ToString(Dados.Consultar("emp01.mdb", "select banco from recebimento where numerotitulo='A2'")))
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    ' The SMTP stand-in on a local port, keeping what it receives in bin/mensagens.
    Private Shared Function ServidorSmtp() As Process
        ' The message folder is removed, so Single() finds only mail sent during this test.
        If Directory.Exists(Dados.Pasta & "mensagens") Then Directory.Delete(Dados.Pasta & "mensagens", True)
        Dim smtp = Process.Start("bash", """" & Path.GetFullPath(Dados.Pasta & "../../../stubs/smtp/start.sh") & """ 2526 """ & Dados.Pasta & "mensagens""")
        ' Polls for up to 50 × 100 ms until the port accepts a connection. If it never does, the
        ' process is returned anyway and the test fails at its own checks.
        For i = 1 To 50
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", 2526)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return smtp
    End Function

    <Fact>
    Public Sub BoletoDaFichaEnviadoPorEmail()
        ' The ledger sends to the emailnfe column, so the envelope goes to that address, not to
        ' clientes.email.
        Dados.Consultar("emp01.mdb", "update clientes set emailnfe='financeiro@alfa.com'")
        Dim ficha = AbrirFicha("Em Aberto")
        ' This Ini call replaces the one from AbrirFicha and adds the mail settings, pointing to
        ' the local listener on port 2526 without SSL.
        Ini("[Boleto-padrao]", "boleto=BOLETO-BRADESCO", "[recebimentos]", "smtp=127.0.0.1", "porta=2526", "email=cobranca@x.com", "SSL=N")
        File.WriteAllText(Dados.Pasta & "nfe/boletos/A1.pdf", "%PDF-1.4")
        ' The copy in enviados is removed, so its presence afterwards proves the sent slip was
        ' placed there.
        File.Delete(Dados.Pasta & "nfe/boletos/enviados/A1.pdf")
        Dim smtp = ServidorSmtp()
        Try
            ficha.DataFicha.ClearSelection()
            ficha.DataFicha.Rows(0).Selected = True
            ficha.EnviarBoletoPorEmailToolStripMenuItem.PerformClick()
            Assert.Contains("Operação Concluída, Foram Enviados 1 Documentos.", Caixas.Textos)
            Dim mensagem = File.ReadAllText(Directory.GetFiles(Dados.Pasta & "mensagens").Single())
            Assert.Contains("X-Envelope-To: financeiro@alfa.com", mensagem)
            Assert.Contains("A1.pdf", mensagem)
            ' After sending, the title is marked with boleto 1 and a "Enviado" note carrying
            ' today's short date in the current culture.
            Assert.Equal("1|Enviado " & Today.ToShortDateString, CStr(Dados.Consultar("emp01.mdb", "select boleto & '|' & agencia from recebimento where numerotitulo='A1'")))
            Assert.True(File.Exists(Dados.Pasta & "nfe/boletos/enviados/A1.pdf"))
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub BoletoDaFichaDeClienteSemEmailNãoVaiAoClienteAnterior()
        Dados.Consultar("emp01.mdb", "update clientes set emailnfe='financeiro@alfa.com'")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (20, 'BETA SA')")
        ' B1 belongs to client 20, who has no emailnfe.
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, valor, vencimento) values ('B1', 20, '1', '01/03/2024', 50, '20/04/2024')")
        Dim ficha = AbrirFicha("Em Aberto")
        Ini("[Boleto-padrao]", "boleto=BOLETO-BRADESCO", "[recebimentos]", "smtp=127.0.0.1", "porta=2526", "email=cobranca@x.com", "SSL=N")
        File.WriteAllText(Dados.Pasta & "nfe/boletos/A1.pdf", "%PDF-1.4")
        File.WriteAllText(Dados.Pasta & "nfe/boletos/B1.pdf", "%PDF-1.4")
        Dim smtp = ServidorSmtp()
        Try
            ficha.DataFicha.ClearSelection()
            ' B1 is selected before A1. A single message containing A1.pdf, with B1 left unmarked,
            ' shows that B1 was not sent to the address of the client handled before it.
            ficha.DataFicha.Rows.Cast(Of DataGridViewRow).Single(Function(l) CStr(l.Cells(2).Value).Trim = "B1").Selected = True
            ficha.DataFicha.Rows(0).Selected = True
            ficha.EnviarBoletoPorEmailToolStripMenuItem.PerformClick()
            Assert.Contains("A1.pdf", File.ReadAllText(Directory.GetFiles(Dados.Pasta & "mensagens").Single()))
            Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='B1' and boleto=1")))
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub BoletoDaFichaVistoEImpresso()
        Dim ficha = AbrirFicha("Em Aberto")
        File.WriteAllText(Dados.Pasta & "nfe/boletos/A1.pdf", "%PDF-1.4")
        ficha.DataFicha.ClearSelection()
        ficha.DataFicha.Rows(0).Selected = True
        ficha.VisualizarBoletoToolStripMenuItem.PerformClick()
        ficha.ImprimirBoletoToolStripMenuItem.PerformClick()
        ' Viewing and printing each open the same PDF, so Dados.Abertos(2) must hold two paths
        ' ending in A1.pdf.
        Assert.Equal(2, Dados.Abertos(2).Count(Function(l) l.EndsWith("/nfe/boletos/A1.pdf")))
    End Sub

    <Fact>
    Public Sub ExclusãoBloqueadaSóComASenhaMaster()
        ' BloquearExclusao=S makes a delete ask for the master password. The hook types the
        ' current value of senha and presses Enter through the named KeyDown handler.
        Ini("[Recebimentos]", "BloquearExclusao=S")
        Dados.Consultar("emp01.mdb", "update usuario set senha='cfe' where usuario='MASTER'") ' CripSenha of "abc"
        Título("T6", "10", "10/04/2024")
        Dim f = Buscar("T6")
        Dim senha = "xyz"
        Caixas.AoAbrir = Sub(j)
                             If TypeOf j Is R.FrmSenhaMaster Then
                                 CType(j, R.FrmSenhaMaster).TxtSenhaDesconto.Text = senha
                                 Partes.Chamar(j, "TxtSenhaDesconto_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                             End If
                         End Sub
        f.Excluir.PerformClick()
        ' A wrong password gives exactly these two messages, in this order, and the title stays.
        Assert.Equal({"Senha Não Confere.", "Opção Não Permitida."}, Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T6'")))
        ' The hook captured the senha variable, so changing it here makes the second prompt
        ' receive the right password.
        senha = "abc"
        f.Excluir.PerformClick()
        Assert.Equal(0, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento where numerotitulo='T6'")))
    End Sub

    <Fact>
    Public Sub AlteraçãoNegadaPelaConfiguração()
        ' With PermiteAlterar=N, saving a title that was looked up is refused, and the stored
        ' value stays 10.
        Ini("[Recebimentos]", "PermiteAlterar=N")
        Título("T7", "10", "10/04/2024")
        Dim f = Buscar("T7")
        f.txtValor.Text = "99,00"
        f.Salvar.PerformClick()
        Assert.Contains("Operação não permitida", Caixas.Textos)
        Assert.Equal(10D, CDec(Dados.Consultar("emp01.mdb", "select valor from recebimento where numerotitulo='T7'")))
    End Sub

    <Fact>
    Public Sub UsuárioSemConsultaNãoAbre()
        ' The permission rows with idfuncao 14 are removed, and the program is run on its own. Its
        ' output must carry the refusal, prefixed "MSGBOX:".
        Dados.Consultar("emp01.mdb", "delete from permissao where idfuncao=14")
        Dim saída = Programa.Executar("Recebimentos.exe")
        Assert.Contains("MSGBOX: Usuário Sem Permissão para Consulta.", saída)
    End Sub

    <Fact>
    Public Sub AgendamentoAnualSóNosMesesDaObservação()
        ' The observation names the month two months ahead, in upper case.
        Dim mês = MonthName(Today.AddMonths(2).Month).ToUpper()
        Ini("[Recebimentos]", "Verificaragendamentos=S", "DataAgendamento=01/01/2020")
        Agendamento("IPTU", 1, "80", "99", "PAGAR EM " & mês)
        ' Switching the schedule to ANUAL means opening the form generates a title only for the
        ' month named in the observation. Exactly one title is expected, numbered IPTU- plus that
        ' month's MM and year.
        Dados.Consultar("emp01.mdb", "update agendamentos set tipoparcela='ANUAL'")
        Tela()
        Dim número = "IPTU-" & Today.AddMonths(2).ToString("MM") & Today.AddMonths(2).Year
        Assert.Equal(número, CStr(Dados.Consultar("emp01.mdb", "select numerotitulo from recebimento")))
        Assert.Equal(1, CInt(Dados.Consultar("emp01.mdb", "select count(*) from recebimento")))
    End Sub

    <Fact>
    Public Sub AbertoNoTítuloPelosArgumentosDoChamador()
        Título("T8", "150,5", "10/04/2024")
        Dim log = Dados.Pasta & "LOGWALLEG.dat"
        If File.Exists(log) Then File.Delete(log)
        ' As 007/050 start it: Recebimentos.ex <empresa> <usuário> 12 <título>; the title's look-up ends with a log line.
        Using p = Process.Start(New ProcessStartInfo("mono", "Recebimentos.exe 1 1 12 T8") With {.WorkingDirectory = Dados.Pasta, .UseShellExecute = False})
            ' Waits for up to 150 × 100 ms for the log line that ends the title's lookup, then
            ' kills the program.
            For i = 1 To 150
                If File.Exists(log) AndAlso File.ReadAllText(log).Contains("Valor:") Then Exit For
                Threading.Thread.Sleep(100)
            Next
            p.Kill()
        End Using
        Assert.Contains("Consulta Recebimento. T8 - 10 - Numbanco:  Valor: 150,50", File.ReadAllText(log))
    End Sub

    ' The Bradesco account of the slips that 039 makes, after the last slip number (41) is stored.
    Private Shared Function ContaBradesco(ParamArray linhas() As String) As String()
        ' The status counter is set to 41 before any slip is made. The slips made from this
        ' account in the tests below carry the number 000000000429.
        Dados.Consultar("emp01.mdb", "update status set duplicata=41")
        ' Extra lines are appended after the slip sections, so mail settings can share the one
        ' estoque.ini write.
        Return {"[Boleto-padrao]", "boleto=BOLETO-BRADESCO", "[Boleto-Bradesco]", "Banco=237", "Agencia=1234", "DigitoAgencia=5", "Conta=0012345", "DigitoConta=6", "Carteira=09"}.Concat(linhas).ToArray()
    End Function

    <Fact>
    Public Sub BoletoBradescoPelaTela()
        Título("T9", "150,5", "10/04/2024")
        Dim pasta = Monitor(ContaBradesco())
        If File.Exists(Dados.Pasta & "nfe/boletos/T9.pdf") Then File.Delete(Dados.Pasta & "nfe/boletos/T9.pdf")
        Try
            Dim f = Buscar("T9")
            f.BtnBoleto.PerformClick()
            ' The bank and agency come back padded as "237 " and "1234 ".
            Assert.Equal("237 |1234 |000000000429", CStr(Dados.Consultar("emp01.mdb", "select banco & '|' & agencia & '|' & numbanco from recebimento where numerotitulo='T9'")))
            Assert.StartsWith("%PDF", File.ReadAllText(Dados.Pasta & "nfe/boletos/T9.pdf"))
            ' LOG.TXT in the monitor folder shows that the PDF command reached the monitor.
            Assert.Contains("Boleto.gerarpdf", File.ReadAllText(pasta & "LOG.TXT"))
            Assert.Equal(2, Dados.Abertos(2).Count(Function(l) l.EndsWith("/nfe/boletos/T9.pdf"))) ' by 039, asked to show it, then by the screen
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    <Fact>
    Public Sub LinhaDoBoletoGeradoLidaComOVencimento()
        ' A due date years ahead is used, and it must come back unchanged when the generated line
        ' is read in.
        Título("T12", "150,5", "10/01/2027")
        Dim pasta = Monitor(ContaBradesco())
        Try
            Dim f = Buscar("T12")
            f.BtnBoleto.PerformClick()
            ' The slip's line as 039 printed it on the slip (the HTML its PDF is drawn from).
            Dim linha = Text.RegularExpressions.Regex.Match(File.ReadAllText(Path.Combine(Path.GetTempPath, "Boleto.html")), "237\d{2}\.\d{5} [\d. ]+").Value
            ' The screen is cleared first, so the bank and due date can only come from reading the
            ' line.
            f.Limpar.PerformClick()
            f.txtCodBarras.Text = linha
            Partes.Chamar(f.txtCodBarras, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("237", f.txtBanco.Text)
            Assert.Equal(New Date(2027, 1, 10), f.DateVencimento.Value.Date)
        Finally
            EncerrarMonitor(pasta)
        End Try
    End Sub

    ' A client certificate for the Inter API, under the password the form passes.
    Private Shared Sub Certificado()
        ' openssl makes a self-signed key and certificate valid for 2 days, then packs them into
        ' certificado.pfx in the working folder. The export uses SHA1/3DES encryption and a SHA1
        ' MAC instead of openssl's defaults.
        Dim p = Process.Start(New ProcessStartInfo("bash", "-c ""openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=TESTE 2>/dev/null && " &
                              "openssl pkcs12 -export -in c.pem -inkey k.pem -out certificado.pfx -passout pass:CERTIFICATE_PASSWORD -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1""") With
                              {.UseShellExecute = False, .WorkingDirectory = Dados.Pasta})
        ' The test waits for the exit, so the .pfx exists before the slip is requested.
        p.WaitForExit()
    End Sub

    ' A local stand-in of the Inter API: a slip's number for a POST, the slip's PDF in base64 for .../pdf.
    Private Shared Function ServidorInter() As Net.HttpListener
        Dim endereço As String = Nothing
        ' Inter.Servidor hands back the listener's base address through endereço.
        Dim servidor As Net.HttpListener = Inter.Servidor(New List(Of String), endereço)
        ' EndereçoApi is shared, so setting it points the slip API calls of this test at the local
        ' listener.
        GerarBoletoApi.BancoInter.EndereçoApi = endereço & "boletos"
        Return servidor
    End Function

    <Fact>
    Public Sub BoletoInterPelaApi()
        Título("T10", "150,5", "10/04/2024")
        Ini("[Boleto-padrao]", "boleto=BOLETO-INTER-API")
        Certificado()
        ' The Using disposes the listener as soon as the click returns.
        Using ServidorInter()
            Dim f = Buscar("T10")
            f.BtnBoleto.PerformClick()
        End Using
        ' The bank, the number returned by the API and the start of the bar code are stored on the
        ' title, and the decoded PDF is saved under the title's number.
        Assert.Equal("077|00012345678|07790.00116", CStr(Dados.Consultar("emp01.mdb", "select banco & '|' & numbanco & '|' & codbarras from recebimento where numerotitulo='T10'")))
        Assert.Equal("%PDF-1.4 INTER", File.ReadAllText(Dados.Pasta & "nfe/boletos/T10.pdf"))
        Assert.Contains("Número do banco gerado: 00012345678", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub BoletoEnviadoPorEmailPelaTela()
        Título("T11", "150,5", "10/04/2024")
        ' ContaBradesco appends the mail lines, so the account and the SMTP settings are written
        ' together.
        Ini(ContaBradesco("[recebimentos]", "smtp=127.0.0.1", "porta=2526", "email=cobranca@x.com", "SSL=N"))
        File.WriteAllText(Dados.Pasta & "mensagemboleto.txt", "Segue o boleto.")
        Dim smtp = ServidorSmtp()
        Try
            Dim f = Buscar("T11")
            ' The hook presses send as soon as the mail form opens.
            Caixas.AoAbrir = Sub(j) If TypeOf j Is R.EnvioEmail Then CType(j, R.EnvioEmail).btnEnvia.PerformClick()
            f.Email.PerformClick()
            Dim mensagem = File.ReadAllText(Directory.GetFiles(Dados.Pasta & "mensagens").Single())
            ' The screen sends to clientes.email of client 10.
            Assert.Contains("X-Envelope-To: alfa@x.com", mensagem)
            Assert.Contains("T11.pdf", mensagem)
            ' No slip existed before the click, yet the title ends up with its bank number and the
            ' sent mark, and the screen shows the number. Sending therefore made the slip first.
            Assert.Equal("1|000000000429", CStr(Dados.Consultar("emp01.mdb", "select boleto & '|' & numbanco from recebimento where numerotitulo='T11'")))
            Assert.Equal("000000000429", f.txtNumBanco.Text)
            Assert.Empty(Caixas.Textos)
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub EmailSemRemetenteAvisaOErroDoEnvio()
        Ini("[recebimentos]", "smtp=127.0.0.1", "porta=2526", "email=", "SSL=N")
        File.WriteAllText(Dados.Pasta & "B1.pdf", "%PDF-1.4")
        ' The form is never opened here, so the ini path is set directly on the module before the
        ' Email class is used.
        Partes.Definir(GetType(R.RecebimentosModulo), "ArquivoIni", Dados.Pasta & "estoque.ini")
        Call New R.Email().EnviaEmail("alfa@x.com", "Boleto B1", "Segue o boleto.", Dados.Pasta & "B1.pdf", "B1")
        ' The empty sender makes the send fail. The last message starts with the error text, and
        ' ws_erro is left at "1".
        Assert.StartsWith("Erro Durante Envio de Email.", Caixas.Textos.Last())
        Assert.Equal("1", CStr(Partes.Membro(GetType(R.RecebimentosModulo), "ws_erro")))
    End Sub

    <Fact>
    Public Sub BoletosBradescoDaFicha()
        Dim ficha = AbrirFicha("Em Aberto")
        Ini(ContaBradesco())
        ficha.DataFicha.ClearSelection()
        ficha.DataFicha.Rows(0).Selected = True
        ficha.GerarBoletoToolStripMenuItem.PerformClick()
        Assert.Contains("Operação Concluída, Foram Processados: 1 Títulos.", Caixas.Textos)
        Assert.Equal("237 |000000000429", CStr(Dados.Consultar("emp01.mdb", "select banco & '|' & numbanco from recebimento where numerotitulo='A1'")))
        ' Column 12 of the ledger row is refreshed with the new bank number.
        Assert.Equal("000000000429", CStr(ficha.DataFicha.Rows(0).Cells(12).Value))
        Assert.StartsWith("%PDF", File.ReadAllText(Dados.Pasta & "nfe/boletos/A1.pdf"))
    End Sub

    <Fact>
    Public Sub BoletoDaFichaNãoGeradoSóComAMensagem()
        Dim ficha = AbrirFicha("Em Aberto")
        Ini(ContaBradesco())
        Dados.Consultar("emp01.mdb", "delete from status") ' no counter to draw the number from: 039 stops the slip
        ficha.DataFicha.ClearSelection()
        ficha.DataFicha.Rows(0).Selected = True
        ficha.GerarBoletoToolStripMenuItem.PerformClick()
        ' All messages are checked in order: the confirmation, the status error, and the closing
        ' count, which still reports 1 title.
        Assert.Equal({"Confirma emissão dos títulos selecionados?", "Erro Lendo Status.", "Operação Concluída, Foram Processados: 1 Títulos."}, Caixas.Textos.ToArray())
        ' Convert.ToString turns a null or DBNull cell into an empty string, so an empty bank
        ' number passes either way.
        Assert.Equal("", Convert.ToString(ficha.DataFicha.Rows(0).Cells(12).Value).Trim())
    End Sub

    <Fact>
    Public Sub ClienteEscolhidoNaPesquisa()
        ' Two clients, each with an address and a phone, must both be listed before filtering.
        Dados.Consultar("emp01.mdb", "insert into telefones (codcli, codigo, telefone) values (10, 1, '1133334444')")
        Dados.Consultar("emp01.mdb", "insert into clientes (codigocliente, razaosocial) values (20, 'BETA SA')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua) values (20, 1, 'RUA DOIS')")
        Dados.Consultar("emp01.mdb", "insert into telefones (codcli, codigo, telefone) values (20, 1, '1122223333')")
        Dim f = Tela()
        f.btExplorarClientes.PerformClick()
        Dim p = Partes.Formulário(Of R.ExplorarClientes)()
        Assert.Equal(2, p.DataGridViewClientes.RowCount)
        ' Typing "alfa" in lower case narrows the list to ALFA LTDA.
        p.Palavra.Text = "alfa"
        Assert.Equal(1, p.DataGridViewClientes.RowCount)
        ' The double-click handler is called for row 0. It puts the code into the main form and
        ' hides the search form, and the client's name appears only after the Enter that follows.
        Partes.Chamar(p, "DataGridViewClientes_CellDoubleClick", Nothing, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("10", f.txtCodigo.Text)
        Assert.False(p.Visible)
        Enter(f.txtCodigo) ' the Enter its SendKeys gives the code field
        Assert.Equal("ALFA LTDA", f.txtCliente.Text)
    End Sub

End Class
