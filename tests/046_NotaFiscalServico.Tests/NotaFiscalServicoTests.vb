' Drives the service-invoice program's forms end to end against Access databases, an INI file, RPS
' XML files and a fake city web service. It checks listing, generation and signing, transmission,
' cancellation, deletion, PDF printing, e-mail and settings. The constructor rebuilds the data
' before every test and writes a company, two customers, one address and service 7498. Helper Nota
' adds invoice rows with their RPS files, and Abrir or Gerar open the home or generation form.
' Dialogs the program opens are driven through the handler set on Caixas.AoAbrir, and Dispose
' closes every form and clears the default instances so no test sees another's windows.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml

''' <summary>
''' Tests in one xUnit collection never run in parallel, which matters here because every test
''' rewrites the same database files, estoque.ini and the shared Cidade state.
''' </summary>
<Collection("Serial")>
Public Class NotaFiscalServicoTests
    Implements IClassFixture(Of Certificado), IDisposable

    Private ReadOnly Cert As X509Certificate2
    ''' <summary>
    ''' Shared, so one fake web service serves every test: a Retorno set by one test stays for later
    ''' ones, which is why each transmitting test sets Retorno and clears Recebidos itself.
    ''' </summary>
    Private Shared ReadOnly Cidade As New Prefeitura

    ''' <summary>
    ''' Runs once for the class, before any constructor; the copy overwrites any NFS-e.ex left by an
    ''' earlier run.
    ''' </summary>
    Shared Sub New()
        Dados.AjustarPasta()
        File.Copy(Dados.Pasta & "NFS-e.exe", Dados.Pasta & "NFS-e.ex", True)
    End Sub

    ''' <summary>
    ''' Runs before each test, so each test starts from freshly created data in homologation mode.
    ''' </summary>
    Public Sub New(c As Certificado)
        Cert = c.Cert
        Dados.Criar()
        Caixas.Responder()
        Ini("Homologacao=S")
        ' The CCM 1234567 reappears zero-padded to eight digits, as 01234567, at the head of the
        ' RPS signature string checked in GeraEAssinaORPS.
        Dados.Consultar("empresa.mdb", "update empresa set cgc='12345678000195', CCM='1234567' where código='1'")
        ' Customer 5 has an e-mail and, below, an address; its CNPJ with the punctuation stripped,
        ' 11222333000181, is the tomador document the notes carry.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, Email, pessoa, sobrenome) values (5, 'CLIENTE ALFA LTDA', '11.222.333/0001-81', 'alfa@exemplo.com.br', 'J', 'ALFA')")
        ' Customer 6 gets no Enderecos row, which ClienteSemEnderecoNaoEntra relies on to get the
        ' missing-address message.
        Dados.Consultar("emp01.mdb", "insert into clientes (CodigoCliente, RazaoSocial, CgcCpf, pessoa, sobrenome) values (6, 'BETA SERVIÇOS', '123.456.789-09', 'F', 'BETA')")
        Dados.Consultar("emp01.mdb", "insert into Enderecos (codcli, codigo, rua, numero, bairro, cidade, cep, estado, codmunicípio) values (5, 1, 'RUA A', '10', 'CENTRO', 'SAO PAULO', '01001-000', 'SP', '3550308')")
        ' The rate is stored as the text 2,00 with a comma; the generated RPS shows it as 0200.
        Dados.Consultar("NFSe.mdb", "insert into Servicos (Codigo_Servico, Descricao_Servico, Aliquota_Servico) values (7498, 'PROGRAMAÇÃO', '2,00')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot, since closing a form removes it from Application.OpenForms
        ' while the loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        ' Clearing the My.Forms default instances makes the next test's access build new forms
        ' instead of reaching the closed ones.
        With NotaFiscalServico.My.MyProject.Forms
            .frmNFSe_Home = Nothing
            .frmGeraNFSe = Nothing
            .frmConfiguracoes = Nothing
        End With
    End Sub

    Private Sub Ini(ParamArray linhas() As String)
        ' The whole file is rewritten on each call, so the given lines replace earlier settings:
        ' Ini("Homologacao=N") switches to production, and Ini() leaves no Homologacao key at all.
        File.WriteAllText(Dados.Pasta & "estoque.ini", "[NotaFiscalServico]" & vbCrLf & "SerialCert=" & Cert.SerialNumber & vbCrLf &
            "WebService=" & Cidade.Endereco & vbCrLf & String.Join(vbCrLf, linhas) & vbCrLf)
    End Sub

    Private Sub Nota(numero As Integer, status As String, Optional data As Date = Nothing)
        ' A Date parameter cannot be null, so Nothing here is the zero date, and this comparison
        ' turns an omitted date into today.
        If data = Nothing Then data = Date.Today
        ' Each note is worth 100 with no deductions, so three notes total 300; DataCriacao and
        ' DataCancelamento both get data.
        Dados.Consultar("NFSe.mdb", "insert into Nota_Servico (Serie_Nota, Numero_Nota, Descricao, DataCriacao, DataCancelamento, CodigoCliente, NomeCliente, " &
            "Tipo_Tributacao, Status_Nota, ISS_Retido, Valor_Servicos, Valor_Deducoes, Codigo_Servico, Indica_CPFCNPJ_Tomador, CPFCNPJ_Tomador, StatusNotaWS) " &
            "values (1, ?, 'SERVIÇO', ?, ?, 5, 'CLIENTE ALFA LTDA', 'T', 'N', 'N', 100, 0, '7498', '2', '11222333000181', ?)", numero, data, data, status)
        ' The file name pads the number to twelve digits, so 41 becomes RPS000000000041.xml; its
        ' <RPS> body is what TransmiteEmHomologacao finds in the request sent.
        File.WriteAllText(Dados.Pasta & "NFSe/RPS" & Format(numero, "000000000000") & ".xml", "<ns1:PedidoEnvioLoteRPS xmlns:ns1=""http://www.prefeitura.sp.gov.br/nfe""><RPS>" & numero & "</RPS></ns1:PedidoEnvioLoteRPS>")
    End Sub

    ''' <summary>
    ''' Every test that reads the home grid opens the form through here; Caixas.Esperar(100) is
    ''' called after Show and before the form is returned.
    ''' </summary>
    Private Function Abrir() As frmNFSe_Home
        Dim f = Partes.Formulário(Of frmNFSe_Home)()
        f.Show()
        Caixas.Esperar(100)
        Return f
    End Function

    ''' <summary>
    ''' Returns Object rather than String because a missing row comes back as Nothing, which
    ''' Assert.Null checks after a deletion or a refused save.
    ''' </summary>
    Private Function Status(numero As Integer) As Object
        Return Dados.Consultar("NFSe.mdb", "select StatusNotaWS from Nota_Servico where Numero_Nota=?", numero)
    End Function

    ''' <summary>
    ''' Builds a success reply with extra placed after Cabecalho; the DataEnvioLote value, with its
    ''' T replaced by a space, is the DataHoraDeEnvio that TransmiteEmHomologacao expects.
    ''' </summary>
    Private Shared Function Sucesso(Optional extra As String = "") As String
        Return "<RetornoEnvioLoteRPS xmlns=""http://www.prefeitura.sp.gov.br/nfe""><Cabecalho xmlns="""" Versao=""1""><Sucesso>true</Sucesso>" &
            "<InformacoesLote><DataEnvioLote>2024-05-02T10:20:30</DataEnvioLote></InformacoesLote></Cabecalho>" & extra & "</RetornoEnvioLoteRPS>"
    End Function

    <Fact>
    Public Sub ListaAsNotasPeloFiltro()
        ' The company's database path as Windows users write it, the file name in capitals.
        Dados.Consultar("empresa.mdb", "update empresa set BancoDeDados=? where código='1'", Dados.Pasta.Replace("/", "\") & "EMP01.MDB")
        ' Notes 1 and 2 are dated today and note 3 ten days ago; the first count of 2 shows that
        ' the opening filter leaves note 3 out.
        Nota(1, "Gerada")
        Nota(2, "Transmitida")
        Nota(3, "Gerada", Date.Today.AddDays(-10))
        Dim f = Abrir()
        Assert.Equal(2, f.dgvNFSe.RowCount)
        ' Only note 1 is both Gerada and inside the opening date range, hence one row.
        f.rbGeradas.Checked = True
        f.cmdOk.PerformClick()
        Assert.Equal(1, f.dgvNFSe.RowCount)
        f.rbTodas.Checked = True
        ' Moving the start back 30 days brings note 3 in; with numbers 1 to 3 and customer 5, all
        ' three notes match.
        f.dtInicial.Value = Date.Today.AddDays(-30)
        f.txtNotaInicial.Text = "1"
        f.txtNotaFinal.Text = "3"
        f.txtCodCliente.Text = "5"
        f.cmdOk.PerformClick()
        Assert.Equal(3, f.dgvNFSe.RowCount)
        Assert.Equal(FormatNumber(300, 2), f.lblValorTotal.Text)
    End Sub

    <Fact>
    Public Sub MostraTomadorEServicoDaNota()
        Nota(1, "Gerada")
        Dim f = Abrir()
        ' CellClick is raised for row 0 through Partes.Chamar; the tomador and e-mail come from
        ' customer 5, and the service text comes from code 7498.
        Partes.Chamar(f, "dgvNFSe_CellClick", f.dgvNFSe, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("CLIENTE ALFA LTDA", f.txtTomador.Text)
        Assert.Equal("alfa@exemplo.com.br", f.txtEmail.Text)
        Assert.Equal("PROGRAMAÇÃO", f.txtServico.Text)
    End Sub

    <Fact>
    Public Sub GeraEAssinaORPS()
        Dim f = Abrir()
        ' The handler fills the generation form that cmdNovaNFSe opens, saves it and closes it, so
        ' the click below returns with the note already written.
        Caixas.AoAbrir = Sub(x As Form)
                             If Not TypeOf x Is frmGeraNFSe Then Return
                             Dim g = DirectCast(x, frmGeraNFSe)
                             g.txtCodCliente.Text = "5"
                             Partes.Chamar(g, "txtCodCliente_KeyDown", g.txtCodCliente, New KeyEventArgs(Keys.Enter))
                             g.cboxCodServicos.SelectedIndex = 0
                             g.cboxTipoTributacao.SelectedIndex = 0
                             g.cboxStatusNota.SelectedIndex = 0
                             g.txtValorNFSe.Text = "150,00"
                             g.txtDescricaoNota.Text = "DESENVOLVIMENTO DE SISTEMA"
                             g.cmdGravarNFSe.PerformClick()
                             g.Close()
                         End Sub
        f.cmdNovaNFSe.PerformClick()
        ' Caixas.Textos stays empty, meaning the save raised no message.
        Assert.Empty(Caixas.Textos)
        Assert.Equal("Gerada", Status(1))
        Assert.Equal(150D, CDec(Dados.Consultar("NFSe.mdb", "select Valor_Servicos from Nota_Servico where Numero_Nota=1")))
        ' After note 1 the counter holds 000000000002, the next number, twelve digits wide.
        Assert.Equal("000000000002", Dados.Consultar("NFSe.mdb", "select NumNotaAtual from Posicao_Nota"))
        Assert.Equal(1, f.dgvNFSe.RowCount)

        ' The lot carries an XMLDSIG signature over the document and the RPS's own signature over its fixed fields.
        Dim doc As New System.Xml.XmlDocument With {.PreserveWhitespace = True}
        doc.Load(Dados.Pasta & "NFSe/RPS000000000001.xml")
        Dim assinado As New SignedXml(doc)
        assinado.LoadXml(CType(doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), System.Xml.XmlElement))
        Assert.True(assinado.CheckSignature(Cert, True))
        ' The signed fields, traced in order: CCM 01234567, series 1, number 000000000001, today
        ' as yyyyMMdd, then T N N. Next come the value 150,00 as 15000 cents in 15 digits,
        ' deductions 0 in 15 digits, service 07498, indicator 2 for a CNPJ, and the tomador CNPJ.
        Dim campos As String = "01234567" & "1" & "000000000001" & Format(Date.Today, "yyyyMMdd") & "TNN" & "000000000015000" & "000000000000000" & "07498" & "2" & "11222333000181"
        Dim assinatura As Byte() = Convert.FromBase64String(doc.GetElementsByTagName("Assinatura")(0).InnerText)
        ' The RPS signature is RSA with SHA-1 and PKCS#1 v1.5 padding, taken over the ASCII bytes
        ' of that string.
        Assert.True(CType(Cert.PublicKey.Key, RSA).VerifyData(Text.Encoding.ASCII.GetBytes(campos), assinatura, HashAlgorithmName.SHA1, RSASignaturePadding.Pkcs1))
        Assert.Contains("<AliquotaServicos>0200</AliquotaServicos>", doc.OuterXml)
        Assert.Contains("[Num.NFS-e:] 000000000001", File.ReadAllText(Dados.Pasta & "NFS-e Log/Log/nfs-e.date"))
    End Sub

    Private Function Gerar() As frmGeraNFSe
        ' Opens the home form first; the generation form is then created and shown on its own, not
        ' through cmdNovaNFSe, so tests can drive it directly.
        Abrir()
        Dim g = Partes.Formulário(Of frmGeraNFSe)()
        g.Show()
        Caixas.Esperar(100)
        Return g
    End Function

    Private Sub Pedido()
        Dados.Consultar("emp01.mdb", "insert into produtos (estoque_codigo, estoque_descrição) values ('S1', 'CONSULTORIA')")
        ' Order 77 has 2 of product S1 at 50 each, so ClienteDoPedido expects a value of 100 and
        ' one product row.
        Dados.Consultar("emp01.mdb", "insert into pedidos (número, lançamento, produto, cliente, qte, valor, desconto) values (77, 1, 'S1', 5, 2, 50, 0)")
    End Sub

    <Fact>
    Public Sub ClienteDoPedido()
        Pedido()
        Dim g = Gerar()
        g.txtCodPedido.Text = "77"
        Partes.Chamar(g, "txtCodPedido_KeyDown", g.txtCodPedido, New KeyEventArgs(Keys.Enter))
        Assert.Equal(1, g.dgvProdutos.RowCount)
        Assert.Equal("5", g.txtCodCliente.Text)
        Assert.Equal("CLIENTE ALFA LTDA", g.txtNomeCliente.Text)
        ' 2 × 50 = 100, formatted with the pattern ##,##0.00 under the current culture.
        Assert.Equal(Format(100, "##,##0.00"), g.txtValorNFSe.Text)
    End Sub

    Private Sub Preencher(g As frmGeraNFSe, descricao As String)
        g.txtCodCliente.Text = "5"
        Partes.Chamar(g, "txtCodCliente_KeyDown", g.txtCodCliente, New KeyEventArgs(Keys.Enter))
        g.cboxCodServicos.SelectedIndex = 0
        g.cboxTipoTributacao.SelectedIndex = 0
        g.cboxStatusNota.SelectedIndex = 0
        g.txtDescricaoNota.Text = descricao
    End Sub

    <Fact>
    Public Sub GeraRPSComEComercialNoTexto()
        ' The ampersand in the name and description must be escaped in the RPS, or
        ' XmlDocument.Load below would fail; InnerText gives the text back unescaped.
        Dados.Consultar("emp01.mdb", "update clientes set RazaoSocial=? where CodigoCliente=5", "ALFA & FILHOS LTDA")
        Dim g = Gerar()
        Preencher(g, "SUPORTE & MANUTENÇÃO")
        g.txtValorNFSe.Text = "150,00"
        g.cmdGravarNFSe.PerformClick()
        Assert.Empty(Caixas.Textos)
        Assert.Equal("Gerada", Status(1))
        Dim doc As New System.Xml.XmlDocument
        doc.Load(Dados.Pasta & "NFSe/RPS000000000001.xml")
        Assert.Equal("ALFA & FILHOS LTDA", doc.GetElementsByTagName("RazaoSocialTomador")(0).InnerText)
        ' StartsWith is used because the discriminação may carry more text after the description.
        Assert.StartsWith("SUPORTE & MANUTENÇÃO", doc.GetElementsByTagName("Discriminacao")(0).InnerText)
    End Sub

    <Fact>
    Public Sub GravaDeNovoSemRepetirADescricao()
        Dim g = Gerar()
        Preencher(g, "DESENVOLVIMENTO DE SISTEMA")
        ' This first save has no value and writes no row; the second, with 150,00, writes one
        ' whose description appears once, ending in a line break.
        g.cmdGravarNFSe.PerformClick()
        Assert.Null(Status(1))
        g.txtValorNFSe.Text = "150,00"
        g.cmdGravarNFSe.PerformClick()
        Assert.Equal("DESENVOLVIMENTO DE SISTEMA" & vbCrLf, Dados.Consultar("NFSe.mdb", "select Descricao from Nota_Servico where Numero_Nota=1"))
    End Sub

    <Fact>
    Public Sub ClienteSemEnderecoNaoEntra()
        Dim g = Gerar()
        ' Customer 6 has no address row, so the lookup shows the not-found message and leaves the
        ' name empty.
        g.txtCodCliente.Text = "6"
        Partes.Chamar(g, "txtCodCliente_KeyDown", g.txtCodCliente, New KeyEventArgs(Keys.Enter))
        Assert.Equal({"Endereço do Cliente Não Localizado."}, Caixas.Textos)
        Assert.Equal("", g.txtNomeCliente.Text)
    End Sub

    <Fact>
    Public Sub ProximoNumeroDeNota()
        Dim g = Gerar()
        Assert.Equal("000000000001", g.txtNumNota.Text)
        ' With note 41 present, the button proposes the highest number plus one, 42, padded to
        ' twelve digits.
        Nota(41, "Gerada")
        g.btnUltimaNota.PerformClick()
        Assert.Equal("000000000042", g.txtNumNota.Text)
    End Sub

    <Fact>
    Public Sub IncluiDiscriminacaoUmaVez()
        Dim g = Gerar()
        g.txtDescricaoNota.Text = "MANUTENÇÃO MENSAL"
        g.btnAdcDiscriminacao.PerformClick()
        ' The second click finds the same text and adds nothing, so the table keeps one row.
        g.btnAdcDiscriminacao.PerformClick()
        Assert.Equal({"Discriminação de serviço incluida", "Discriminação de serviço ja existe"}, Caixas.Textos)
        Assert.Equal(1, CInt(Dados.Consultar("NFSe.mdb", "select count(*) from Discriminacao")))
        Assert.Contains("MANUTENÇÃO MENSAL", g.cboxDiscriminacaoServ.Items.Cast(Of Object).Select(Function(i) CStr(i)))
    End Sub

    <Fact>
    Public Sub CadastraCodigoDeServico()
        Dim g = Gerar()
        Caixas.AoAbrir = Sub(x As Form)
                             Dim c = TryCast(x, frmCadastroCodServ)
                             If c Is Nothing Then Return
                             c.txtCodServico.Text = "1401"
                             c.txtDescricaoServico.Text = "MANUTENÇÃO DE MÁQUINAS"
                             c.txtAliquotaServico.Text = "5,00"
                             c.cmdGravar.PerformClick()
                         End Sub
        g.btnAdcDescricaoServ.PerformClick()
        Assert.Equal("MANUTENÇÃO DE MÁQUINAS", Dados.Consultar("NFSe.mdb", "select Descricao_Servico from Servicos where Codigo_Servico=1401"))
        ' Two entries in each combo: service 7498 from the constructor plus the new 1401.
        Assert.Equal(2, g.cboxCodServicos.Items.Count)
        Assert.Equal(2, g.cboxAliquota.Items.Count)
    End Sub

    <Fact>
    Public Sub EscolheClienteNaBusca()
        Dim g = Gerar()
        Dim linhas As Integer
        Caixas.AoAbrir = Sub(x As Form)
                             Dim b = TryCast(x, frmBusca_De_Clientes)
                             If b Is Nothing Then Return
                             ' Lowercase alfa still finds CLIENTE ALFA LTDA and not BETA SERVIÇOS,
                             ' hence one row; linhas is set inside the handler, while the search
                             ' form is open.
                             b.txtBuscaCli.Text = "alfa"
                             linhas = b.dgvClientes.RowCount
                             Partes.Chamar(b, "dgvClientes_CellDoubleClick", b.dgvClientes, New DataGridViewCellEventArgs(0, 0))
                         End Sub
        g.cmdChamaBuscaCliente.PerformClick()
        Assert.Equal(1, linhas)
        Assert.Equal("5", g.txtCodCliente.Text)
    End Sub

    <Fact>
    Public Sub EscolhePedidoNaBusca()
        Pedido()
        Dim g = Gerar()
        Caixas.AoAbrir = Sub(x As Form)
                             Dim p = TryCast(x, frmProcuraPedidos)
                             If p Is Nothing Then Return
                             ' Row 0 is order 77, the only order Pedido inserts.
                             Partes.Chamar(p, "dgvPedidos_CellDoubleClick", p.dgvPedidos, New DataGridViewCellEventArgs(0, 0))
                         End Sub
        g.cmdBuscaPed.PerformClick()
        Assert.Equal("77", g.txtCodPedido.Text)
    End Sub

    <Fact>
    Public Sub TransmiteEmHomologacao()
        Nota(1, "Gerada")
        ' The reply carries the verification code that must end up in codigoVerificacao.
        Cidade.Retorno = Function(op) Sucesso("<ChaveNFeRPS xmlns=""""><ChaveNFe><CodigoVerificacao>AB12CD34</CodigoVerificacao></ChaveNFe></ChaveNFeRPS>")
        Cidade.Recebidos.Clear()
        Dim f = Abrir()
        f.cmdTransmiteNFSe.PerformClick()
        Assert.Equal("Transmitida", Status(1))
        Assert.Equal("AB12CD34", Dados.Consultar("NFSe.mdb", "select codigoVerificacao from Nota_Servico where Numero_Nota=1"))
        Assert.Equal("2024-05-02 10:20:30", Dados.Consultar("NFSe.mdb", "select DataHoraDeEnvio from Nota_Servico where Numero_Nota=1"))
        Assert.Contains("* SUCESSO *", f.rTxtRetorno.Text)
        Dim pedido = XElement.Parse(Cidade.Recebidos.Single())
        ' In homologation the request is TesteEnvioLoteRPSRequest; the production test below
        ' expects EnvioLoteRPSRequest.
        Assert.Equal("TesteEnvioLoteRPSRequest", pedido.Name.LocalName)
        Assert.Contains("<RPS>1</RPS>", pedido.Value)
    End Sub

    <Fact>
    Public Sub ProducaoComErroNaoMarcaTransmitida()
        Ini("Homologacao=N")
        Nota(1, "Gerada")
        ' A failed reply: its code and description are shown as 1057 - Assinatura invalida, and
        ' the status stays Gerada.
        Cidade.Retorno = Function(op) "<RetornoEnvioLoteRPS xmlns=""http://www.prefeitura.sp.gov.br/nfe""><Cabecalho xmlns="""" Versao=""1""><Sucesso>false</Sucesso></Cabecalho>" &
            "<Erro xmlns=""""><Codigo>1057</Codigo><Descricao>Assinatura invalida</Descricao></Erro></RetornoEnvioLoteRPS>"
        Cidade.Recebidos.Clear()
        Dim f = Abrir()
        f.cmdTransmiteNFSe.PerformClick()
        Assert.Equal("Gerada", Status(1))
        Assert.Contains("1057 - Assinatura invalida", f.rTxtRetorno.Text)
        Assert.Equal("EnvioLoteRPSRequest", XElement.Parse(Cidade.Recebidos.Single()).Name.LocalName)
    End Sub

    <Fact>
    Public Sub CancelaNotaTransmitida()
        Nota(1, "Transmitida")
        Cidade.Retorno = Function(op) Sucesso()
        Cidade.Recebidos.Clear()
        Dim f = Abrir()
        ' Cancellation acts on the selected row; the cancel request is saved under Canceladas, and
        ' its signature is checked with the test certificate.
        f.dgvNFSe.Rows(0).Selected = True
        f.cmdCancelamento.PerformClick()
        Assert.Equal("Cancelada", Status(1))
        Assert.Equal("CancelamentoNFeRequest", XElement.Parse(Cidade.Recebidos.Single()).Name.LocalName)
        Dim doc As New System.Xml.XmlDocument With {.PreserveWhitespace = True}
        doc.Load(Dados.Pasta & "NFSe/Canceladas/RPSCancel000000000001.xml")
        Dim assinado As New SignedXml(doc)
        assinado.LoadXml(CType(doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), System.Xml.XmlElement))
        Assert.True(assinado.CheckSignature(Cert, True))
    End Sub

    <Fact>
    Public Sub NotaNaoTransmitidaNaoSeCancela()
        Nota(1, "Gerada")
        Cidade.Recebidos.Clear()
        Dim f = Abrir()
        f.dgvNFSe.Rows(0).Selected = True
        f.cmdCancelamento.PerformClick()
        Assert.Equal("Gerada", Status(1))
        Assert.Empty(Cidade.Recebidos)
        ' Nothing reaches the service: Recebidos stays empty and only the message is shown.
        Assert.Contains("Nota: 1, já não transmitida! Não pode ser Cancelada.", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ExcluiSoNotaNaoTransmitida()
        Nota(1, "Gerada")
        Nota(2, "Transmitida")
        Dim f = Abrir()
        ' The grid lists note 2 first, so row 1 is note 1 (Gerada) and gets deleted; row 0 is then
        ' note 2, whose deletion is refused.
        f.dgvNFSe.Rows(1).Selected = True
        f.cmdExcluirNFSe.PerformClick()
        Assert.Null(Status(1))
        f.dgvNFSe.Rows(0).Selected = True
        f.cmdExcluirNFSe.PerformClick()
        Assert.Equal("Transmitida", Status(2))
        Assert.Contains("Nota: 2, já transmitida! Não pode ser excluida", Caixas.Textos)
    End Sub

    <Fact>
    Public Sub ImprimeNFSeEmPDF()
        Nota(1, "Transmitida")
        Dim arquivo As String = Dados.Pasta & "impressa.pdf"
        ' Deleting these first keeps files from an earlier run from passing the checks.
        File.Delete(arquivo)
        File.Delete(Dados.Pasta & "visualizador.log")
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(x As Form)
                             If x.AcceptButton Is Nothing Then Return
                             ' Finds the save dialog by its AcceptButton and takes the first
                             ' editable combo box among its controls and their children as the
                             ' file-name box.
                             Dim nome = x.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is ComboBox, {c}, c.Controls.Cast(Of Control))).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                             nome.Text = arquivo
                             x.AcceptButton.PerformClick()
                         End Sub
        f.cmdGeraPDF.PerformClick()
        Assert.StartsWith("%PDF", File.ReadAllText(arquivo))
        ' Dados.Abertos must report exactly one opened file, the PDF just written.
        Assert.Equal(arquivo, Dados.Abertos().Single())
    End Sub

    <Fact>
    Public Sub EnviaNFSePorEmail()
        Nota(1, "Transmitida")
        Dim porta As Integer, pasta As String = Dados.Pasta & "mensagens/"
        ' Correio.Iniciar starts a local SMTP process, sets porta and keeps messages in pasta; the
        ' Finally block kills it even when an assertion fails.
        Dim smtp As Process = Correio.Iniciar(pasta, porta)
        Try
            Ini("SMTP=127.0.0.1", "porta=" & porta, "SSL=N", "email=nfse@empresa.com.br")
            Dim f = Abrir()
            ' The cell click loads the note's customer, whose address receives the message;
            ' selecting the row picks the note to send.
            Partes.Chamar(f, "dgvNFSe_CellClick", f.dgvNFSe, New DataGridViewCellEventArgs(0, 0))
            f.dgvNFSe.Rows(0).Selected = True
            Caixas.AoAbrir = Sub(x As Form)
                                 Dim m = TryCast(x, EnvioEmail)
                                 If m IsNot Nothing Then m.btnEnvia.PerformClick()
                             End Sub
            f.btnEnviarEmail.PerformClick()
            Assert.Contains("E-mail Enviado Com Sucesso", Caixas.Textos)
            Dim mensagem As String = File.ReadAllText(Directory.GetFiles(pasta).Single())
            Assert.Contains("alfa@exemplo.com.br", mensagem)
            ' NFSe-1.pdf shows that the attachment is named after the note number.
            Assert.Contains("NFSe-1.pdf", mensagem)
            Assert.Contains("[Para o e-mail:] alfa@exemplo.com.br", File.ReadAllText(Dados.Pasta & "NFS-e Log/Log/nfs-e.date"))
        Finally
            smtp.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub GravaConfiguracoes()
        ' No Homologacao line is written, so the N read back below can only come from choosing
        ' rbProducao.
        Ini()
        Dim f = Abrir()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is frmConfiguracoes Then
                                 Dim c = DirectCast(x, frmConfiguracoes)
                                 c.cmdProcuraCert.PerformClick()
                                 c.txtSMTP.Text = "smtp.empresa.com.br"
                                 c.CheckSSL.Checked = True
                                 c.rbProducao.Checked = True
                                 c.cboxCodigoConfig.SelectedIndex = 0
                                 c.cmdConfirma.PerformClick()
                             ElseIf x.Text = "Certificado(s) Digital(is) disponível(is)" Then
                                 Dim lista = x.Controls.OfType(Of ListBox).Single()
                                 lista.SelectedIndex = lista.Items.Cast(Of String).ToList().FindIndex(Function(i) i.Contains(Cert.SerialNumber))
                                 x.AcceptButton.PerformClick()
                             End If
                         End Sub
        f.cmdConfig.PerformClick()
        ' Values are read back through the program's own Fu_le_Meuini by section and key; the
        ' description is PROGRAMAÇÃO because 7498 is the only service in the combo.
        Assert.Equal(Cert.SerialNumber, NotaFiscalServico.mGeral.Fu_le_Meuini("NotaFiscalServico", "SerialCert", 100))
        Assert.Equal("N", NotaFiscalServico.mGeral.Fu_le_Meuini("NotaFiscalServico", "Homologacao", 3))
        Assert.Equal("smtp.empresa.com.br", NotaFiscalServico.mGeral.Fu_le_Meuini("NotaFiscalServico", "SMTP", 100))
        Assert.Equal("S", NotaFiscalServico.mGeral.Fu_le_Meuini("NotaFiscalServico", "SSL", 2))
        Assert.Equal("PROGRAMAÇÃO", NotaFiscalServico.mGeral.Fu_le_Meuini("NotaFiscalServico", "DescricaoServico", 200))
    End Sub
End Class
