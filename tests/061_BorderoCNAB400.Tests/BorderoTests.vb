' Drives the remittance form end to end against freshly built data. Abrir rebuilds the databases,
' writes the bank settings file and stores the company code, then opens the form and searches one
' day so the grid holds the open titles. Gerar selects one grid row by title number and presses
' the generate button. The tests then read the 400-column file from the Remessa folder and the
' remittance numbers written back to the titles and the account. The Serial collection keeps these
' tests from running at once, since they share the folder, the databases and the stored setting.
Imports System.IO
Imports Xunit
Imports BorderoCNAB400

<Collection("Serial")>
Public Class BorderoTests

    Shared Sub New()
        Dados.AjustarPasta()
    End Sub

    ''' <summary>
    ''' Issue date of both seeded titles. The search uses it as both ends of the range, so the two
    ''' seeded titles are the ones listed.
    ''' </summary>
    Private Shared ReadOnly Dia As New Date(2026, 3, 10)
    Private Shared ReadOnly Property Pasta As String
        Get
            ' Output folder of the remittance files. Abrir deletes it so the file names numbered
            ' within the day restart, and AbreNaEmpresaComOsBancos checks that the form recreates
            ' it.
            Return Dados.Pasta & "Remessa"
        End Get
    End Property

    ''' <summary>Fresh data (banks 237 and 341, the account 12345 at remittance 41, client 1 with two open titles
    ''' issued on Dia) and the form open as the Menu starts it.</summary>
    Private Function Abrir(banco As String, Optional carteira As String = "Carteira=09", Optional empresa As String = "1") As Bordero
        Dados.Criar()
        ' The company code is stored before the form opens; passing an unknown code exercises the
        ' fallback to company 1.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", empresa)
        If Directory.Exists(Pasta) Then Directory.Delete(Pasta, True)
        Dim nome = If(banco = "237", "Bradesco", "Itau")
        ' The default section names the bank's section, which gives branch, account, wallet line
        ' and the fine and interest percentages. An empty carteira argument leaves a blank line,
        ' so no wallet key exists.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[Boleto-padrao]" & vbCrLf & "Boleto=BOLETO-" & nome.ToUpper() & vbCrLf &
            "[Boleto-" & nome & "]" & vbCrLf & "Banco=" & banco & vbCrLf & "Agencia=1234" & vbCrLf & "DigitoAgencia=5" & vbCrLf &
            "Conta=12345" & vbCrLf & "DigitoConta=6" & vbCrLf & carteira & vbCrLf & "PercMulta=2" & vbCrLf & "PercJurosMora=1" & vbCrLf)
        Dados.Consultar("empresa.mdb", "update empresa set Empresa='BETA COMERCIO LTDA' where código='1'")
        Dados.Consultar("emp01.mdb", "insert into banco (numero, nome) values ('237', 'BRADESCO'), ('341', 'ITAU')")
        ' The account starts at remittance 41, so the first file generated is numbered 42. Its
        ' company code 4455667 is what the header carries, zero-padded to 20 columns.
        Dados.Consultar("emp01.mdb", "insert into contacorrente (conta, digitoconta, idbanco, UltimaRemessa, CodigoDaEmpresa) values ('12345', '6', 1, '41', '4455667')")
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf) values (1, 'ALFA LTDA', '12.345.678/0001-90')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado) values (1, 1, 'RUA A', '10', 'CENTRO', 'CAMPINAS', '13010-000', 'SP')")
        ' Two open titles of client 1, due 30 days after Dia: 150 + 50.5 gives the 200,50 total.
        ' Each has a bank number, which the listing requires.
        For Each t As Object() In {New Object() {"NF100-1", 150, "123456789"}, New Object() {"NF100-2", 50.5, "123456790"}}
            Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, vencimento, valor, numbanco, obs) values (?, 1, 1, ?, ?, ?, ?, '')", t(0), Dia, Dia.AddDays(30), t(1), t(2))
        Next
        ' Set up before the form exists, since opening may already raise a message, as
        ' EmpresaDesconhecidaAbreAEmpresaPadrao shows.
        Caixas.Responder()
        Dim f = Partes.Formulário(Of Bordero)()
        f.Show()
        ' Index 0 is bank 237 and 1 is bank 341, matching the order in which the banco rows were
        ' inserted.
        f.cmbBancos.SelectedIndex = If(banco = "237", 0, 1)
        f.txtInicial.Value = Dia
        f.txtFinal.Value = Dia
        f.btnPesquisar.PerformClick()
        Return f
    End Function

    ''' <summary>Selects the grid's row of one title and generates the remittance.</summary>
    Private Sub Gerar(f As Bordero, título As String)
        f.dgvPagamentos.ClearSelection()
        ' Clearing first makes the chosen title the only selected row, so only it goes into the
        ' remittance; First throws if the title isn't listed.
        f.dgvPagamentos.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = título).Selected = True
        f.btnGerarRemessa.PerformClick()
    End Sub

    <Fact>
    Public Sub AbreNaEmpresaComOsBancos()
        Dim f = Abrir("237")
        Assert.Contains("<<< 1 - BETA COMERCIO LTDA >>> ", f.Text)
        Assert.Equal("237 - BRADESCO", f.cmbBancos.Text)
        Assert.Equal(2, f.cmbBancos.Items.Count)
        Assert.True(Directory.Exists(Pasta))
        f.Close()
    End Sub

    <Fact>
    Public Sub EmpresaDesconhecidaAbreAEmpresaPadrao()
        Try
            Dim f = Abrir("237", empresa:="9")
            Assert.Contains("Empresa 9 não localizada, configurando empresa padrão(1).", Caixas.Textos)
            ' Only the fallback message appears, not the generic not-found one.
            Assert.DoesNotContain("Empresa não localizada.", Caixas.Textos)
            Assert.Contains("<<< 1 - BETA COMERCIO LTDA >>> ", f.Text)
            Assert.Equal(2, f.dgvPagamentos.Rows.Count)
            f.Close()
        Finally
            ' Restores the stored code even when an assertion fails, so later tests open company
            ' 1.
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1")
        End Try
    End Sub

    <Fact>
    Public Sub ListaOsTitulosEmAbertoComOsTotais()
        Dim f = Abrir("237")
        Assert.Equal(2, f.dgvPagamentos.Rows.Count)
        ' Total of all listed titles, 150 + 50,50, in the comma-decimal format the form shows.
        Assert.Equal("200,50", f.lblTotal.Text)
        f.dgvPagamentos.ClearSelection()
        f.dgvPagamentos.Rows(1).Selected = True
        ' With one row selected, the subtotal is that row's value in ###,##0.00; selecting all
        ' raises it to the full 200,50.
        Assert.Equal(Format(CDec(f.dgvPagamentos.Rows(1).Cells("Valor").Value), "###,##0.00"), f.lblSubTotal.Text)
        f.chkSelecionarTudo.Checked = True
        Assert.Equal("200,50", f.lblSubTotal.Text)
        ' Titles without a bank number (CheckNossoNumero) are left out.
        Dados.Consultar("emp01.mdb", "update recebimento set numbanco='1' where numerotitulo='NF100-2'")
        ' Searching again drops NF100-2, leaving one row.
        f.btnPesquisar.PerformClick()
        Assert.Equal(1, f.dgvPagamentos.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub GeraARemessaBradesco()
        Dim f = Abrir("237")
        Gerar(f, "NF100-1")
        ' The name is CB, then today's day and month, then 01 for the first file of the day; it
        ' uses the run date, not Dia.
        Dim arquivo = Path.Combine(Pasta, "CB" & Format(Today, "ddMM") & "01.REM")
        Assert.Contains("Arquivo gerado com sucesso: " & Dados.Pasta & "Remessa\" & Path.GetFileName(arquivo), Caixas.Textos)
        Dim linhas = File.ReadAllLines(arquivo)
        ' Header, one detail for the single selected title, and a trailer, each exactly 400
        ' characters.
        Assert.Equal(3, linhas.Length)
        Assert.All(linhas, Sub(l) Assert.Equal(400, l.Length))
        ' Header: the account's cedente code and the company's name.
        Assert.Equal("00000000000004455667", linhas(0).Substring(26, 20))
        Assert.Equal("BETA COMERCIO LTDA", linhas(0).Substring(46, 30).Trim())
        Assert.Contains("NF100-1", linhas(1))
        Assert.DoesNotContain("2N ", linhas(1))
        ' The title receives remittance 42 (41 + 1) and the bank number, and the account's last
        ' remittance moves to 42.
        Assert.Equal("42", Dados.Consultar("emp01.mdb", "select bordero from recebimento where numerotitulo='NF100-1'"))
        Assert.Equal("237", Dados.Consultar("emp01.mdb", "select banco from recebimento where numerotitulo='NF100-1'"))
        Assert.Equal("42", Dados.Consultar("emp01.mdb", "select UltimaRemessa from contacorrente where conta='12345'"))
        Assert.Empty(Directory.GetFiles(Pasta, "*.R"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ItauNumeraAsRemessasDoDiaERecusaTituloJaEnviado()
        Dim f = Abrir("341")
        Gerar(f, "NF100-1")
        Gerar(f, "NF100-2")
        ' Names start with C and today's yyddMM; the day's first remittance took suffix A and the
        ' second took B.
        Dim nome = "C" & Format(Today, "yyddMM")
        Dim linhas = File.ReadAllLines(Path.Combine(Pasta, nome & "B.txt"))
        Assert.True(File.Exists(Path.Combine(Pasta, nome & "A.txt")))
        ' The last six columns of each line hold its sequence number, from the header at 000001 to
        ' the trailer at 000003.
        Assert.Equal({"000001", "000002", "000003"}, linhas.Select(Function(l) l.Substring(394)))
        Assert.Contains("NF100-2", linhas(1))
        ' NF100-1 took 42, so the second remittance gives NF100-2 the number 43.
        Assert.Equal("43", Dados.Consultar("emp01.mdb", "select bordero from recebimento where numerotitulo='NF100-2'"))
        ' NF100-1 already has a remittance number, so the whole operation is cancelled and the
        ' account stays at 43.
        Gerar(f, "NF100-1")
        Assert.Contains("Atenção! Selecionado recebimentos com número de bordero, operação cancelada.", Caixas.Textos)
        Assert.Equal("43", Dados.Consultar("emp01.mdb", "select UltimaRemessa from contacorrente where conta='12345'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RemessaComOPrimeiroEnderecoSalvoDepois()
        Dim f = Abrir("237")
        ' The client's first address was saved again after the second one.
        Dados.Consultar("emp01.mdb", "delete from enderecos")
        ' Address 2 is inserted before address 1, so taking the first row stored would give RUA B;
        ' the detail line must carry address code 1's RUA A.
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado) values (1, 2, 'RUA B', '20', 'CENTRO', 'SANTOS', '11010-000', 'SP')")
        Dados.Consultar("emp01.mdb", "insert into enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado) values (1, 1, 'RUA A', '10', 'CENTRO', 'CAMPINAS', '13010-000', 'SP')")
        Gerar(f, "NF100-1")
        Dim linhas = File.ReadAllLines(Path.Combine(Pasta, "CB" & Format(Today, "ddMM") & "01.REM"))
        Assert.Contains("RUA A", linhas(1))
        Assert.DoesNotContain("RUA B", linhas(1))
        f.Close()
    End Sub

    ''' <summary>One selected title's client has no first address: that title is left out, the others go in the file.</summary>
    <Fact>
    Public Sub RemessaDeixaDeForaTituloSemEndereco()
        Dim f = Abrir("237")
        ' Client 2 has no address rows, so its title NF200-1 is listed and selected with the
        ' others but has no address.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf) values (2, 'GAMA LTDA', '98.765.432/0001-10')")
        Dados.Consultar("emp01.mdb", "insert into recebimento (numerotitulo, idcliente, tipo, emissao, vencimento, valor, numbanco, obs) values ('NF200-1', 2, 1, ?, ?, 80, '123456791', '')", Dia, Dia.AddDays(30))
        f.btnPesquisar.PerformClick()
        f.dgvPagamentos.SelectAll()
        f.btnGerarRemessa.PerformClick()
        Assert.Contains("Endereço Não Localizado.", Caixas.Textos)
        Dim linhas = File.ReadAllLines(Path.Combine(Pasta, "CB" & Format(Today, "ddMM") & "01.REM"))
        ' Header, the two details of client 1 and the trailer make four lines; only those two
        ' titles receive remittance 42.
        Assert.Equal(4, linhas.Length)
        Assert.DoesNotContain(linhas, Function(l) l.Contains("NF200-1"))
        Assert.Equal("2", Dados.Consultar("emp01.mdb", "select count(*) from recebimento where bordero='42'").ToString())
        Assert.Equal("42", Dados.Consultar("emp01.mdb", "select UltimaRemessa from contacorrente where conta='12345'"))
        f.Close()
    End Sub

    ''' <summary>The account's new remittance number can't be saved: the job says so instead of reporting the file made.</summary>
    <Fact>
    Public Sub RemessaCujoNúmeroNãoSeGravaNaContaNãoDáSucesso()
        Dim f = Abrir("237")
        ' The trigger aborts any update of the account row, so saving the new number 42 fails and
        ' UltimaRemessa stays at 41.
        Dados.Consultar("emp01.mdb", "create trigger recusa before update on contacorrente begin select raise(abort, 'banco bloqueado'); end")
        Gerar(f, "NF100-1")
        Assert.Contains(Caixas.Textos, Function(t) t.StartsWith("Erro Gerando Arquivo Remessa."))
        Assert.DoesNotContain(Caixas.Textos, Function(t) t.StartsWith("Arquivo gerado com sucesso"))
        Assert.Equal("41", Dados.Consultar("emp01.mdb", "select UltimaRemessa from contacorrente where conta='12345'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub CarteiraEmBrancoUsaA09()
        ' An empty carteira argument writes a blank line instead of a Carteira key.
        Dim f = Abrir("237", "")
        Gerar(f, "NF100-1")
        Assert.Contains("Verificar Carteira.", Caixas.Textos)
        ' After the warning, the module's wallet falls back to 09.
        Assert.Equal("09", ModuloBordero.carteira)
        f.Close()
    End Sub

    ''' <summary>The monitor's one-line OK reply to BOLETO.LimparLista (its only line is also its last) is read.</summary>
    <Fact>
    Public Sub LêAÚnicaLinhaDaRespostaAoLimparALista()
        Dim resposta As String = Dados.Pasta & "resposta.txt"
        File.WriteAllText(resposta, "OK: Lista de titulos limpa" & vbCrLf)
        ' The pending function is set to Limpar and the OK flag is cleared first, so the flag and
        ' the reason can only come from that single reply line.
        ModuloBordero.ws_função = "Limpar"
        ModuloBordero.ws_ok = False
        LerLog.log("", resposta)
        Assert.True(ModuloBordero.ws_ok)
        Assert.Equal("OK: Lista de titulos limpa", ModuloBordero.Xmotivo)
    End Sub
End Class
