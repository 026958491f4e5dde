Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        Me.ComboMenu = New System.Windows.Forms.ToolStrip()
        Me.Pedidos = New System.Windows.Forms.ToolStripButton()
        Me.Limpar = New System.Windows.Forms.ToolStripButton()
        Me.Localizar = New System.Windows.Forms.ToolStripButton()
        Me.Gravar = New System.Windows.Forms.ToolStripButton()
        Me.Excluir = New System.Windows.Forms.ToolStripButton()
        Me.Retorno = New System.Windows.Forms.ToolStripButton()
        Me.Configurações = New System.Windows.Forms.ToolStripButton()
        Me.Sair = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Nomecli = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumPedido = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label234 = New System.Windows.Forms.Label()
        Me.TxtFCPRet = New System.Windows.Forms.TextBox()
        Me.Label233 = New System.Windows.Forms.Label()
        Me.txtTOTIpiDevolvido = New System.Windows.Forms.TextBox()
        Me.Label229 = New System.Windows.Forms.Label()
        Me.Label228 = New System.Windows.Forms.Label()
        Me.txtTotIBPT = New System.Windows.Forms.TextBox()
        Me.Label226 = New System.Windows.Forms.Label()
        Me.TxtFCPDest = New System.Windows.Forms.TextBox()
        Me.Label225 = New System.Windows.Forms.Label()
        Me.TxtICMSUFOrigem = New System.Windows.Forms.TextBox()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.DiferençaICMS = New System.Windows.Forms.TextBox()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.TxtSaldo = New System.Windows.Forms.TextBox()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.TxtSinal = New System.Windows.Forms.TextBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TotalDaNota = New System.Windows.Forms.TextBox()
        Me.ValorIpi = New System.Windows.Forms.TextBox()
        Me.BaseIpi = New System.Windows.Forms.TextBox()
        Me.Descontos = New System.Windows.Forms.TextBox()
        Me.Despesas = New System.Windows.Forms.TextBox()
        Me.Frete = New System.Windows.Forms.TextBox()
        Me.ValorProdutos = New System.Windows.Forms.TextBox()
        Me.TxtICMSUFDestino = New System.Windows.Forms.TextBox()
        Me.ValorIcmsST = New System.Windows.Forms.TextBox()
        Me.BaseIcmsST = New System.Windows.Forms.TextBox()
        Me.ValorIcms = New System.Windows.Forms.TextBox()
        Me.BaseIcms = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TranspUF = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TranspCidade = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TranspEndereço = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TranspCNPJ = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TranspPlaca = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ComboFrete = New System.Windows.Forms.ComboBox()
        Me.ComboTransportadora = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TranspCódigo = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label227 = New System.Windows.Forms.Label()
        Me.TxtOrdemCompra = New System.Windows.Forms.TextBox()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.PesoBruto = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.PesoLiquido = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.NúmeroVolume = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Marca = New System.Windows.Forms.TextBox()
        Me.ComboEmbalagem = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Quantidade = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Mensagem = New System.Windows.Forms.TextBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.MensagemFisco = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.MensagemAutomatica = New System.Windows.Forms.TextBox()
        Me.ComboNatureza = New System.Windows.Forms.ComboBox()
        Me.ComboCondPagto = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NúmeroDaNota = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.DataSaída = New System.Windows.Forms.DateTimePicker()
        Me.DataEmissão = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.Produtos = New System.Windows.Forms.TabPage()
        Me.Label237 = New System.Windows.Forms.Label()
        Me.ComboMoedas = New System.Windows.Forms.ComboBox()
        Me.txtValorMoeda = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.chkColuna = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.BtnRecalcular = New System.Windows.Forms.Button()
        Me.Item = New System.Windows.Forms.TabPage()
        Me.DetItens = New System.Windows.Forms.TabControl()
        Me.Dados = New System.Windows.Forms.TabPage()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.ItemCEST = New System.Windows.Forms.TextBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.ItemVrTribTotal = New System.Windows.Forms.TextBox()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.ItemVrComlTotal = New System.Windows.Forms.TextBox()
        Me.BtnAtualizar = New System.Windows.Forms.Button()
        Me.txtseq = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.ItemPedidoCompraSeq = New System.Windows.Forms.TextBox()
        Me.ItemCompôe = New System.Windows.Forms.CheckBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.ItemPedidoCompra = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.ItemDespesa = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.ItemFrete = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.ItemDesconto = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.ItemSeguro = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.ItemVrTrib = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.ItemQteTrib = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.ItemUnTrib = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.ItemVrComl = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.ItemQteComl = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.ItemUnComl = New System.Windows.Forms.TextBox()
        Me.ItemCFOP = New System.Windows.Forms.ComboBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.ItemNCM = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.ItemDescrição = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.ItemCodPro = New System.Windows.Forms.TextBox()
        Me.Tributos = New System.Windows.Forms.TabPage()
        Me.TxtAliqIva = New System.Windows.Forms.TabControl()
        Me.ICMS = New System.Windows.Forms.TabPage()
        Me.Label235 = New System.Windows.Forms.Label()
        Me.TxtPercIcmsRetidoST = New System.Windows.Forms.TextBox()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Label230 = New System.Windows.Forms.Label()
        Me.txtImpostoIBPT = New System.Windows.Forms.TextBox()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.TxtValorIcmsRetidoST = New System.Windows.Forms.TextBox()
        Me.Label223 = New System.Windows.Forms.Label()
        Me.TxtBaseIcmsRetidoST = New System.Windows.Forms.TextBox()
        Me.Label221 = New System.Windows.Forms.Label()
        Me.TxtRedBaseIcms = New System.Windows.Forms.TextBox()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.TxtValorAprov = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.TxtAliqAprov = New System.Windows.Forms.TextBox()
        Me.Partilha = New System.Windows.Forms.GroupBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.btnRecalcularItem = New System.Windows.Forms.Button()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.TxtMargemST = New System.Windows.Forms.TextBox()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.TxtValorST = New System.Windows.Forms.TextBox()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.TxtPercST = New System.Windows.Forms.TextBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.TxtBaseST = New System.Windows.Forms.TextBox()
        Me.Label220 = New System.Windows.Forms.Label()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.ComboCST = New System.Windows.Forms.ComboBox()
        Me.comboOrigem = New System.Windows.Forms.ComboBox()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.TxtIcms = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.TxtValorIcms = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.TxtBaseIcms = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Regime = New System.Windows.Forms.ComboBox()
        Me.IPI = New System.Windows.Forms.TabPage()
        Me.Label232 = New System.Windows.Forms.Label()
        Me.Label231 = New System.Windows.Forms.Label()
        Me.TxtVrIPIDevolvido = New System.Windows.Forms.TextBox()
        Me.TxtPercIPIDevolvido = New System.Windows.Forms.TextBox()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.TxtValorIPI = New System.Windows.Forms.TextBox()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.TxtIPI = New System.Windows.Forms.TextBox()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.TxtBaseIPI = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.ItemEXIPI = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.IPIValor = New System.Windows.Forms.TextBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.IPIValorUn = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.IPIQtePadrão = New System.Windows.Forms.TextBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.IPIAliq = New System.Windows.Forms.TextBox()
        Me.IPITipoCalc = New System.Windows.Forms.ComboBox()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.IPISelo = New System.Windows.Forms.TextBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.IPICNPJ = New System.Windows.Forms.TextBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.IPICodEnq = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.IPIClasseEnq = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.IPISitTrib = New System.Windows.Forms.ComboBox()
        Me.PIS = New System.Windows.Forms.TabPage()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.PISBaseCalc = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.PISSTAliq = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.PISSTValor = New System.Windows.Forms.TextBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.PISSTQtde = New System.Windows.Forms.TextBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.PISSTAliqVr = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.PISSTBase = New System.Windows.Forms.TextBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.PISSTTipoCalc = New System.Windows.Forms.ComboBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.PISValor = New System.Windows.Forms.TextBox()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.PISQtde = New System.Windows.Forms.TextBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.PISAliqVr = New System.Windows.Forms.TextBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.PISAliq = New System.Windows.Forms.TextBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.PISTipoCalc = New System.Windows.Forms.ComboBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.PisSitTrib = New System.Windows.Forms.ComboBox()
        Me.COFINS = New System.Windows.Forms.TabPage()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.CofinsBaseCalc = New System.Windows.Forms.TextBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.CofinsSTAliq = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.CofinsSTValor = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.CofinsSTQtd = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.CofinsSTAliqVr = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.CofinsSTBase = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.CofinsSTTipoCalc = New System.Windows.Forms.ComboBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.CofinsValor = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.CofinsQtdVendida = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.CofinsAliqVr = New System.Windows.Forms.TextBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.CofinsAliq = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.CofinsTipoCalc = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.CofinsComboSitTrib = New System.Windows.Forms.ComboBox()
        Me.Importação = New System.Windows.Forms.TabPage()
        Me.ImportaçãoImposto = New System.Windows.Forms.TextBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.ImportaçãoIOF = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.ImportaçãoAduaneira = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.ImportaçãoBase = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.ISSQN = New System.Windows.Forms.TabPage()
        Me.IBSCBS = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtTribRegular_vTribRegCBS = New System.Windows.Forms.TextBox()
        Me.Label269 = New System.Windows.Forms.Label()
        Me.txtTribRegular_cClassTribReg = New System.Windows.Forms.TextBox()
        Me.txtTribRegular_CSTRe = New System.Windows.Forms.TextBox()
        Me.txtTribRegular_pAliqEfetRegCBS = New System.Windows.Forms.TextBox()
        Me.Label270 = New System.Windows.Forms.Label()
        Me.txtTribRegular_vTribRegIBSMun = New System.Windows.Forms.TextBox()
        Me.Label271 = New System.Windows.Forms.Label()
        Me.txtTribRegular_pAliqEfetRegIBSMun = New System.Windows.Forms.TextBox()
        Me.Label272 = New System.Windows.Forms.Label()
        Me.txtTribRegular_vTribRegIBSUF = New System.Windows.Forms.TextBox()
        Me.Label273 = New System.Windows.Forms.Label()
        Me.txtTribRegular_pAliqEfetRegIBSUF = New System.Windows.Forms.TextBox()
        Me.Label274 = New System.Windows.Forms.Label()
        Me.Label275 = New System.Windows.Forms.Label()
        Me.Label276 = New System.Windows.Forms.Label()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtCBS_vCredPres = New System.Windows.Forms.TextBox()
        Me.Label264 = New System.Windows.Forms.Label()
        Me.txtCBS_pCredPres = New System.Windows.Forms.TextBox()
        Me.Label265 = New System.Windows.Forms.Label()
        Me.txtCBS_cCredPres = New System.Windows.Forms.TextBox()
        Me.Label266 = New System.Windows.Forms.Label()
        Me.txtCBS_vCBS = New System.Windows.Forms.TextBox()
        Me.txtCBS_pCBS = New System.Windows.Forms.TextBox()
        Me.txtCBS_pAliqEfet = New System.Windows.Forms.TextBox()
        Me.Label241 = New System.Windows.Forms.Label()
        Me.txtCBS_pRedAliq = New System.Windows.Forms.TextBox()
        Me.Label248 = New System.Windows.Forms.Label()
        Me.txtCBS_vDevTrib = New System.Windows.Forms.TextBox()
        Me.Label249 = New System.Windows.Forms.Label()
        Me.txtCBS_vDIF = New System.Windows.Forms.TextBox()
        Me.Label250 = New System.Windows.Forms.Label()
        Me.txtCBS_pDIF = New System.Windows.Forms.TextBox()
        Me.Label251 = New System.Windows.Forms.Label()
        Me.Label259 = New System.Windows.Forms.Label()
        Me.Label260 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtIBSMUN_vIBSMun = New System.Windows.Forms.TextBox()
        Me.txtIBSMUN_pIBSMun = New System.Windows.Forms.TextBox()
        Me.txtIBSMUN_pAliqEfet = New System.Windows.Forms.TextBox()
        Me.Label252 = New System.Windows.Forms.Label()
        Me.txtIBSMUN_pRedAliq = New System.Windows.Forms.TextBox()
        Me.Label253 = New System.Windows.Forms.Label()
        Me.txtIBSMUN_vDevTrib = New System.Windows.Forms.TextBox()
        Me.Label254 = New System.Windows.Forms.Label()
        Me.txtIBSMUN_vDif = New System.Windows.Forms.TextBox()
        Me.Label255 = New System.Windows.Forms.Label()
        Me.txtIBSMUN_pDif = New System.Windows.Forms.TextBox()
        Me.Label256 = New System.Windows.Forms.Label()
        Me.Label257 = New System.Windows.Forms.Label()
        Me.Label258 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtIBS_vCredPres = New System.Windows.Forms.TextBox()
        Me.Label263 = New System.Windows.Forms.Label()
        Me.txtIBS_pCredPres = New System.Windows.Forms.TextBox()
        Me.Label262 = New System.Windows.Forms.Label()
        Me.txtIBS_cCredPres = New System.Windows.Forms.TextBox()
        Me.Label261 = New System.Windows.Forms.Label()
        Me.txtIBSUF_pAliqEfet = New System.Windows.Forms.TextBox()
        Me.Label247 = New System.Windows.Forms.Label()
        Me.txtIBSUF_pRedAliq = New System.Windows.Forms.TextBox()
        Me.Label246 = New System.Windows.Forms.Label()
        Me.txtIBSUF_vDevTrib = New System.Windows.Forms.TextBox()
        Me.Label244 = New System.Windows.Forms.Label()
        Me.txtIBSUF_vDif = New System.Windows.Forms.TextBox()
        Me.label245 = New System.Windows.Forms.Label()
        Me.txtIBSUF_pDif = New System.Windows.Forms.TextBox()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.txtibscbs_vIBSUF = New System.Windows.Forms.TextBox()
        Me.txtVrIBSUF = New System.Windows.Forms.Label()
        Me.txtibscbs_pIBSUF = New System.Windows.Forms.TextBox()
        Me.Label242 = New System.Windows.Forms.Label()
        Me.txtIBSCBS_BaseCalc = New System.Windows.Forms.TextBox()
        Me.Label240 = New System.Windows.Forms.Label()
        Me.txtIBSCBS_cClassTrib = New System.Windows.Forms.TextBox()
        Me.Label239 = New System.Windows.Forms.Label()
        Me.Label238 = New System.Windows.Forms.Label()
        Me.txtIBSCBS_CST = New System.Windows.Forms.TextBox()
        Me.Informações = New System.Windows.Forms.TabPage()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.TxtInformaçãoAdicional = New System.Windows.Forms.TextBox()
        Me.Declaração = New System.Windows.Forms.TabPage()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.TxtDataRegistro = New System.Windows.Forms.DateTimePicker()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label216 = New System.Windows.Forms.Label()
        Me.DataGridViewAdições = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.TxtAdquirenteCNPJ = New System.Windows.Forms.TextBox()
        Me.Label218 = New System.Windows.Forms.Label()
        Me.ComboAdquirenteUF = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtDesembData = New System.Windows.Forms.DateTimePicker()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.TxtDesembLocal = New System.Windows.Forms.TextBox()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.ComboDesembUF = New System.Windows.Forms.ComboBox()
        Me.ComboTipoImportação = New System.Windows.Forms.ComboBox()
        Me.TxtTipoImportação = New System.Windows.Forms.Label()
        Me.label555 = New System.Windows.Forms.Label()
        Me.TxtValorAFRMM = New System.Windows.Forms.TextBox()
        Me.ComboViaTranspInternacional = New System.Windows.Forms.ComboBox()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.TxtCódigoExportador = New System.Windows.Forms.TextBox()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.TxtNumDI = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Nfe = New System.Windows.Forms.TabPage()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Versão = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.DVCodNumérico = New System.Windows.Forms.TextBox()
        Me.CheckCódNumérico = New System.Windows.Forms.CheckBox()
        Me.CódigoNumérico = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.série = New System.Windows.Forms.TextBox()
        Me.Modêlo = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.FormaDaEmissão = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TipoDanfe = New System.Windows.Forms.Label()
        Me.FormaDePagamento = New System.Windows.Forms.ComboBox()
        Me.TipoImpressão = New System.Windows.Forms.ComboBox()
        Me.Emitente = New System.Windows.Forms.TabPage()
        Me.EmitenteFone = New System.Windows.Forms.TextBox()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.EmitenteComplemento = New System.Windows.Forms.TextBox()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.EmitenteNúmero = New System.Windows.Forms.TextBox()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.EmitenteIBGE = New System.Windows.Forms.TextBox()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.EmitenteCep = New System.Windows.Forms.TextBox()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.EmitenteEstado = New System.Windows.Forms.TextBox()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.EmitenteCidade = New System.Windows.Forms.TextBox()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.EmitenteBairro = New System.Windows.Forms.TextBox()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.EmitenteEndereço = New System.Windows.Forms.TextBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.EmitenteIE = New System.Windows.Forms.TextBox()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.EmitenteCNPJ = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.EmitenteRazão = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Destinatário = New System.Windows.Forms.TabPage()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.GroupEndereçoEntrega = New System.Windows.Forms.GroupBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.DestinatárioIBGEEntrega = New System.Windows.Forms.TextBox()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.DestinatárioTelefoneEntrega = New System.Windows.Forms.TextBox()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.DestinatárioEstadoEntrega = New System.Windows.Forms.TextBox()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.DestinatárioCidadeEntrega = New System.Windows.Forms.TextBox()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.DestinatárioCepEntrega = New System.Windows.Forms.TextBox()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.DestinatárioBairroEntrega = New System.Windows.Forms.TextBox()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.DestinatárioComplementoEntrega = New System.Windows.Forms.TextBox()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.DestinatárioNúmeroEntrega = New System.Windows.Forms.TextBox()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.DestinatárioRuaEntrega = New System.Windows.Forms.TextBox()
        Me.GroupEndereço = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.IBGELBL = New System.Windows.Forms.Label()
        Me.DestinatárioIBGE = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.DestinatárioTelefone = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.DestinatárioEstado = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.DestinatárioCidade = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.DestinatárioCep = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.DestinatárioBairro = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.DestinatárioComplemento = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.DestinatárioNúmero = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.DestinatárioRua = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.DestinatárioEmail = New System.Windows.Forms.TextBox()
        Me.DestinatárioSuframa = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.DestinatárioIsentoIcms = New System.Windows.Forms.CheckBox()
        Me.DestinatárioIE = New System.Windows.Forms.TextBox()
        Me.DestinatárioNumDoc = New System.Windows.Forms.TextBox()
        Me.DestinatárioTipoDoc = New System.Windows.Forms.ComboBox()
        Me.Exportação = New System.Windows.Forms.TabPage()
        Me.NotaReferência = New System.Windows.Forms.TabPage()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.TxtDataRef = New System.Windows.Forms.DateTimePicker()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ComboModeloECF = New System.Windows.Forms.ComboBox()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.txtNúmeroCOO = New System.Windows.Forms.TextBox()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.TxtNúmeroECF = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.DataGridViewNFeRef = New System.Windows.Forms.DataGridView()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.TxtCNPJRef = New System.Windows.Forms.TextBox()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.TxtEstadoRef = New System.Windows.Forms.TextBox()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.TxtChaveRef = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.TxtNúmeroRef = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTipoNotaRef = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.codcli = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.ComboEmpresas = New System.Windows.Forms.ComboBox()
        Me.CheckComprador = New System.Windows.Forms.CheckBox()
        Me.CheckConsumidorFinal = New System.Windows.Forms.CheckBox()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.ComboFormaPagto = New System.Windows.Forms.ComboBox()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.comboFinalidade = New System.Windows.Forms.ComboBox()
        Me.ChekPermitirICMS = New System.Windows.Forms.CheckBox()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.ComboModelo = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.AbrirPedido = New System.Windows.Forms.Button()
        Me.ChkFixarCfop = New System.Windows.Forms.CheckBox()
        Me.LabelCliente = New System.Windows.Forms.Label()
        Me.Label224 = New System.Windows.Forms.Label()
        Me.ComboIntermediário = New System.Windows.Forms.ComboBox()
        Me.Credenciadoralbl = New System.Windows.Forms.Label()
        Me.ComboCredenciadora = New System.Windows.Forms.ComboBox()
        Me.Label236 = New System.Windows.Forms.Label()
        Me.TextAutorização = New System.Windows.Forms.TextBox()
        Me.ComboDecimal = New System.Windows.Forms.ComboBox()
        Me.Label267 = New System.Windows.Forms.Label()
        Me.ComboTipoNfCrédito = New System.Windows.Forms.ComboBox()
        Me.ComboMenu.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.Produtos.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Item.SuspendLayout()
        Me.DetItens.SuspendLayout()
        Me.Dados.SuspendLayout()
        Me.Tributos.SuspendLayout()
        Me.TxtAliqIva.SuspendLayout()
        Me.ICMS.SuspendLayout()
        Me.Partilha.SuspendLayout()
        Me.IPI.SuspendLayout()
        Me.PIS.SuspendLayout()
        Me.COFINS.SuspendLayout()
        Me.Importação.SuspendLayout()
        Me.IBSCBS.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Informações.SuspendLayout()
        Me.Declaração.SuspendLayout()
        CType(Me.DataGridViewAdições, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Nfe.SuspendLayout()
        Me.Emitente.SuspendLayout()
        Me.Destinatário.SuspendLayout()
        Me.GroupEndereçoEntrega.SuspendLayout()
        Me.GroupEndereço.SuspendLayout()
        Me.NotaReferência.SuspendLayout()
        CType(Me.DataGridViewNFeRef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboMenu
        '
        Me.ComboMenu.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.ComboMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Pedidos, Me.Limpar, Me.Localizar, Me.Gravar, Me.Excluir, Me.Retorno, Me.Configurações, Me.Sair})
        Me.ComboMenu.Location = New System.Drawing.Point(0, 0)
        Me.ComboMenu.Name = "ComboMenu"
        Me.ComboMenu.Size = New System.Drawing.Size(1148, 47)
        Me.ComboMenu.TabIndex = 0
        Me.ComboMenu.Text = "ToolStrip1"
        '
        'Pedidos
        '
        Me.Pedidos.Image = CType(resources.GetObject("Pedidos.Image"), System.Drawing.Image)
        Me.Pedidos.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pedidos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Pedidos.Name = "Pedidos"
        Me.Pedidos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pedidos.Size = New System.Drawing.Size(93, 44)
        Me.Pedidos.Tag = "Pedidos"
        Me.Pedidos.Text = "Pedidos"
        Me.Pedidos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Pedidos.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.Pedidos.ToolTipText = "Localizar Pedidos"
        '
        'Limpar
        '
        Me.Limpar.Image = CType(resources.GetObject("Limpar.Image"), System.Drawing.Image)
        Me.Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(88, 44)
        Me.Limpar.Text = "Limpar"
        Me.Limpar.ToolTipText = "Limpar Tela"
        '
        'Localizar
        '
        Me.Localizar.Image = CType(resources.GetObject("Localizar.Image"), System.Drawing.Image)
        Me.Localizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Localizar.Name = "Localizar"
        Me.Localizar.Size = New System.Drawing.Size(135, 44)
        Me.Localizar.Text = "Gerenciar Notas"
        Me.Localizar.ToolTipText = "Monitorar Notas Fiscais"
        '
        'Gravar
        '
        Me.Gravar.Image = CType(resources.GetObject("Gravar.Image"), System.Drawing.Image)
        Me.Gravar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Gravar.Name = "Gravar"
        Me.Gravar.Size = New System.Drawing.Size(85, 44)
        Me.Gravar.Text = "Gravar"
        Me.Gravar.ToolTipText = "Gravar Alterações"
        '
        'Excluir
        '
        Me.Excluir.Image = CType(resources.GetObject("Excluir.Image"), System.Drawing.Image)
        Me.Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Excluir.Name = "Excluir"
        Me.Excluir.Size = New System.Drawing.Size(86, 44)
        Me.Excluir.Text = "Excluir"
        Me.Excluir.ToolTipText = "Excluir Nota Fiscal"
        '
        'Retorno
        '
        Me.Retorno.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Retorno.Image = CType(resources.GetObject("Retorno.Image"), System.Drawing.Image)
        Me.Retorno.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Retorno.Name = "Retorno"
        Me.Retorno.Size = New System.Drawing.Size(44, 44)
        Me.Retorno.Text = "Retorno"
        Me.Retorno.ToolTipText = "Notas de Retorno"
        '
        'Configurações
        '
        Me.Configurações.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Configurações.Image = CType(resources.GetObject("Configurações.Image"), System.Drawing.Image)
        Me.Configurações.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Configurações.Name = "Configurações"
        Me.Configurações.Size = New System.Drawing.Size(44, 44)
        Me.Configurações.Text = "Configurações da NF-e"
        '
        'Sair
        '
        Me.Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Sair.Image = CType(resources.GetObject("Sair.Image"), System.Drawing.Image)
        Me.Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Sair.Name = "Sair"
        Me.Sair.Size = New System.Drawing.Size(44, 44)
        Me.Sair.Text = "ToolStripButton1"
        Me.Sair.ToolTipText = "Encerrar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Natureza da Operação"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(193, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cliente"
        '
        'Nomecli
        '
        Me.Nomecli.Enabled = False
        Me.Nomecli.Location = New System.Drawing.Point(286, 95)
        Me.Nomecli.Name = "Nomecli"
        Me.Nomecli.Size = New System.Drawing.Size(335, 20)
        Me.Nomecli.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(285, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Razão Social"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(12, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Nº do Pedido"
        '
        'NumPedido
        '
        Me.NumPedido.Location = New System.Drawing.Point(12, 94)
        Me.NumPedido.Name = "NumPedido"
        Me.NumPedido.Size = New System.Drawing.Size(137, 20)
        Me.NumPedido.TabIndex = 9
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 486)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1128, 121)
        Me.TabControl1.TabIndex = 48
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Silver
        Me.TabPage2.Controls.Add(Me.Label234)
        Me.TabPage2.Controls.Add(Me.TxtFCPRet)
        Me.TabPage2.Controls.Add(Me.Label233)
        Me.TabPage2.Controls.Add(Me.txtTOTIpiDevolvido)
        Me.TabPage2.Controls.Add(Me.Label229)
        Me.TabPage2.Controls.Add(Me.Label228)
        Me.TabPage2.Controls.Add(Me.txtTotIBPT)
        Me.TabPage2.Controls.Add(Me.Label226)
        Me.TabPage2.Controls.Add(Me.TxtFCPDest)
        Me.TabPage2.Controls.Add(Me.Label225)
        Me.TabPage2.Controls.Add(Me.TxtICMSUFOrigem)
        Me.TabPage2.Controls.Add(Me.Label197)
        Me.TabPage2.Controls.Add(Me.Label196)
        Me.TabPage2.Controls.Add(Me.DiferençaICMS)
        Me.TabPage2.Controls.Add(Me.Label188)
        Me.TabPage2.Controls.Add(Me.TxtSaldo)
        Me.TabPage2.Controls.Add(Me.Label187)
        Me.TabPage2.Controls.Add(Me.TxtSinal)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.TotalDaNota)
        Me.TabPage2.Controls.Add(Me.ValorIpi)
        Me.TabPage2.Controls.Add(Me.BaseIpi)
        Me.TabPage2.Controls.Add(Me.Descontos)
        Me.TabPage2.Controls.Add(Me.Despesas)
        Me.TabPage2.Controls.Add(Me.Frete)
        Me.TabPage2.Controls.Add(Me.ValorProdutos)
        Me.TabPage2.Controls.Add(Me.TxtICMSUFDestino)
        Me.TabPage2.Controls.Add(Me.ValorIcmsST)
        Me.TabPage2.Controls.Add(Me.BaseIcmsST)
        Me.TabPage2.Controls.Add(Me.ValorIcms)
        Me.TabPage2.Controls.Add(Me.BaseIcms)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Totais"
        '
        'Label234
        '
        Me.Label234.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label234.AutoSize = True
        Me.Label234.ForeColor = System.Drawing.Color.Blue
        Me.Label234.Location = New System.Drawing.Point(585, 3)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(47, 13)
        Me.Label234.TabIndex = 90
        Me.Label234.Text = "FCP Ret"
        '
        'TxtFCPRet
        '
        Me.TxtFCPRet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFCPRet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFCPRet.Location = New System.Drawing.Point(588, 19)
        Me.TxtFCPRet.Name = "TxtFCPRet"
        Me.TxtFCPRet.Size = New System.Drawing.Size(70, 21)
        Me.TxtFCPRet.TabIndex = 89
        Me.TxtFCPRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label233
        '
        Me.Label233.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label233.AutoSize = True
        Me.Label233.ForeColor = System.Drawing.Color.Blue
        Me.Label233.Location = New System.Drawing.Point(356, 43)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(74, 13)
        Me.Label233.TabIndex = 88
        Me.Label233.Text = " IPI Devolvido"
        '
        'txtTOTIpiDevolvido
        '
        Me.txtTOTIpiDevolvido.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTOTIpiDevolvido.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTOTIpiDevolvido.Location = New System.Drawing.Point(359, 58)
        Me.txtTOTIpiDevolvido.Name = "txtTOTIpiDevolvido"
        Me.txtTOTIpiDevolvido.Size = New System.Drawing.Size(70, 21)
        Me.txtTOTIpiDevolvido.TabIndex = 87
        Me.txtTOTIpiDevolvido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label229
        '
        Me.Label229.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label229.AutoSize = True
        Me.Label229.ForeColor = System.Drawing.Color.Blue
        Me.Label229.Location = New System.Drawing.Point(664, 42)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(31, 13)
        Me.Label229.TabIndex = 86
        Me.Label229.Text = "IBPT"
        '
        'Label228
        '
        Me.Label228.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label228.AutoSize = True
        Me.Label228.ForeColor = System.Drawing.Color.Red
        Me.Label228.Location = New System.Drawing.Point(638, 79)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(230, 13)
        Me.Label228.TabIndex = 85
        Me.Label228.Text = "Informe valores e tecle <ENTER> para calcular"
        '
        'txtTotIBPT
        '
        Me.txtTotIBPT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotIBPT.Enabled = False
        Me.txtTotIBPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotIBPT.Location = New System.Drawing.Point(664, 58)
        Me.txtTotIBPT.Name = "txtTotIBPT"
        Me.txtTotIBPT.Size = New System.Drawing.Size(70, 21)
        Me.txtTotIBPT.TabIndex = 84
        Me.txtTotIBPT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label226
        '
        Me.Label226.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label226.AutoSize = True
        Me.Label226.ForeColor = System.Drawing.Color.Blue
        Me.Label226.Location = New System.Drawing.Point(661, 3)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(52, 13)
        Me.Label226.TabIndex = 83
        Me.Label226.Text = "FCP Dest"
        '
        'TxtFCPDest
        '
        Me.TxtFCPDest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFCPDest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFCPDest.Location = New System.Drawing.Point(664, 19)
        Me.TxtFCPDest.Name = "TxtFCPDest"
        Me.TxtFCPDest.Size = New System.Drawing.Size(70, 21)
        Me.TxtFCPDest.TabIndex = 82
        Me.TxtFCPDest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label225
        '
        Me.Label225.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label225.AutoSize = True
        Me.Label225.ForeColor = System.Drawing.Color.Blue
        Me.Label225.Location = New System.Drawing.Point(737, 3)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(69, 13)
        Me.Label225.TabIndex = 81
        Me.Label225.Text = "ICMS Origem"
        '
        'TxtICMSUFOrigem
        '
        Me.TxtICMSUFOrigem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtICMSUFOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtICMSUFOrigem.Location = New System.Drawing.Point(740, 19)
        Me.TxtICMSUFOrigem.Name = "TxtICMSUFOrigem"
        Me.TxtICMSUFOrigem.Size = New System.Drawing.Size(70, 21)
        Me.TxtICMSUFOrigem.TabIndex = 80
        Me.TxtICMSUFOrigem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label197
        '
        Me.Label197.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label197.AutoSize = True
        Me.Label197.ForeColor = System.Drawing.Color.Blue
        Me.Label197.Location = New System.Drawing.Point(813, 3)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(72, 13)
        Me.Label197.TabIndex = 79
        Me.Label197.Text = "ICMS Destino"
        '
        'Label196
        '
        Me.Label196.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label196.AutoSize = True
        Me.Label196.ForeColor = System.Drawing.Color.Blue
        Me.Label196.Location = New System.Drawing.Point(509, 2)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(60, 13)
        Me.Label196.TabIndex = 77
        Me.Label196.Text = "Dif do Icms"
        '
        'DiferençaICMS
        '
        Me.DiferençaICMS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DiferençaICMS.Enabled = False
        Me.DiferençaICMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiferençaICMS.Location = New System.Drawing.Point(512, 18)
        Me.DiferençaICMS.Name = "DiferençaICMS"
        Me.DiferençaICMS.Size = New System.Drawing.Size(70, 21)
        Me.DiferençaICMS.TabIndex = 76
        Me.DiferençaICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label188
        '
        Me.Label188.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label188.AutoSize = True
        Me.Label188.ForeColor = System.Drawing.Color.Blue
        Me.Label188.Location = New System.Drawing.Point(508, 42)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(34, 13)
        Me.Label188.TabIndex = 75
        Me.Label188.Text = "Saldo"
        '
        'TxtSaldo
        '
        Me.TxtSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSaldo.Enabled = False
        Me.TxtSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaldo.Location = New System.Drawing.Point(512, 58)
        Me.TxtSaldo.Name = "TxtSaldo"
        Me.TxtSaldo.Size = New System.Drawing.Size(70, 21)
        Me.TxtSaldo.TabIndex = 74
        Me.TxtSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label187
        '
        Me.Label187.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label187.AutoSize = True
        Me.Label187.ForeColor = System.Drawing.Color.Blue
        Me.Label187.Location = New System.Drawing.Point(430, 42)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(72, 13)
        Me.Label187.TabIndex = 73
        Me.Label187.Text = "Sinal/Entrada"
        '
        'TxtSinal
        '
        Me.TxtSinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSinal.Location = New System.Drawing.Point(435, 58)
        Me.TxtSinal.Name = "TxtSinal"
        Me.TxtSinal.Size = New System.Drawing.Size(70, 21)
        Me.TxtSinal.TabIndex = 72
        Me.TxtSinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(0, -1)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowTemplate.Height = 15
        Me.DataGridView2.Size = New System.Drawing.Size(353, 96)
        Me.DataGridView2.TabIndex = 71
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(1038, 42)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Total da Nota"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()

    End Sub

End Class
