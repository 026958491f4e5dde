Partial Class Menu
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Menu))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArquivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransportadorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VendedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MatériaPrimaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotaServiço = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SairToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfissõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreçoPorClienteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegiõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeguimentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SituaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CódigoOriginalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinanceiroToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentroDeCustoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CondiçõesDePagamentoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormasDePagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeDespesaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeDocumentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BancosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContaCorrenteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContaContábilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FornecedoresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtividadesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CódigoOriginalToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClassificaçãoFiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CondiçõesDePagamentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NaturezaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GNREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GerarCódigoDeBarrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinhasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocaisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarcasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MensagemPorProdutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoedasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnidadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovimentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjusteDeEstoqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsignaçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetiraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalizadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlanilhasExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FerramentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AtualizarSistemaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarDadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarCadastroDeProdutosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplorarPastaGarmevioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LimparBancoDeDadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpçõesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelecionarEmpresaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExecutarScriptsSQLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilizarSistemaOFFLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjudaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConexãoRemotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SobreOGarmevioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BTClientes = New System.Windows.Forms.ToolStripButton()
        Me.BTFornecedores = New System.Windows.Forms.ToolStripButton()
        Me.BTProdutos = New System.Windows.Forms.ToolStripButton()
        Me.BTOrçamentos = New System.Windows.Forms.ToolStripButton()
        Me.BTCompras = New System.Windows.Forms.ToolStripButton()
        Me.BTPedidos = New System.Windows.Forms.ToolStripButton()
        Me.BTCaixa = New System.Windows.Forms.ToolStripButton()
        Me.BTCupom = New System.Windows.Forms.ToolStripButton()
        Me.BTNFe = New System.Windows.Forms.ToolStripButton()
        Me.BTNFEntrada = New System.Windows.Forms.ToolStripButton()
        Me.Contas = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Pagar = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pagamentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.Receber = New System.Windows.Forms.ToolStripMenuItem()
        Me.Recebimentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.Remessa = New System.Windows.Forms.ToolStripMenuItem()
        Me.Retorno = New System.Windows.Forms.ToolStripMenuItem()
        Me.Usuários = New System.Windows.Forms.ToolStripButton()
        Me.BTSair = New System.Windows.Forms.ToolStripButton()
        Me.ComboEmpresas = New System.Windows.Forms.ToolStripComboBox()
        Me.BotãoAcesso = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.cboInstanciasSQL = New System.Windows.Forms.ComboBox()
        Me.CompactarBancoDeDadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArquivoToolStripMenuItem, Me.CatalogoToolStripMenuItem, Me.MovimentoToolStripMenuItem, Me.RelatóriosToolStripMenuItem, Me.FerramentasToolStripMenuItem, Me.AjudaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1174, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ArquivoToolStripMenuItem
        '
        Me.ArquivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransportadorasToolStripMenuItem, Me.VendedoresToolStripMenuItem, Me.MatériaPrimaToolStripMenuItem, Me.KitsToolStripMenuItem, Me.ToolStripSeparator1, Me.NotaServiço, Me.ToolStripSeparator2, Me.SairToolStripMenuItem})
        Me.ArquivoToolStripMenuItem.Name = "ArquivoToolStripMenuItem"
        Me.ArquivoToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ArquivoToolStripMenuItem.Text = "Arquivo"
        '
        'TransportadorasToolStripMenuItem
        '
        Me.TransportadorasToolStripMenuItem.Name = "TransportadorasToolStripMenuItem"
        Me.TransportadorasToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.TransportadorasToolStripMenuItem.Text = "Transportadoras"
        Me.TransportadorasToolStripMenuItem.Visible = False
        '
        'VendedoresToolStripMenuItem
        '
        Me.VendedoresToolStripMenuItem.Name = "VendedoresToolStripMenuItem"
        Me.VendedoresToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.VendedoresToolStripMenuItem.Text = "Vendedores"
        Me.VendedoresToolStripMenuItem.Visible = False
        '
        'MatériaPrimaToolStripMenuItem
        '
        Me.MatériaPrimaToolStripMenuItem.Name = "MatériaPrimaToolStripMenuItem"
        Me.MatériaPrimaToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.MatériaPrimaToolStripMenuItem.Text = "Matéria Prima"
        Me.MatériaPrimaToolStripMenuItem.Visible = False
        '
        'KitsToolStripMenuItem
        '
        Me.KitsToolStripMenuItem.Name = "KitsToolStripMenuItem"
        Me.KitsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.KitsToolStripMenuItem.Text = "Kits"
        Me.KitsToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(170, 6)
        '
        'NotaServiço
        '
        Me.NotaServiço.Name = "NotaServiço"
        Me.NotaServiço.Size = New System.Drawing.Size(173, 22)
        Me.NotaServiço.Text = "Nota Fiscal Serviço"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(170, 6)
        '
        'SairToolStripMenuItem
        '
        Me.SairToolStripMenuItem.Name = "SairToolStripMenuItem"
        Me.SairToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.SairToolStripMenuItem.Text = "&Sair"
        '
        'CatalogoToolStripMenuItem
        '
        Me.CatalogoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem25, Me.ToolStripMenuItem9, Me.EmpresasToolStripMenuItem, Me.EstadosToolStripMenuItem, Me.FinanceiroToolStripMenuItem1, Me.FornecedoresToolStripMenuItem1, Me.ToolStripMenuItem26, Me.ToolStripMenuItem18, Me.ToolStripMenuItem20})
        Me.CatalogoToolStripMenuItem.Name = "CatalogoToolStripMenuItem"
        Me.CatalogoToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.CatalogoToolStripMenuItem.Text = "Catalogo"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfissõesToolStripMenuItem, Me.PreçoPorClienteToolStripMenuItem, Me.RegiõesToolStripMenuItem, Me.SeguimentosToolStripMenuItem, Me.SituaçãoToolStripMenuItem, Me.CódigoOriginalToolStripMenuItem})
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(197, 22)
        Me.ToolStripMenuItem25.Text = "Clientes"
        Me.ToolStripMenuItem25.Visible = False
        '
        'ProfissõesToolStripMenuItem
        '
        Me.ProfissõesToolStripMenuItem.Name = "ProfissõesToolStripMenuItem"
        Me.ProfissõesToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ProfissõesToolStripMenuItem.Text = "Profissões"
        '
        'PreçoPorClienteToolStripMenuItem
        '
        Me.PreçoPorClienteToolStripMenuItem.Enabled = False
        Me.PreçoPorClienteToolStripMenuItem.Name = "PreçoPorClienteToolStripMenuItem"
        Me.PreçoPorClienteToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.PreçoPorClienteToolStripMenuItem.Text = "Preço por Cliente"
        '
        'RegiõesToolStripMenuItem
        '
        Me.RegiõesToolStripMenuItem.Name = "RegiõesToolStripMenuItem"
        Me.RegiõesToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RegiõesToolStripMenuItem.Text = "Regiões"
        '
        'SeguimentosToolStripMenuItem
        '
        Me.SeguimentosToolStripMenuItem.Name = "SeguimentosToolStripMenuItem"
        Me.SeguimentosToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SeguimentosToolStripMenuItem.Text = "Seguimentos"
        '
        'SituaçãoToolStripMenuItem
        '
        Me.SituaçãoToolStripMenuItem.Name = "SituaçãoToolStripMenuItem"
        Me.SituaçãoToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SituaçãoToolStripMenuItem.Text = "Situação"
        '
        'CódigoOriginalToolStripMenuItem
        '
        Me.CódigoOriginalToolStripMenuItem.Name = "CódigoOriginalToolStripMenuItem"
        Me.CódigoOriginalToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.CódigoOriginalToolStripMenuItem.Text = "Código Original"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(197, 22)
        Me.ToolStripMenuItem9.Text = "ECF - Catálogo de Icms"
        Me.ToolStripMenuItem9.Visible = False
        '
        'EmpresasToolStripMenuItem
        '
        Me.EmpresasToolStripMenuItem.Name = "EmpresasToolStripMenuItem"
        Me.EmpresasToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EmpresasToolStripMenuItem.Text = "Empresas"
        '
        'EstadosToolStripMenuItem
        '
        Me.EstadosToolStripMenuItem.Name = "EstadosToolStripMenuItem"
        Me.EstadosToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.EstadosToolStripMenuItem.Text = "Estados"
        Me.EstadosToolStripMenuItem.Visible = False
        '
        'FinanceiroToolStripMenuItem1
        '
        Me.FinanceiroToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentroDeCustoToolStripMenuItem, Me.CondiçõesDePagamentoToolStripMenuItem1, Me.FormasDePagamentoToolStripMenuItem, Me.TiposDeDespesaToolStripMenuItem, Me.TiposDeDocumentoToolStripMenuItem, Me.BancosToolStripMenuItem, Me.ContaCorrenteToolStripMenuItem, Me.ContaContábilToolStripMenuItem})
        Me.FinanceiroToolStripMenuItem1.Name = "FinanceiroToolStripMenuItem1"
        Me.FinanceiroToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.FinanceiroToolStripMenuItem1.Text = "Financeiro"
        Me.FinanceiroToolStripMenuItem1.Visible = False
        '
        'CentroDeCustoToolStripMenuItem
        '
        Me.CentroDeCustoToolStripMenuItem.Name = "CentroDeCustoToolStripMenuItem"
        Me.CentroDeCustoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CentroDeCustoToolStripMenuItem.Text = "Centro de Custo"
        '
        'CondiçõesDePagamentoToolStripMenuItem1
        '
        Me.CondiçõesDePagamentoToolStripMenuItem1.Name = "CondiçõesDePagamentoToolStripMenuItem1"
        Me.CondiçõesDePagamentoToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.CondiçõesDePagamentoToolStripMenuItem1.Text = "Condições de Pagamento"
        '
        'FormasDePagamentoToolStripMenuItem
        '
        Me.FormasDePagamentoToolStripMenuItem.Name = "FormasDePagamentoToolStripMenuItem"
        Me.FormasDePagamentoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.FormasDePagamentoToolStripMenuItem.Text = "Formas de Pagamento"
        '
        'TiposDeDespesaToolStripMenuItem
        '
        Me.TiposDeDespesaToolStripMenuItem.Name = "TiposDeDespesaToolStripMenuItem"
        Me.TiposDeDespesaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TiposDeDespesaToolStripMenuItem.Text = "Tipos de Despesa"
        '
        'TiposDeDocumentoToolStripMenuItem
        '
        Me.TiposDeDocumentoToolStripMenuItem.Name = "TiposDeDocumentoToolStripMenuItem"
        Me.TiposDeDocumentoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.TiposDeDocumentoToolStripMenuItem.Text = "Tipos de Documento"
        '
        'BancosToolStripMenuItem
        '
        Me.BancosToolStripMenuItem.Name = "BancosToolStripMenuItem"
        Me.BancosToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.BancosToolStripMenuItem.Text = "Bancos"
        '
        'ContaCorrenteToolStripMenuItem
        '
        Me.ContaCorrenteToolStripMenuItem.Name = "ContaCorrenteToolStripMenuItem"
        Me.ContaCorrenteToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ContaCorrenteToolStripMenuItem.Text = "Conta Corrente"
        '
        'ContaContábilToolStripMenuItem
        '
        Me.ContaContábilToolStripMenuItem.Name = "ContaContábilToolStripMenuItem"
        Me.ContaContábilToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ContaContábilToolStripMenuItem.Text = "Conta Contábil"
        '
        'FornecedoresToolStripMenuItem1
        '
        Me.FornecedoresToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AtividadesToolStripMenuItem1, Me.CódigoOriginalToolStripMenuItem1})
        Me.FornecedoresToolStripMenuItem1.Name = "FornecedoresToolStripMenuItem1"
        Me.FornecedoresToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.FornecedoresToolStripMenuItem1.Text = "Fornecedores"
        Me.FornecedoresToolStripMenuItem1.Visible = False
        '
        'AtividadesToolStripMenuItem1
        '
        Me.AtividadesToolStripMenuItem1.Name = "AtividadesToolStripMenuItem1"
        Me.AtividadesToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.AtividadesToolStripMenuItem1.Text = "Atividades"
        '
        'CódigoOriginalToolStripMenuItem1
        '
        Me.CódigoOriginalToolStripMenuItem1.Name = "CódigoOriginalToolStripMenuItem1"
        Me.CódigoOriginalToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.CódigoOriginalToolStripMenuItem1.Text = "Código Original"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClassificaçãoFiscalToolStripMenuItem, Me.CondiçõesDePagamentoToolStripMenuItem, Me.NaturezaToolStripMenuItem, Me.GNREToolStripMenuItem})
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(197, 22)
        Me.ToolStripMenuItem26.Text = "Nota Fiscal"
        Me.ToolStripMenuItem26.Visible = False
        '
        'ClassificaçãoFiscalToolStripMenuItem
        '
        Me.ClassificaçãoFiscalToolStripMenuItem.Name = "ClassificaçãoFiscalToolStripMenuItem"
        Me.ClassificaçãoFiscalToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ClassificaçãoFiscalToolStripMenuItem.Text = "Classificação Fiscal"
        '
        'CondiçõesDePagamentoToolStripMenuItem
        '
        Me.CondiçõesDePagamentoToolStripMenuItem.Name = "CondiçõesDePagamentoToolStripMenuItem"
        Me.CondiçõesDePagamentoToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CondiçõesDePagamentoToolStripMenuItem.Text = "Condições de Pagamento"
        '
        'NaturezaToolStripMenuItem
        '
        Me.NaturezaToolStripMenuItem.Name = "NaturezaToolStripMenuItem"
        Me.NaturezaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.NaturezaToolStripMenuItem.Text = "Natureza"
        '
        'GNREToolStripMenuItem
        '
        Me.GNREToolStripMenuItem.Name = "GNREToolStripMenuItem"
        Me.GNREToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.GNREToolStripMenuItem.Text = "GNRE"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(197, 22)
        Me.ToolStripMenuItem18.Text = "Operações"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GerarCódigoDeBarrasToolStripMenuItem, Me.LinhasToolStripMenuItem, Me.LocaisToolStripMenuItem, Me.MarcasToolStripMenuItem, Me.MensagemPorProdutoToolStripMenuItem, Me.MoedasToolStripMenuItem, Me.SetoresToolStripMenuItem, Me.UnidadesToolStripMenuItem})
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(197, 22)
        Me.ToolStripMenuItem20.Text = "Produtos"
        Me.ToolStripMenuItem20.Visible = False
        '
        'GerarCódigoDeBarrasToolStripMenuItem
        '
        Me.GerarCódigoDeBarrasToolStripMenuItem.Name = "GerarCódigoDeBarrasToolStripMenuItem"
        Me.GerarCódigoDeBarrasToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.GerarCódigoDeBarrasToolStripMenuItem.Text = "Gerar Código de Barras "
        '
        'LinhasToolStripMenuItem
        '
        Me.LinhasToolStripMenuItem.Name = "LinhasToolStripMenuItem"
        Me.LinhasToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.LinhasToolStripMenuItem.Text = "Linhas"
        '
        'LocaisToolStripMenuItem
        '
        Me.LocaisToolStripMenuItem.Name = "LocaisToolStripMenuItem"
        Me.LocaisToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.LocaisToolStripMenuItem.Text = "Locais"
        '
        'MarcasToolStripMenuItem
        '
        Me.MarcasToolStripMenuItem.Name = "MarcasToolStripMenuItem"
        Me.MarcasToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MarcasToolStripMenuItem.Text = "Marcas"
        '
        'MensagemPorProdutoToolStripMenuItem
        '
        Me.MensagemPorProdutoToolStripMenuItem.Name = "MensagemPorProdutoToolStripMenuItem"
        Me.MensagemPorProdutoToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MensagemPorProdutoToolStripMenuItem.Text = "Mensagem Por Produto"
        '
        'MoedasToolStripMenuItem
        '
        Me.MoedasToolStripMenuItem.Name = "MoedasToolStripMenuItem"
        Me.MoedasToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MoedasToolStripMenuItem.Text = "Moedas"
        '
        'SetoresToolStripMenuItem
        '
        Me.SetoresToolStripMenuItem.Name = "SetoresToolStripMenuItem"
        Me.SetoresToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SetoresToolStripMenuItem.Text = "Setores"
        '
        'UnidadesToolStripMenuItem
        '
        Me.UnidadesToolStripMenuItem.Name = "UnidadesToolStripMenuItem"
        Me.UnidadesToolStripMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UnidadesToolStripMenuItem.Text = "Unidades"
        '
        'MovimentoToolStripMenuItem
        '
        Me.MovimentoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AjusteDeEstoqueToolStripMenuItem, Me.CheckOutToolStripMenuItem, Me.ConsignaçãoToolStripMenuItem, Me.RetiraToolStripMenuItem})
        Me.MovimentoToolStripMenuItem.Name = "MovimentoToolStripMenuItem"
        Me.MovimentoToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.MovimentoToolStripMenuItem.Text = "Movimento"
        '
        'AjusteDeEstoqueToolStripMenuItem
        '
        Me.AjusteDeEstoqueToolStripMenuItem.Name = "AjusteDeEstoqueToolStripMenuItem"
        Me.AjusteDeEstoqueToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.AjusteDeEstoqueToolStripMenuItem.Text = "Ajuste de Estoque"
        Me.AjusteDeEstoqueToolStripMenuItem.Visible = False
        '
        'CheckOutToolStripMenuItem
        '
        Me.CheckOutToolStripMenuItem.Enabled = False
        Me.CheckOutToolStripMenuItem.Name = "CheckOutToolStripMenuItem"
        Me.CheckOutToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.CheckOutToolStripMenuItem.Text = "CheckOut"
        Me.CheckOutToolStripMenuItem.Visible = False
        '
        'ConsignaçãoToolStripMenuItem
        '
        Me.ConsignaçãoToolStripMenuItem.Enabled = False
        Me.ConsignaçãoToolStripMenuItem.Name = "ConsignaçãoToolStripMenuItem"
        Me.ConsignaçãoToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConsignaçãoToolStripMenuItem.Text = "Consignação"
        Me.ConsignaçãoToolStripMenuItem.Visible = False
        '
        'RetiraToolStripMenuItem
        '
        Me.RetiraToolStripMenuItem.Name = "RetiraToolStripMenuItem"
        Me.RetiraToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.RetiraToolStripMenuItem.Text = "Retira"
        Me.RetiraToolStripMenuItem.Visible = False
        '
        'RelatóriosToolStripMenuItem
        '
        Me.RelatóriosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersonalizadoToolStripMenuItem, Me.PlanilhasExcelToolStripMenuItem})
        Me.RelatóriosToolStripMenuItem.Name = "RelatóriosToolStripMenuItem"
        Me.RelatóriosToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.RelatóriosToolStripMenuItem.Text = "Relatórios"
        '
        'PersonalizadoToolStripMenuItem
        '
        Me.PersonalizadoToolStripMenuItem.Enabled = False
        Me.PersonalizadoToolStripMenuItem.Name = "PersonalizadoToolStripMenuItem"
        Me.PersonalizadoToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PersonalizadoToolStripMenuItem.Text = "Personalizado"
        '
        'PlanilhasExcelToolStripMenuItem
        '
        Me.PlanilhasExcelToolStripMenuItem.Enabled = False
        Me.PlanilhasExcelToolStripMenuItem.Name = "PlanilhasExcelToolStripMenuItem"
        Me.PlanilhasExcelToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PlanilhasExcelToolStripMenuItem.Text = "Planilhas Excel"
        '
        'FerramentasToolStripMenuItem
        '
        Me.FerramentasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AtualizarSistemaToolStripMenuItem1, Me.ExportarDadosToolStripMenuItem, Me.ExportarCadastroDeProdutosToolStripMenuItem, Me.ExplorarPastaGarmevioToolStripMenuItem, Me.LimparBancoDeDadosToolStripMenuItem, Me.OpçõesToolStripMenuItem, Me.SelecionarEmpresaToolStripMenuItem, Me.BackupToolStripMenuItem, Me.ExecutarScriptsSQLToolStripMenuItem, Me.UtilizarSistemaOFFLineToolStripMenuItem, Me.CompactarBancoDeDadosToolStripMenuItem})
        Me.FerramentasToolStripMenuItem.Name = "FerramentasToolStripMenuItem"
        Me.FerramentasToolStripMenuItem.Size = New System.Drawing.Size(84, 20)
        Me.FerramentasToolStripMenuItem.Text = "Ferramentas"
        '
        'AtualizarSistemaToolStripMenuItem1
        '
        Me.AtualizarSistemaToolStripMenuItem1.Name = "AtualizarSistemaToolStripMenuItem1"
        Me.AtualizarSistemaToolStripMenuItem1.Size = New System.Drawing.Size(235, 22)
        Me.AtualizarSistemaToolStripMenuItem1.Tag = "AtualizarSistema"
        Me.AtualizarSistemaToolStripMenuItem1.Text = "Atualizar Sistema"
        '
        'ExportarDadosToolStripMenuItem
        '
        Me.ExportarDadosToolStripMenuItem.Name = "ExportarDadosToolStripMenuItem"
        Me.ExportarDadosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExportarDadosToolStripMenuItem.Text = "Exportar/Importar Dados"
        '
        'ExportarCadastroDeProdutosToolStripMenuItem
        '
        Me.ExportarCadastroDeProdutosToolStripMenuItem.Enabled = False
        Me.ExportarCadastroDeProdutosToolStripMenuItem.Name = "ExportarCadastroDeProdutosToolStripMenuItem"
        Me.ExportarCadastroDeProdutosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExportarCadastroDeProdutosToolStripMenuItem.Text = "Exportar Cadastro de Produtos"
        '
        'ExplorarPastaGarmevioToolStripMenuItem
        '
        Me.ExplorarPastaGarmevioToolStripMenuItem.Name = "ExplorarPastaGarmevioToolStripMenuItem"
        Me.ExplorarPastaGarmevioToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExplorarPastaGarmevioToolStripMenuItem.Text = "Explorar Pasta Garmevio"
        '
        'LimparBancoDeDadosToolStripMenuItem
        '
        Me.LimparBancoDeDadosToolStripMenuItem.Enabled = False
        Me.LimparBancoDeDadosToolStripMenuItem.Name = "LimparBancoDeDadosToolStripMenuItem"
        Me.LimparBancoDeDadosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.LimparBancoDeDadosToolStripMenuItem.Text = "Limpar Banco de Dados"
        '
        'OpçõesToolStripMenuItem
        '
        Me.OpçõesToolStripMenuItem.Name = "OpçõesToolStripMenuItem"
        Me.OpçõesToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.OpçõesToolStripMenuItem.Text = "Opções"
        '
        'SelecionarEmpresaToolStripMenuItem
        '
        Me.SelecionarEmpresaToolStripMenuItem.Enabled = False
        Me.SelecionarEmpresaToolStripMenuItem.Name = "SelecionarEmpresaToolStripMenuItem"
        Me.SelecionarEmpresaToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.SelecionarEmpresaToolStripMenuItem.Text = "Empresa"
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.BackupToolStripMenuItem.Text = "Backup"
        '
        'ExecutarScriptsSQLToolStripMenuItem
        '
        Me.ExecutarScriptsSQLToolStripMenuItem.Name = "ExecutarScriptsSQLToolStripMenuItem"
        Me.ExecutarScriptsSQLToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.ExecutarScriptsSQLToolStripMenuItem.Text = "Executar Scripts SQL"
        '
        'UtilizarSistemaOFFLineToolStripMenuItem
        '
        Me.UtilizarSistemaOFFLineToolStripMenuItem.Name = "UtilizarSistemaOFFLineToolStripMenuItem"
        Me.UtilizarSistemaOFFLineToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.UtilizarSistemaOFFLineToolStripMenuItem.Text = "Utilizar Sistema OFF Line"
        '
        'AjudaToolStripMenuItem
        '
        Me.AjudaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConexãoRemotaToolStripMenuItem, Me.SiteToolStripMenuItem, Me.SobreOGarmevioToolStripMenuItem, Me.ManualToolStripMenuItem})
        Me.AjudaToolStripMenuItem.Name = "AjudaToolStripMenuItem"
        Me.AjudaToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.AjudaToolStripMenuItem.Text = "Ajuda"
        '
        'ConexãoRemotaToolStripMenuItem
        '
        Me.ConexãoRemotaToolStripMenuItem.Enabled = False
        Me.ConexãoRemotaToolStripMenuItem.Name = "ConexãoRemotaToolStripMenuItem"
        Me.ConexãoRemotaToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ConexãoRemotaToolStripMenuItem.Text = "Conexão Remota"
        '
        'SiteToolStripMenuItem
        '
        Me.SiteToolStripMenuItem.Name = "SiteToolStripMenuItem"
        Me.SiteToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SiteToolStripMenuItem.Text = "Site garmevio.example"
        '
        'SobreOGarmevioToolStripMenuItem
        '
        Me.SobreOGarmevioToolStripMenuItem.Enabled = False
        Me.SobreOGarmevioToolStripMenuItem.Name = "SobreOGarmevioToolStripMenuItem"
        Me.SobreOGarmevioToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SobreOGarmevioToolStripMenuItem.Text = "Sobre o Garmevio"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ManualToolStripMenuItem.Text = "Manual"
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Status.Font = New System.Drawing.Font("Segoe UI Symbol", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.Status.Location = New System.Drawing.Point(0, 551)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(1174, 22)
        Me.Status.TabIndex = 1
        Me.Status.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTClientes, Me.BTFornecedores, Me.BTProdutos, Me.BTOrçamentos, Me.BTCompras, Me.BTPedidos, Me.BTCaixa, Me.BTCupom, Me.BTNFe, Me.BTNFEntrada, Me.Contas, Me.Usuários, Me.BTSair, Me.ComboEmpresas, Me.BotãoAcesso})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1174, 54)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'BTClientes
        '
        Me.BTClientes.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.BTClientes.Image = CType(resources.GetObject("BTClientes.Image"), System.Drawing.Image)
        Me.BTClientes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTClientes.Name = "BTClientes"
        Me.BTClientes.Size = New System.Drawing.Size(65, 51)
        Me.BTClientes.Text = "  Clientes  "
        Me.BTClientes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTClientes.ToolTipText = "Catálogo de Clientes"
        Me.BTClientes.Visible = False
        '
        'BTFornecedores
        '
        Me.BTFornecedores.Image = CType(resources.GetObject("BTFornecedores.Image"), System.Drawing.Image)
        Me.BTFornecedores.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTFornecedores.Name = "BTFornecedores"
        Me.BTFornecedores.Size = New System.Drawing.Size(82, 51)
        Me.BTFornecedores.Text = "Fornecedores"
        Me.BTFornecedores.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTFornecedores.ToolTipText = "Catalogo de Fornecedores"
        Me.BTFornecedores.Visible = False
        '
        'BTProdutos
        '
        Me.BTProdutos.Image = CType(resources.GetObject("BTProdutos.Image"), System.Drawing.Image)
        Me.BTProdutos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTProdutos.Name = "BTProdutos"
        Me.BTProdutos.Size = New System.Drawing.Size(59, 51)
        Me.BTProdutos.Text = "Produtos"
        Me.BTProdutos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTProdutos.ToolTipText = "Produtos"
        Me.BTProdutos.Visible = False
        '
        'BTOrçamentos
        '
        Me.BTOrçamentos.Image = My.Resources.Resources.Orçamento
        Me.BTOrçamentos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTOrçamentos.Name = "BTOrçamentos"
        Me.BTOrçamentos.Size = New System.Drawing.Size(76, 51)
        Me.BTOrçamentos.Text = "Orçamentos"
        Me.BTOrçamentos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTOrçamentos.ToolTipText = "Orçamentos de Venda"
        Me.BTOrçamentos.Visible = False
        '
        'BTCompras
        '
        Me.BTCompras.Image = CType(resources.GetObject("BTCompras.Image"), System.Drawing.Image)
        Me.BTCompras.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTCompras.Name = "BTCompras"
        Me.BTCompras.Size = New System.Drawing.Size(68, 51)
        Me.BTCompras.Text = "   Compras"
        Me.BTCompras.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTCompras.ToolTipText = "Pedidos de Compra"
        Me.BTCompras.Visible = False
        '
        'BTPedidos
        '
        Me.BTPedidos.Image = CType(resources.GetObject("BTPedidos.Image"), System.Drawing.Image)
        Me.BTPedidos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTPedidos.Name = "BTPedidos"
        Me.BTPedidos.Size = New System.Drawing.Size(60, 51)
        Me.BTPedidos.Text = "    Pedido"
        Me.BTPedidos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTPedidos.ToolTipText = "Pedidos de venda"
        Me.BTPedidos.Visible = False
        '
        'BTCaixa
        '
        Me.BTCaixa.Image = My.Resources.Resources.Cupom__5_
        Me.BTCaixa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTCaixa.Name = "BTCaixa"
        Me.BTCaixa.Size = New System.Drawing.Size(55, 51)
        Me.BTCaixa.Text = "   Caixa  "
        Me.BTCaixa.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTCaixa.ToolTipText = "Caixa"
        Me.BTCaixa.Visible = False
        '
        'BTCupom
        '
        Me.BTCupom.Image = CType(resources.GetObject("BTCupom.Image"), System.Drawing.Image)
        Me.BTCupom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTCupom.Name = "BTCupom"
        Me.BTCupom.Size = New System.Drawing.Size(61, 51)
        Me.BTCupom.Text = "    E.C.F.   "
        Me.BTCupom.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTCupom.ToolTipText = "Emissor de Cupom Fiscal"
        Me.BTCupom.Visible = False
        '
        'BTNFe
        '
        Me.BTNFe.Image = CType(resources.GetObject("BTNFe.Image"), System.Drawing.Image)
        Me.BTNFe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTNFe.Name = "BTNFe"
        Me.BTNFe.Size = New System.Drawing.Size(72, 51)
        Me.BTNFe.Text = "NF-e Venda"
        Me.BTNFe.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTNFe.ToolTipText = "Nota Fiscal de Saída"
        Me.BTNFe.Visible = False
        '
        'BTNFEntrada
        '
        Me.BTNFEntrada.Image = CType(resources.GetObject("BTNFEntrada.Image"), System.Drawing.Image)
        Me.BTNFEntrada.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTNFEntrada.Name = "BTNFEntrada"
        Me.BTNFEntrada.Size = New System.Drawing.Size(80, 51)
        Me.BTNFEntrada.Text = "NF-e Entrada"
        Me.BTNFEntrada.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTNFEntrada.ToolTipText = "Nota Fiscal de Entrada"
        Me.BTNFEntrada.Visible = False
        '
        'Contas
        '
        Me.Contas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Pagar, Me.Receber})
        Me.Contas.Image = CType(resources.GetObject("Contas.Image"), System.Drawing.Image)
        Me.Contas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Contas.Name = "Contas"
        Me.Contas.Size = New System.Drawing.Size(72, 51)
        Me.Contas.Text = "     Contas"
        Me.Contas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Contas.ToolTipText = "Contas a Pagar e Receber"
        Me.Contas.Visible = False
        '
        'Pagar
        '
        Me.Pagar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Pagamentos})
        Me.Pagar.Name = "Pagar"
        Me.Pagar.Size = New System.Drawing.Size(116, 22)
        Me.Pagar.Tag = "Pagar"
        Me.Pagar.Text = "Pagar"
        Me.Pagar.Visible = False
        '
        'Pagamentos
        '
        Me.Pagamentos.Name = "Pagamentos"
        Me.Pagamentos.Size = New System.Drawing.Size(140, 22)
        Me.Pagamentos.Text = "Pagamentos"
        '
        'Receber
        '
        Me.Receber.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Recebimentos, Me.Remessa, Me.Retorno})
        Me.Receber.Name = "Receber"
        Me.Receber.Size = New System.Drawing.Size(116, 22)
        Me.Receber.Tag = "Receber"
        Me.Receber.Text = "Receber"
        Me.Receber.Visible = False
        '
        'Recebimentos
        '
        Me.Recebimentos.Name = "Recebimentos"
        Me.Recebimentos.Size = New System.Drawing.Size(165, 22)
        Me.Recebimentos.Text = "Recebimentos"
        '
        'Remessa
        '
        Me.Remessa.Name = "Remessa"
        Me.Remessa.Size = New System.Drawing.Size(165, 22)
        Me.Remessa.Text = "Gerar Remessa"
        '
        'Retorno
        '
        Me.Retorno.Name = "Retorno"
        Me.Retorno.Size = New System.Drawing.Size(165, 22)
        Me.Retorno.Text = "Retorno Remessa"
        '
        'Usuários
        '
        Me.Usuários.Image = My.Resources.Resources.Person_Male_Light_icon__1_
        Me.Usuários.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Usuários.Name = "Usuários"
        Me.Usuários.Size = New System.Drawing.Size(56, 51)
        Me.Usuários.Text = "Usuários"
        Me.Usuários.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Usuários.Visible = False
        '
        'BTSair
        '
        Me.BTSair.Image = My.Resources.Resources.logout_ic1on
        Me.BTSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTSair.Name = "BTSair"
        Me.BTSair.Size = New System.Drawing.Size(63, 51)
        Me.BTSair.Text = "      Sair     "
        Me.BTSair.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BTSair.ToolTipText = "Encerrar Sistema"
        '
        'ComboEmpresas
        '
        Me.ComboEmpresas.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ComboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmpresas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboEmpresas.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboEmpresas.Name = "ComboEmpresas"
        Me.ComboEmpresas.Size = New System.Drawing.Size(121, 54)
        Me.ComboEmpresas.Sorted = True
        Me.ComboEmpresas.Tag = "empresas"
        '
        'BotãoAcesso
        '
        Me.BotãoAcesso.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BotãoAcesso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BotãoAcesso.Image = CType(resources.GetObject("BotãoAcesso.Image"), System.Drawing.Image)
        Me.BotãoAcesso.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BotãoAcesso.Name = "BotãoAcesso"
        Me.BotãoAcesso.Size = New System.Drawing.Size(36, 51)
        Me.BotãoAcesso.Text = "Verificar conexão"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "clientes.ico")
        Me.ImageList1.Images.SetKeyName(1, "pedido.ICO")
        Me.ImageList1.Images.SetKeyName(2, "produtos.ico")
        Me.ImageList1.Images.SetKeyName(3, "compras.ico")
        Me.ImageList1.Images.SetKeyName(4, "forncedor.ico")
        Me.ImageList1.Images.SetKeyName(5, "sair.ico")
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Blue
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button12.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.White
        Me.Button12.Location = New System.Drawing.Point(443, 321)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(226, 83)
        Me.Button12.TabIndex = 14
        Me.Button12.Text = "Nota Fiscal Entrada"
        Me.Button12.UseVisualStyleBackColor = False
        Me.Button12.Visible = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Violet
        Me.Button14.FlatAppearance.BorderSize = 0
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button14.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.White
        Me.Button14.Image = My.Resources.Resources.Person_Male_Light_icon
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Button14.Location = New System.Drawing.Point(41, 365)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(223, 72)
        Me.Button14.TabIndex = 16
        Me.Button14.Text = "Usuários/Vendedores"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button14.UseVisualStyleBackColor = False
        Me.Button14.Visible = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button13.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.White
        Me.Button13.Image = My.Resources.Resources.Sat_Untitled_1
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button13.Location = New System.Drawing.Point(492, 234)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(177, 83)
        Me.Button13.TabIndex = 15
        Me.Button13.Text = "Caixa"
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button13.UseVisualStyleBackColor = False
        Me.Button13.Visible = False
        '
        'Button11
        '
        Me.Button11.AllowDrop = True
        Me.Button11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button11.AutoSize = True
        Me.Button11.BackColor = System.Drawing.Color.Blue
        Me.Button11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button11.Image = My.Resources.Resources.Ferramentas__2_
        Me.Button11.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button11.Location = New System.Drawing.Point(981, 474)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(181, 65)
        Me.Button11.TabIndex = 13
        Me.Button11.Text = "Ferramentas"
        Me.Button11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button11.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button11.UseVisualStyleBackColor = False
        Me.Button11.Visible = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Blue
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button10.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.White
        Me.Button10.Image = My.Resources.Resources.Orçamento
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button10.Location = New System.Drawing.Point(270, 256)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(168, 148)
        Me.Button10.TabIndex = 12
        Me.Button10.Text = "Orçamento"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button10.UseVisualStyleBackColor = False
        Me.Button10.Visible = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Fuchsia
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.White
        Me.Button9.Image = My.Resources.Resources.NFe
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button9.Location = New System.Drawing.Point(800, 150)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(177, 78)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "NF-e"
        Me.Button9.UseVisualStyleBackColor = False
        Me.Button9.Visible = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Blue
        Me.Button8.FlatAppearance.BorderSize = 0
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.White
        Me.Button8.Image = My.Resources.Resources.Office_Client_Male_Light_icon
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button8.Location = New System.Drawing.Point(40, 216)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(223, 78)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Fornecedores"
        Me.Button8.UseVisualStyleBackColor = False
        Me.Button8.Visible = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.SpringGreen
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Black
        Me.Button7.Image = My.Resources.Resources.coins_icon__1_
        Me.Button7.Location = New System.Drawing.Point(684, 113)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(110, 251)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "Contas a Receber"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.UseVisualStyleBackColor = False
        Me.Button7.Visible = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Blue
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button6.Image = My.Resources.Resources.contas
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button6.Location = New System.Drawing.Point(497, 410)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(172, 99)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "Contas a Pagar"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.UseVisualStyleBackColor = False
        Me.Button6.Visible = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Blue
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = My.Resources.Resources.Compras__2_
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(270, 410)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(221, 99)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Pedido de Compra"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = My.Resources.Resources.Compras__4_
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.Location = New System.Drawing.Point(270, 135)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(221, 115)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Pedido de Venda"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'Button3
        '
        Me.Button3.AllowDrop = True
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.AutoSize = True
        Me.Button3.BackColor = System.Drawing.Color.Blue
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(981, 414)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(181, 54)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Relatórios"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Green
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = My.Resources.Resources.Extract_todays_changes_icon
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button2.Location = New System.Drawing.Point(40, 295)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(223, 69)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Produtos"
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button1.Location = New System.Drawing.Point(40, 135)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(223, 80)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Clientes"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Fuchsia
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button15.Font = New System.Drawing.Font("Times New Roman", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.White
        Me.Button15.Image = My.Resources.Resources.NFe
        Me.Button15.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.Button15.Location = New System.Drawing.Point(492, 150)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(177, 78)
        Me.Button15.TabIndex = 17
        Me.Button15.Text = "NFS-e"
        Me.Button15.UseVisualStyleBackColor = False
        Me.Button15.Visible = False
        '
        'cboInstanciasSQL
        '
        Me.cboInstanciasSQL.FormattingEnabled = True
        Me.cboInstanciasSQL.Location = New System.Drawing.Point(734, 42)
        Me.cboInstanciasSQL.Name = "cboInstanciasSQL"
        Me.cboInstanciasSQL.Size = New System.Drawing.Size(276, 21)
        Me.cboInstanciasSQL.TabIndex = 18
        Me.cboInstanciasSQL.Visible = False
        '
        'CompactarBancoDeDadosToolStripMenuItem
        '
        Me.CompactarBancoDeDadosToolStripMenuItem.Name = "CompactarBancoDeDadosToolStripMenuItem"
        Me.CompactarBancoDeDadosToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.CompactarBancoDeDadosToolStripMenuItem.Text = "Compactar banco de dados"
        '
        'Menu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(1174, 573)
        Me.Controls.Add(Me.cboInstanciasSQL)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Menu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Garmevio"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
