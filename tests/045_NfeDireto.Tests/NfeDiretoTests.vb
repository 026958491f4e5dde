' Drives the NfeDireto form through its buttons and handlers, then checks database rows, files in
' the test folder, the monitor's LOG.TXT and the collected message texts. Monitor is the class
' fixture: Iniciar starts the monitor under mono once, Dispose stops monitors after the class.
' Every test calls Abrir first, which wipes output folders, rebuilds data, rewrites estoque.ini
' and either reopens the database on the form that is already shown or starts the monitor and
' shows the form. Helpers then seed an invoice (Nota, NotaAEnviar), its authorised XML
' (Autorizada) and select it in the grid (Listar). The Serial collection makes xUnit run these
' tests one at a time, since they share the folder, the form and module-level fields.
Imports System.IO
Imports Xunit
Imports Tela = NfeDireto.NfeDireto

''' <summary>
''' The ACBrMonitor stand-in, in the test's folder (where ACBrMonitor.exe lands); every stand-in serving the folder is
''' stopped before it starts and at the end.
''' </summary>
Public Class Monitor
    Implements IDisposable
    ''' <summary>
    ''' Set by Iniciar and never cleared, so every later Iniciar call in the same process returns at
    ''' once without starting another monitor.
    ''' </summary>
    Public Shared Processo As Process

    Public Shared Sub Iniciar()
        If Processo IsNot Nothing Then Return
        Dados.PararMonitores()
        File.Delete(Dados.Pasta & "ACBrMonitor.pid")
        ' The executable path and the folder (trailing slash removed) are each wrapped in double
        ' quotes so spaces survive as single arguments; UseShellExecute must be False for
        ' EnvironmentVariables to take effect.
        Dim info As New ProcessStartInfo("mono", """" & Dados.Pasta & "ACBrMonitor.exe"" """ & Dados.Pasta.TrimEnd("/"c) & """") With {.UseShellExecute = False}
        ' MONO_IOMAP=all makes Mono match paths case-insensitively and accept backslashes, which
        ' Windows-style paths used by the monitor need.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Processo = Process.Start(info)
        ' Polls every 100 ms for up to 30 s until ACBrMonitor.ini exists; on timeout it returns
        ' anyway, so a monitor that never came up shows as later failures.
        Dim fim As Date = Now.AddSeconds(30)
        While Not File.Exists(Dados.Pasta & "ACBrMonitor.ini") AndAlso Now < fim
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dados.PararMonitores()
    End Sub
End Class

<Collection("Serial")>
Public Class NfeDiretoTest
    Implements IClassFixture(Of Monitor)

    ''' <summary>
    ''' 44-character access key shared by Nota's default, Autorizada's file name and the event file
    ''' names that the tests assert.
    ''' </summary>
    Private Const Chave As String = "35261211222333000181550010000001011000001012"
    ''' <summary>
    ''' 24 characters, above the 15-character minimum that the cancel validation message asks for.
    ''' </summary>
    Private Const Justificativa As String = "ERRO NO PESO DOS VOLUMES"

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    Private Shared Sub Ini(ParamArray linhas() As String)
        ' Replaces the whole file on each call: always a [NotaFiscal] section with the monitor
        ' folder, then the given lines, one per line. Lines before any header in linhas land in
        ' [NotaFiscal]. Example: Ini("Homologacao=S") writes "[NotaFiscal]",
        ' "PathAcBrNfeMonitor=<folder>", "Homologacao=S", each ending in vbLf; Ini() leaves only
        ' the first two lines.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscal]" & vbLf & "PathAcBrNfeMonitor=" & Dados.Pasta.TrimEnd("/"c) & vbLf & String.Join(vbLf, linhas) & vbLf)
    End Sub

    ''' <summary>Fresh data (company 1 on the main database emp01 through SQLOLEDB) and the console, started once.</summary>
    Private Function Abrir() As Tela
        ' Removes output folders from earlier tests so that File.Exists asserts only see this
        ' test's files; both "NFE" and "NFe" are listed because they are distinct folders on a
        ' case-sensitive file system.
        For Each pasta As String In {"NFE", "NFe", "Eventos", "PDF"}
            If Directory.Exists(Dados.Pasta & pasta) Then Directory.Delete(Dados.Pasta & pasta, True)
        Next
        Dados.Criar()
        Ini()
        ' Points company 1 at emp01 with this CNPJ and IBGE code; InutilizaAFaixaDeNumeros expects
        ' the punctuated CNPJ inside the monitor command, and NotaAEnviar adds the IBGE row for
        ' this city code.
        Dados.Consultar("empresa.mdb", "update empresa set NomeDoBanco='emp01', cgc='11.222.333/0001-81', IBGE='3550308' where código='1'")
        ' Customer 1 is the cliente of every invoice Nota writes; emailnfe is the recipient that
        ' the e-mail tests look for.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, pessoa, emailnfe) values (1, 'CLIENTE TESTE', '11.444.777/0001-61', 'J', 'compras@cliente.com.br')")
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Tela)()
        ' The form refuses to close (see SóSaiPeloBotãoSair), so after the first test it stays
        ' visible and only reopens company 1's database; only the first test starts the monitor,
        ' and it does so before Show.
        If f.Visible Then
            f.AbreBancoDados(1)
        Else
            Monitor.Iniciar()
            f.Show()
        End If
        ' Drops messages raised while opening, so each test's Caixas.Textos asserts only see what
        ' its own actions produced.
        Caixas.Textos.Clear()
        Return f
    End Function

    ''' <summary>An invoice saved in the main database (as 047 saves it), which Nfe01-sefaz.mdb's list links.</summary>
    Private Shared Sub Nota(numero As String, Optional chaveNfe As String = Chave, Optional status As Object = Nothing, Optional flag As String = "N")
        ' A missing status becomes DBNull so the parameter writes NULL, the state
        ' SóCancelaNotaAutorizadaComJustificativa treats as not authorised.
        status = If(status, DBNull.Value)
        ' Parameters fill the ? marks in order: number, today's date, key, status, flag. The rest
        ' is fixed: customer 1, SP, CFOP 5102, totals of 100, pedido 55. flag "C" is what the
        ' "Canceladas" filter keeps, and an empty key (NotaAEnviar) marks an invoice not yet sent.
        Dados.Consultar("emp01.mdb", "insert into fatura (número, Emissão, cliente, estado, natureza, totalprodutos, totalnota, Chave, Status, flag, pedido, vendedor, tipo) values (?,?,1,'SP','5102',100,100,?,?,?,55,1,'S')", numero, Today, chaveNfe, status, flag)
    End Sub

    ''' <summary>The authorised NF-e as the monitor keeps it ([Arquivos]PathNFe).</summary>
    Private Shared Sub Autorizada()
        ' Written as NFE/<key>-nfe.xml, the path ImprimeODanfe expects in the print command; nProt
        ' 135260000000001 and cStat 100 are the values ConsultaANotaEGravaOProtocolo expects
        ' copied into fatura.
        File.WriteAllText(Dados.Pasta & "NFE/" & Chave & "-nfe.xml", "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe" & Chave &
            """><ide><cUF>35</cUF><mod>55</mod><serie>1</serie><nNF>101</nNF></ide><emit><CNPJ>11222333000181</CNPJ></emit></infNFe></NFe>" &
            "<protNFe><infProt><chNFe>" & Chave & "</chNFe><nProt>135260000000001</nProt><cStat>100</cStat></infProt></protNFe></nfeProc>")
    End Sub

    Private Shared Sub Listar(f As Tela, inicial As String, final As String)
        ' Fills DataGridView1 for the range and selects row 0, so that later button clicks have a
        ' row to act on; some tests pass empty bounds and still get the invoice listed.
        f.ComboTipoFiltro.Text = "NFe"
        f.NotaInicial.Text = inicial
        f.NotaFinal.Text = final
        f.Filtrar.PerformClick()
        If f.DataGridView1.Rows.Count > 0 Then f.DataGridView1.Rows(0).Selected = True
    End Sub

    ''' <summary>A job that opens its PDF, which Mono refuses ("Access denied") unless stubs/Visualizador is preloaded (tests/run.sh): whether it went on.</summary>
    Private Shared Function AtéOPdf(botão As ToolStripButton) As Boolean
        ' Only Win32Exception is caught: False means the job threw while opening its PDF, so its
        ' later steps never ran; any other exception still fails the test.
        Try
            botão.PerformClick()
            Return True
        Catch ex As ComponentModel.Win32Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' sql is the text after "from". Example: Contar("x", "Ocorrencias where NúmeroDaNota=?",
    ''' "00000101") runs "select count(*) from Ocorrencias where NúmeroDaNota=?" with that value.
    ''' </summary>
    Private Shared Function Contar(arquivo As String, sql As String, ParamArray valores() As Object) As Long
        Return CLng(Dados.Consultar(arquivo, "select count(*) from " & sql, valores))
    End Function

    Private Shared Function Comandos() As String
        ' The tests search this log for the command lines sent to the monitor, such as
        ' NFE.CriarNFeSefaz(...).
        Return File.ReadAllText(Dados.Pasta & "LOG.TXT")
    End Function

    <Fact>
    Public Sub IniciaPeloMonitorComAValidadeDoCertificado()
        Dim f = Abrir()
        ' The title must carry the executable's file date and a certificate validity of exactly
        ' one year from today, formatted dd/MM/yyyy.
        Assert.Contains(" - " & CStr(FileDateTime(Dados.Pasta & "NfeDireto-Sefaz.exe")), f.Text)
        Assert.Contains("Validade do Certificado: " & Today.AddYears(1).ToString("dd/MM/yyyy") & " ***", f.Text)
        Assert.Equal("NFe", f.ComboTipoFiltro.Text)
        ' The module's connection strings are read by name through reflection; the main one must
        ' name emp01, which Abrir set as company 1's database.
        Dim modulo As Type = f.GetType().Assembly.GetType("NfeDireto.ModuloNfeDireto")
        Assert.Contains("Initial Catalog=emp01;", CStr(Partes.Membro(modulo, "ConnectionString")))
        Assert.Contains("Nfe01-sefaz.mdb", CStr(Partes.Membro(modulo, "ConnectionStringNfe")))
    End Sub

    <Fact>
    Public Sub ListaAsNotasDaFaixaPelaSituação()
        Dim f = Abrir()
        Nota("00000101")
        Nota("00000102", flag:="C")
        Nota("00000103")
        ' Range 101–102 lists two rows, since 103 falls outside it; the typed "101" comes back
        ' padded to eight digits.
        Listar(f, "101", "102")
        Assert.Equal("00000101", f.NotaInicial.Text)
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        f.ComboFiltro.Text = "Canceladas"
        ' Enter (character 13) in NotaFinal refilters like the Filtrar button, here with
        ' "Canceladas", which keeps only the flag "C" invoice.
        Partes.Chamar(f, "NotaFinal_KeyPress", f.NotaFinal, New KeyPressEventArgs(ChrW(13)))
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("00000102", f.DataGridView1.Rows(0).Cells("Número").Value)
        f.ComboFiltro.Text = "Em Aberto"
        f.Filtrar.PerformClick()
        Assert.Equal("00000101", f.DataGridView1.Rows(0).Cells("Número").Value)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        ' LimparFiltro empties both the grid and the situation combo.
        f.LimparFiltro.PerformClick()
        Assert.Equal(0, f.DataGridView1.Rows.Count)
        Assert.Equal("", f.ComboFiltro.Text)
    End Sub

    <Fact>
    Public Sub MostraAsOcorrênciasDaNota()
        Dim f = Abrir()
        Nota("00000101")
        For Each texto As String In {"PRIMEIRA CORRECAO", "SEGUNDA CORRECAO"}
            ' Two correction-letter occurrences for the same invoice; after the row click, row 0
            ' of DataGridView2 yields the one inserted second.
            Dados.Consultar("Nfe01-sefaz.mdb", "insert into Ocorrencias (NúmeroDaNota, TipoEvento, NúmeroEvento, SeqEvento, Ocorrencia) values ('00000101','CCE','001','01',?)", texto)
        Next
        Listar(f, "101", "101")
        Partes.Chamar(f, "DataGridView1_CellClick", f.DataGridView1, New DataGridViewCellEventArgs(1, 0))
        Assert.Equal(2, f.DataGridView2.Rows.Count)
        f.DataGridView2.Rows(0).Selected = True
        Partes.Chamar(f, "DataGridView2_KeyDown", f.DataGridView2, New KeyEventArgs(Keys.Enter))
        Assert.Equal("SEGUNDA CORRECAO", f.Justificativas.Text)
    End Sub

    ''' <summary>Invoice 00000101, not sent, with its customer's address and one item.</summary>
    Private Shared Sub NotaAEnviar()
        ' Empty key marks the invoice as not sent. The item's 2 × 50 = 100 matches the invoice
        ' totals, the IBGE row matches company 1's city code, and Homologacao=S is added to the
        ' ini.
        Nota("00000101", "")
        Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado) values (1, 1, 'RUA A', '10', 'CENTRO', 'SAO PAULO', '01001-000', 'SP')")
        Dados.Consultar("ibge.mdb", "insert into IBGE (UF, Estado, NomeUF, Munic, NomeMunic) values ('35', 'SP', 'SAO PAULO', '3550308', 'SAO PAULO')")
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição, estoque_unidade) values ('P1', 'PARAFUSO', 'UN')")
        Dados.Consultar("emp01.mdb", "insert into ItensNota (númerodanota, código, lançamento, descrição, Qtde, Unitário, Total, cfop, SitTrib) values ('00000101', 'P1', 1, 'PARAFUSO', 2, 50, 100, '5102', '000')")
        Ini("Homologacao=S")
    End Sub

    <Fact>
    Public Sub EnviaANotaPeloMonitorAPartirDoTxt()
        Dim f = Abrir()
        NotaAEnviar()
        Listar(f, "101", "101")
        f.Enviar.PerformClick()
        Dim txt As String = File.ReadAllText(Dados.Pasta & "NFE/00000101.txt")
        Assert.Contains("B|35|00000101|Venda|2|55|1|101|", txt)
        Assert.Contains("I|P1||PARAFUSO", txt)
        ' The monitor command uses a backslash before the file name even though the folder path
        ' uses slashes.
        Assert.Contains("NFE.CriarNFeSefaz(" & Dados.Pasta & "NFE\00000101.txt)", Comandos())
        ' After the monitor's reply, fatura gets status 100 and Nfe01-sefaz.mdb gets exactly one
        ' AUT occurrence.
        Assert.Equal("100", Dados.Consultar("emp01.mdb", "select Status from fatura where número='00000101'"))
        Assert.Equal(1L, Contar("Nfe01-sefaz.mdb", "Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='AUT'"))
    End Sub

    ''' <summary>A person's CPF stored with dots and dash (E03), and the volumes' gross weight with its decimals (X26).</summary>
    <Fact>
    Public Sub GravaOTxtDaNotaDePessoaFísicaComOPesoDosVolumes()
        Dim f = Abrir()
        NotaAEnviar()
        ' A punctuated CPF with pessoa F must come out digits-only in E03 with no E02 line; gross
        ' weight 2.5 must be written as 2.500, with three decimals and a dot.
        Dados.Consultar("emp01.mdb", "update clientes set CgcCpf='123.456.789-09', pessoa='F' where CodigoCliente=1")
        Dados.Consultar("emp01.mdb", "update fatura set qtevolume='2', espécievolume='CAIXA', pesobruto=2.5 where número='00000101'")
        ' Gerar_Txt is called directly, so only the TXT is written and nothing is sent.
        f.Gerar_Txt("00000101")
        Dim txt As String = File.ReadAllText(Dados.Pasta & "NFE/00000101.txt")
        Assert.Contains("E03|12345678909", txt)
        Assert.DoesNotContain("E02|", txt)
        Assert.Contains("X26|2|CAIXA||||2.500", txt)
    End Sub

    ''' <summary>
    ''' The list is the main database's invoices (Nfe01-sefaz.mdb links them): the invoice is listed with its customer's
    ''' name, sent, listed again with its key and cancelled.
    ''' </summary>
    <Fact>
    Public Sub ListaEnviaECancelaANotaDoBancoPrincipal()
        Dim f = Abrir()
        NotaAEnviar()
        Listar(f, "101", "101")
        ' The customer's name is joined in from clientes in the main database.
        Assert.Equal("CLIENTE TESTE", f.DataGridView1.Rows(0).Cells("NomeCliente").Value)
        f.Enviar.PerformClick()
        Listar(f, "101", "101")
        Assert.Equal("100", f.DataGridView1.Rows(0).Cells("Status").Value)
        ' The key the send stored must be the same in the grid and in fatura.
        Dim chaveNfe As String = CStr(f.DataGridView1.Rows(0).Cells("Chave").Value)
        Assert.Equal(chaveNfe, Dados.Consultar("emp01.mdb", "select Chave from fatura where número='00000101'"))
        f.Justificativas.Text = Justificativa
        ' The result is ignored: the CAN occurrence with status 135 is expected whether or not the
        ' job got past its PDF.
        AtéOPdf(f.Cancelar)
        Assert.Equal(1L, Contar("Nfe01-sefaz.mdb", "Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='CAN' and Status='135'"))
    End Sub

    <Fact>
    Public Sub ConsultaOStatusDoServiço()
        Dim f = Abrir()
        f.BtnStatus.PerformClick()
        Assert.Contains("OK: Servico em Operacao", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ConsultaANotaEGravaOProtocolo()
        Dim f = Abrir()
        Nota("00000101")
        Autorizada()
        Listar(f, "", "")
        f.Consultar.PerformClick()
        Assert.Equal("100", Dados.Consultar("emp01.mdb", "select Status from fatura where número='00000101'"))
        Assert.Equal("135260000000001", Dados.Consultar("emp01.mdb", "select Protocolo from fatura where número='00000101'"))
        Assert.Equal(1L, Contar("Nfe01-sefaz.mdb", "Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='CON' and NúmeroEvento='001'"))
        Assert.Equal("100", f.DataGridView1.Rows(0).Cells("Status").Value)
    End Sub

    <Fact>
    Public Sub CancelaANotaAutorizadaEEstornaOEstoque()
        Dim f = Abrir()
        ' A second set of databases is built in filial, and [Conexao2] points there with
        ' BaixarEstoqueNF=S, so the stock reversal must run in both databases.
        Dim filial As String = Dados.Pasta & "filial"
        If Directory.Exists(filial) Then Directory.Delete(filial, True)
        Directory.CreateDirectory(filial)
        Setup.Setup.Criar(filial)
        Ini("[Sistema]", "BaixarEstoqueNF=S", "[Conexao2]", "pasta=" & filial)
        Nota("00000101", status:="100")
        For Each banco As String In {"emp01.mdb", "filial/emp01.mdb"}
            Dados.Consultar(banco, "insert into produtos (estoque_codigo, estoque_descrição, saídas) values ('P1', 'PARAFUSO', 10)")
        Next
        ' Quantity 4 against saídas of 10: reversing gives 10 − 4 = 6 saídas and a Movimento qte
        ' of −4 in each database.
        Dados.Consultar("emp01.mdb", "insert into ItensNota (númerodanota, código, lançamento, Qtde, Unitário, Total) values ('00000101', 'P1', 1, 4, 5, 20)")
        ' The receivable and the order link exist only to show that cancelling deletes the
        ' receivable and blanks pedidos.numnota.
        Dados.Consultar("emp01.mdb", "insert into Recebimento (numerotitulo, idcliente, numorigem, valor) values ('101-1', 1, '00000101', 20)")
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, numnota) values (55, 1, '00000101')")
        Autorizada()
        Listar(f, "", "")
        f.Justificativas.Text = Justificativa
        ' Without stubs/Visualizador the job stops at the event's PDF, before the stock: that step then runs alone.
        Dim abriu As Boolean = AtéOPdf(f.Cancelar)
        If Not abriu Then f.CancelarEstoqueNfe("00000101")
        Assert.Equal(1L, Contar("Nfe01-sefaz.mdb", "Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='CAN' and SeqEvento='01' and Status='135'"))
        ' Event files are named event code, key, sequence: 110111 for this cancellation, 110110
        ' for the correction letter below.
        Assert.True(File.Exists(Dados.Pasta & "PDF/110111" & Chave & "01-procEventoNFe.pdf"))
        For Each banco As String In {"emp01.mdb", "filial/emp01.mdb"}
            Assert.Equal(6.0, CDbl(Dados.Consultar(banco, "select saídas from produtos where estoque_codigo='P1'")))
            Assert.Equal(-4.0, CDbl(Dados.Consultar(banco, "select qte from Movimento where NumDoc='00000101'")))
        Next
        Assert.Equal(0L, Contar("emp01.mdb", "Recebimento"))
        Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from ItensNota"))
        Assert.Equal("", Dados.Consultar("emp01.mdb", "select numnota from pedidos"))
        ' fatura's flag is checked only when the whole job ran, since CancelarEstoqueNfe alone is
        ' not expected to set it.
        If abriu Then Assert.Equal("C", Dados.Consultar("emp01.mdb", "select flag from fatura where número='00000101'"))
        ' Without items the stock step stops with its message and leaves the database free for the next one.
        Dados.Consultar("emp01.mdb", "delete from ItensNota")
        f.CancelarEstoqueNfe("00000101")
        Assert.Contains("Itens da Nota Não Encontrados, Estoque Não Atualizado, Verificar.", Caixas.Textos)
        Dados.Consultar("emp01.mdb", "insert into ItensNota (númerodanota, código, lançamento, Qtde, Unitário, Total) values ('00000101', 'P1', 1, 4, 5, 20)")
        ' Running the step again subtracts again: 6 − 4 = 2 saídas in the main database.
        f.CancelarEstoqueNfe("00000101")
        Assert.Equal(2.0, CDbl(Dados.Consultar("emp01.mdb", "select saídas from produtos where estoque_codigo='P1'")))
    End Sub

    <Fact>
    Public Sub SóCancelaNotaAutorizadaComJustificativa()
        Dim f = Abrir()
        Nota("00000101")
        Listar(f, "101", "101")
        ' Five characters fail the 15-character minimum; the valid justification then fails on the
        ' NULL status, and neither attempt records an occurrence.
        f.Justificativas.Text = "CURTA"
        f.Cancelar.PerformClick()
        Assert.Contains("Favor Prrencher Justificativa do Cancelamento. ( min. 15 caracteres).", Caixas.Textos)
        f.Justificativas.Text = Justificativa
        f.Cancelar.PerformClick()
        Assert.Contains("Nota Fiscal 00000101, Não Autorizada, Não Pode Ser Cancelada.", Caixas.Textos)
        Assert.Equal(0L, Contar("Nfe01-sefaz.mdb", "Ocorrencias"))
    End Sub

    <Fact>
    Public Sub EnviaACartaDeCorreção()
        Dim f = Abrir()
        Nota("00000101", status:="100")
        Autorizada()
        Listar(f, "101", "101")
        f.Justificativas.Text = Justificativa
        AtéOPdf(f.Correção)
        ' The justification is stored as the occurrence text with event code 110110 and status
        ' 135, and the event XML lands in Eventos.
        Assert.Equal(Justificativa, Dados.Consultar("Nfe01-sefaz.mdb", "select Ocorrencia from Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='CCE' and CodigoEvento='110110' and Status='135'"))
        Assert.True(File.Exists(Dados.Pasta & "Eventos/110110" & Chave & "01-procEventoNFe.xml"))
    End Sub

    <Fact>
    Public Sub InutilizaAFaixaDeNumeros()
        Dim f = Abrir()
        ' Bounds 201–205 go out padded to eight digits, with the punctuated CNPJ, the
        ' justification, the current year, model 55 and series 001.
        f.NotaInicial.Text = "201"
        f.NotaFinal.Text = "205"
        f.Justificativas.Text = Justificativa
        f.Inutilizar.PerformClick()
        Assert.Contains("Inutilizacao de numero homologado Notas: 00000201 a 00000205", CStr(Dados.Consultar("Nfe01-sefaz.mdb", "select DescricaoEvento from Ocorrencias where NúmeroDaNota='00000201' and TipoEvento='INU'")))
        Assert.Contains("NFE.InutilizarNfe(11.222.333/0001-81," & Justificativa & "," & Today.Year & ",55,001,00000201,00000205)", Comandos())
    End Sub

    <Fact>
    Public Sub NãoInutilizaNúmeroQueNãoÉNúmero()
        Dim f = Abrir()
        ' The letter O in "2O1" is rejected before anything is recorded.
        f.NotaInicial.Text = "2O1"
        f.NotaFinal.Text = "205"
        f.Justificativas.Text = Justificativa
        f.Inutilizar.PerformClick()
        Assert.Contains("Favor Preencher Nota Fiscal Inicial e Final com Números.", Caixas.Textos)
        Assert.Equal(0L, Contar("Nfe01-sefaz.mdb", "Ocorrencias"))
    End Sub

    ''' <summary>A one-line monitor reply (its only line is also its last) decides the result.</summary>
    <Theory>
    <InlineData("Inutilização")>
    <InlineData("e-mail")>
    Public Sub LêAÚnicaLinhaDaResposta(função As String)
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        File.WriteAllText(resposta, "ERRO: Falha na comunicacao" & vbCrLf)
        NfeDireto.ModuloNfeDireto.ws_função = função
        ' ws_ok is set True beforehand, so False proves the single line was read as an error;
        ' Xmotivo keeps the whole line.
        NfeDireto.ModuloNfeDireto.ws_ok = True
        NfeDireto.LerLog.log("", resposta)
        Assert.False(NfeDireto.ModuloNfeDireto.ws_ok)
        Assert.Equal("ERRO: Falha na comunicacao", NfeDireto.ModuloNfeDireto.Xmotivo)
    End Sub

    ''' <summary>A note denied in the send's reply (status 302, more lines after it up to DigVal) stays an error in both readers.</summary>
    <Fact>
    Public Sub LêANotaNegadaNaRespostaDoEnvio()
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        ' The batch itself was processed (CStat 104), but note 101 was denied with 302, and both
        ' readers must report that as an error.
        File.WriteAllText(resposta, String.Join(vbCrLf, "OK: Lote processado", "[RETORNO]", "NRec=351000000000001", "CStat=104", "XMotivo=Lote processado",
            "[NFE101]", "Versao=4.00", "CStat=302", "XMotivo=Uso Denegado", "ChNFe=" & Chave, "DigVal=abc") & vbCrLf)
        NfeDireto.ModuloNfeDireto.ws_nota = "00000101"
        NfeDireto.LerLinha.LerLinhalog(resposta)
        Assert.Equal("1", NfeDireto.ModuloNfeDireto.ws_erro)
        NfeDireto.ModuloNfeDireto.ws_função = "Enviar"
        NfeDireto.LerLog.log("", resposta)
        Assert.Equal("1", NfeDireto.ModuloNfeDireto.ws_erro)
    End Sub

    <Fact>
    Public Sub LimpaAChaveDaFatura()
        Dim f = Abrir()
        Nota("00000101", status:="100")
        ' LimparChave sets both chave and Status to a single space, not NULL.
        f.NotaInicial.Text = "00000101"
        f.LimparChave.PerformClick()
        Assert.Equal(" ", Dados.Consultar("emp01.mdb", "select chave from fatura where número='00000101'"))
        Assert.Equal(" ", Dados.Consultar("emp01.mdb", "select Status from fatura where número='00000101'"))
    End Sub

    <Fact>
    Public Sub ImprimeODanfe()
        Dim f = Abrir()
        Nota("00000101", status:="100")
        Autorizada()
        Listar(f, "101", "101")
        f.Danfe.PerformClick()
        ' The only message must be the success text; the print command gets the XML path with a
        ' backslash.
        Assert.Equal({"Operação Concluída."}, Caixas.Textos.ToArray())
        Assert.Contains("NFE.ImprimirDanfe(" & Dados.Pasta & "NFE\" & Chave & "-nfe.xml)", Comandos())
    End Sub

    <Fact>
    Public Sub GeraOPdfDoDanfe()
        Dim f = Abrir()
        Nota("00000101", status:="100")
        Autorizada()
        Listar(f, "101", "101")
        AtéOPdf(f.GeraPDF)
        Assert.True(File.Exists(Dados.Pasta & "PDF/" & Chave & "-nfe.pdf"))
    End Sub

    <Fact>
    Public Sub GeraOPdfDoEventoDaNota()
        Dim f = Abrir()
        Nota("00000101", status:="100")
        ' The CAN occurrence and its event XML are seeded by hand, so the PDF comes only from
        ' clicking the event row.
        Dados.Consultar("Nfe01-sefaz.mdb", "insert into Ocorrencias (NúmeroDaNota, TipoEvento, NúmeroEvento, SeqEvento, Ocorrencia) values ('00000101','CAN','001','01','CANCELADA')")
        Directory.CreateDirectory(Dados.Pasta & "Eventos")
        File.WriteAllText(Dados.Pasta & "Eventos/110111" & Chave & "01-procEventoNFe.xml", "<procEventoNFe><chNFe>" & Chave & "</chNFe></procEventoNFe>")
        Listar(f, "101", "101")
        Partes.Chamar(f, "DataGridView1_CellClick", f.DataGridView1, New DataGridViewCellEventArgs(1, 0))
        f.DataGridView2.Rows(0).Selected = True
        Partes.Chamar(f, "DataGridView2_CellClick", f.DataGridView2, New DataGridViewCellEventArgs(0, 0))
        Assert.True(File.Exists(Dados.Pasta & "PDF/110111" & Chave & "01-procEventoNFe.pdf"))
    End Sub

    <Fact>
    Public Sub EnviaOXmlPorEmailAoCliente()
        Dim f = Abrir()
        ' porta holds the port that Correio.Iniciar hands back, and it goes into the [email]
        ' section.
        Dim porta As Integer, mensagens As String = Dados.Pasta & "mensagens"
        Dim smtp As Process = Correio.Iniciar(mensagens, porta)
        Try
            Ini("[email]", "smtp=127.0.0.1", "porta=" & porta, "email=nfe@empresa.com.br", "autenticar=0", "timeout=20000")
            Nota("00000101", status:="100")
            Autorizada()
            Listar(f, "101", "101")
            f.EnviarEmail.PerformClick()
            Assert.Contains("Operação Concluída, Enviados. 1 Não Enviados: 0", Caixas.Textos)
            ' Single fails unless exactly one message arrived; it must name the customer's address
            ' and the XML attachment.
            Dim eml As String = File.ReadAllText(Directory.GetFiles(mensagens, "*.eml").Single())
            Assert.Contains("compras@cliente.com.br", eml)
            Assert.Contains(Chave & "-nfe.xml", eml)
        Finally
            ' The SMTP process is killed even when an assertion fails.
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub EnviaOEmailPeloMonitorComCópia()
        Dim f = Abrir()
        ' "email=ACBR" comes before the [email] header, so it lands in [NotaFiscal]; the copy
        ' address gets its own EnviarEmail command.
        Ini("email=ACBR", "[email]", "emailCopia=copia@empresa.com.br")
        Nota("00000101", status:="100")
        Autorizada()
        Listar(f, "101", "101")
        f.EnviarEmail.PerformClick()
        Assert.Contains("Operação Concluída, Enviados. 1 Não Enviados: 0", Caixas.Textos)
        Assert.Contains("NFE.EnviarEmail(compras@cliente.com.br,", Comandos())
        Assert.Contains("NFE.EnviarEmail(copia@empresa.com.br,", Comandos())
    End Sub

    <Fact>
    Public Sub EnviaEmContingênciaDpec()
        Dim f = Abrir()
        Nota("00000101")
        Listar(f, "101", "101")
        ' In the DPEC path the AUT occurrence's text is the key, and Motivo in fatura and in the
        ' grid both start with the DPEC reply.
        f.EnviarDpec.PerformClick()
        Assert.Contains("Nota Fiscal Autorizada.", Caixas.Textos)
        Assert.Equal(Chave, Dados.Consultar("Nfe01-sefaz.mdb", "select Ocorrencia from Ocorrencias where NúmeroDaNota='00000101' and TipoEvento='AUT'"))
        Assert.StartsWith("OK: DPEC recebido", CStr(Dados.Consultar("emp01.mdb", "select Motivo from fatura where número='00000101'")))
        Assert.StartsWith("OK: DPEC recebido", CStr(f.DataGridView1.Rows(0).Cells("Motivo").Value))
    End Sub

    <Fact>
    Public Sub SóSaiPeloBotãoSair()
        Dim f = Abrir()
        ' Closing is refused with a message and the form stays visible, which is what lets Abrir
        ' reuse it.
        f.Close()
        Assert.Contains("Utilizar Botão Sair", Caixas.Textos)
        Assert.True(f.Visible)
    End Sub

End Class
