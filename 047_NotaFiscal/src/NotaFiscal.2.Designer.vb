Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        Me.Button23.Size = New System.Drawing.Size(75, 49)
        Me.Button23.TabIndex = 32
        Me.Button23.Text = "Recalcular "
        Me.Button23.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.ForeColor = System.Drawing.Color.Blue
        Me.Label212.Location = New System.Drawing.Point(196, 61)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(35, 13)
        Me.Label212.TabIndex = 87
        Me.Label212.Text = "CEST"
        '
        'ItemCEST
        '
        Me.ItemCEST.Location = New System.Drawing.Point(284, 54)
        Me.ItemCEST.Name = "ItemCEST"
        Me.ItemCEST.Size = New System.Drawing.Size(104, 20)
        Me.ItemCEST.TabIndex = 3
        Me.ItemCEST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.ForeColor = System.Drawing.Color.Blue
        Me.Label180.Location = New System.Drawing.Point(606, 105)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(71, 13)
        Me.Label180.TabIndex = 70
        Me.Label180.Text = "Vr. Total Trib."
        '
        'ItemVrTribTotal
        '
        Me.ItemVrTribTotal.Location = New System.Drawing.Point(691, 98)
        Me.ItemVrTribTotal.Name = "ItemVrTribTotal"
        Me.ItemVrTribTotal.Size = New System.Drawing.Size(104, 20)
        Me.ItemVrTribTotal.TabIndex = 13
        Me.ItemVrTribTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.ForeColor = System.Drawing.Color.Blue
        Me.Label179.Location = New System.Drawing.Point(606, 83)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(79, 13)
        Me.Label179.TabIndex = 68
        Me.Label179.Text = "Vr. Total  Coml."
        '
        'ItemVrComlTotal
        '
        Me.ItemVrComlTotal.Location = New System.Drawing.Point(691, 76)
        Me.ItemVrComlTotal.Name = "ItemVrComlTotal"
        Me.ItemVrComlTotal.Size = New System.Drawing.Size(104, 20)
        Me.ItemVrComlTotal.TabIndex = 9
        Me.ItemVrComlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnAtualizar
        '
        Me.BtnAtualizar.Image = CType(resources.GetObject("BtnAtualizar.Image"), System.Drawing.Image)
        Me.BtnAtualizar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAtualizar.Location = New System.Drawing.Point(85, 237)
        Me.BtnAtualizar.Name = "BtnAtualizar"
        Me.BtnAtualizar.Size = New System.Drawing.Size(75, 49)
        Me.BtnAtualizar.TabIndex = 33
        Me.BtnAtualizar.Text = "Atualizar"
        Me.BtnAtualizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAtualizar.UseVisualStyleBackColor = True
        '
        'txtseq
        '
        Me.txtseq.Location = New System.Drawing.Point(1063, 6)
        Me.txtseq.Name = "txtseq"
        Me.txtseq.Size = New System.Drawing.Size(41, 20)
        Me.txtseq.TabIndex = 64
        Me.txtseq.TabStop = False
        Me.txtseq.Visible = False
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.ForeColor = System.Drawing.Color.Blue
        Me.Label95.Location = New System.Drawing.Point(199, 150)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(81, 13)
        Me.Label95.TabIndex = 41
        Me.Label95.Text = "Nº Item Compra"
        '
        'ItemPedidoCompraSeq
        '
        Me.ItemPedidoCompraSeq.Location = New System.Drawing.Point(284, 143)
        Me.ItemPedidoCompraSeq.MaxLength = 3
        Me.ItemPedidoCompraSeq.Name = "ItemPedidoCompraSeq"
        Me.ItemPedidoCompraSeq.Size = New System.Drawing.Size(105, 20)
        Me.ItemPedidoCompraSeq.TabIndex = 31
        '
        'ItemCompôe
        '
        Me.ItemCompôe.AutoSize = True
        Me.ItemCompôe.ForeColor = System.Drawing.Color.Blue
        Me.ItemCompôe.Location = New System.Drawing.Point(503, 8)
        Me.ItemCompôe.Name = "ItemCompôe"
        Me.ItemCompôe.Size = New System.Drawing.Size(92, 17)
        Me.ItemCompôe.TabIndex = 35
        Me.ItemCompôe.Text = "Compõe Total"
        Me.ItemCompôe.UseVisualStyleBackColor = True
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.ForeColor = System.Drawing.Color.Blue
        Me.Label94.Location = New System.Drawing.Point(3, 150)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(79, 13)
        Me.Label94.TabIndex = 38
        Me.Label94.Text = "Pedido Compra"
        '
        'ItemPedidoCompra
        '
        Me.ItemPedidoCompra.Location = New System.Drawing.Point(84, 143)
        Me.ItemPedidoCompra.MaxLength = 10
        Me.ItemPedidoCompra.Name = "ItemPedidoCompra"
        Me.ItemPedidoCompra.Size = New System.Drawing.Size(107, 20)
        Me.ItemPedidoCompra.TabIndex = 30
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.ForeColor = System.Drawing.Color.Blue
        Me.Label90.Location = New System.Drawing.Point(608, 127)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(54, 13)
        Me.Label90.TabIndex = 34
        Me.Label90.Text = "Despesas"
        '
        'ItemDespesa
        '
        Me.ItemDespesa.Location = New System.Drawing.Point(691, 120)
        Me.ItemDespesa.Name = "ItemDespesa"
        Me.ItemDespesa.Size = New System.Drawing.Size(104, 20)
        Me.ItemDespesa.TabIndex = 17
        Me.ItemDespesa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(402, 127)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(31, 13)
        Me.Label87.TabIndex = 28
        Me.Label87.Text = "Frete"
        '
        'ItemFrete
        '
        Me.ItemFrete.Location = New System.Drawing.Point(491, 120)
        Me.ItemFrete.Name = "ItemFrete"
        Me.ItemFrete.Size = New System.Drawing.Size(104, 20)
        Me.ItemFrete.TabIndex = 16
        Me.ItemFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(196, 127)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(53, 13)
        Me.Label88.TabIndex = 26
        Me.Label88.Text = "Desconto"
        '
        'ItemDesconto
        '
        Me.ItemDesconto.Location = New System.Drawing.Point(284, 120)
        Me.ItemDesconto.Name = "ItemDesconto"
        Me.ItemDesconto.Size = New System.Drawing.Size(105, 20)
        Me.ItemDesconto.TabIndex = 15
        Me.ItemDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(3, 127)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(41, 13)
        Me.Label89.TabIndex = 24
        Me.Label89.Text = "Seguro"
        '
        'ItemSeguro
        '
        Me.ItemSeguro.Location = New System.Drawing.Point(85, 120)
        Me.ItemSeguro.Name = "ItemSeguro"
        Me.ItemSeguro.Size = New System.Drawing.Size(106, 20)
        Me.ItemSeguro.TabIndex = 14
        Me.ItemSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(402, 105)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(69, 13)
        Me.Label84.TabIndex = 22
        Me.Label84.Text = "Vr. Unit. Trib."
        '
        'ItemVrTrib
        '
        Me.ItemVrTrib.Location = New System.Drawing.Point(491, 98)
        Me.ItemVrTrib.Name = "ItemVrTrib"
        Me.ItemVrTrib.Size = New System.Drawing.Size(104, 20)
        Me.ItemVrTrib.TabIndex = 12
        Me.ItemVrTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(196, 105)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(81, 13)
        Me.Label85.TabIndex = 20
        Me.Label85.Text = "Qtde. Tributada"
        '
        'ItemQteTrib
        '
        Me.ItemQteTrib.Location = New System.Drawing.Point(284, 98)
        Me.ItemQteTrib.Name = "ItemQteTrib"
        Me.ItemQteTrib.Size = New System.Drawing.Size(105, 20)
        Me.ItemQteTrib.TabIndex = 11
        Me.ItemQteTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(3, 105)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(72, 13)
        Me.Label86.TabIndex = 18
        Me.Label86.Text = "Un. Tributada"
        '
        'ItemUnTrib
        '
        Me.ItemUnTrib.Location = New System.Drawing.Point(85, 98)
        Me.ItemUnTrib.Name = "ItemUnTrib"
        Me.ItemUnTrib.Size = New System.Drawing.Size(105, 20)
        Me.ItemUnTrib.TabIndex = 10
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(402, 83)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(74, 13)
        Me.Label83.TabIndex = 16
        Me.Label83.Text = "Vr. Unit. Coml."
        '
        'ItemVrComl
        '
        Me.ItemVrComl.Location = New System.Drawing.Point(491, 76)
        Me.ItemVrComl.Name = "ItemVrComl"
        Me.ItemVrComl.Size = New System.Drawing.Size(104, 20)
        Me.ItemVrComl.TabIndex = 8
        Me.ItemVrComl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.ForeColor = System.Drawing.Color.Blue
        Me.Label82.Location = New System.Drawing.Point(195, 83)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(82, 13)
        Me.Label82.TabIndex = 14
        Me.Label82.Text = "Qtde. Comercial"
        '
        'ItemQteComl
        '
        Me.ItemQteComl.Location = New System.Drawing.Point(284, 76)
        Me.ItemQteComl.Name = "ItemQteComl"
        Me.ItemQteComl.Size = New System.Drawing.Size(105, 20)
        Me.ItemQteComl.TabIndex = 7
        Me.ItemQteComl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.ForeColor = System.Drawing.Color.Blue
        Me.Label81.Location = New System.Drawing.Point(3, 84)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(73, 13)
        Me.Label81.TabIndex = 12
        Me.Label81.Text = "Un. Comercial"
        '
        'ItemUnComl
        '
        Me.ItemUnComl.Location = New System.Drawing.Point(85, 76)
        Me.ItemUnComl.Name = "ItemUnComl"
        Me.ItemUnComl.Size = New System.Drawing.Size(105, 20)
        Me.ItemUnComl.TabIndex = 6
        '
        'ItemCFOP
        '
        Me.ItemCFOP.FormattingEnabled = True
        Me.ItemCFOP.Location = New System.Drawing.Point(491, 54)
        Me.ItemCFOP.Name = "ItemCFOP"
        Me.ItemCFOP.Size = New System.Drawing.Size(104, 21)
        Me.ItemCFOP.TabIndex = 4
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(402, 61)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(35, 13)
        Me.Label80.TabIndex = 9
        Me.Label80.Text = "CFOP"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(6, 62)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(31, 13)
        Me.Label75.TabIndex = 5
        Me.Label75.Text = "NCM"
        '
        'ItemNCM
        '
        Me.ItemNCM.Location = New System.Drawing.Point(85, 54)
        Me.ItemNCM.Name = "ItemNCM"
        Me.ItemNCM.Size = New System.Drawing.Size(104, 20)
        Me.ItemNCM.TabIndex = 2
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(6, 39)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(55, 13)
        Me.Label74.TabIndex = 3
        Me.Label74.Text = "Descrição"
        '
        'ItemDescrição
        '
        Me.ItemDescrição.Location = New System.Drawing.Point(84, 32)
        Me.ItemDescrição.Name = "ItemDescrição"
        Me.ItemDescrição.Size = New System.Drawing.Size(511, 20)
        Me.ItemDescrição.TabIndex = 1
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(6, 17)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(40, 13)
        Me.Label73.TabIndex = 1
        Me.Label73.Text = "Código"
        '
        'ItemCodPro
        '
        Me.ItemCodPro.Location = New System.Drawing.Point(84, 10)
        Me.ItemCodPro.Name = "ItemCodPro"
        Me.ItemCodPro.Size = New System.Drawing.Size(105, 20)
        Me.ItemCodPro.TabIndex = 0
        '
        'Tributos
        '
        Me.Tributos.BackColor = System.Drawing.Color.Silver
        Me.Tributos.Controls.Add(Me.TxtAliqIva)
        Me.Tributos.Location = New System.Drawing.Point(4, 22)
        Me.Tributos.Name = "Tributos"
        Me.Tributos.Padding = New System.Windows.Forms.Padding(3)
        Me.Tributos.Size = New System.Drawing.Size(1114, 292)
        Me.Tributos.TabIndex = 1
        Me.Tributos.Text = "Tributos"
        '
        'TxtAliqIva
        '
        Me.TxtAliqIva.Controls.Add(Me.ICMS)
        Me.TxtAliqIva.Controls.Add(Me.IPI)
        Me.TxtAliqIva.Controls.Add(Me.PIS)
        Me.TxtAliqIva.Controls.Add(Me.COFINS)
        Me.TxtAliqIva.Controls.Add(Me.Importação)
        Me.TxtAliqIva.Controls.Add(Me.ISSQN)
        Me.TxtAliqIva.Location = New System.Drawing.Point(0, 0)
        Me.TxtAliqIva.Name = "TxtAliqIva"
        Me.TxtAliqIva.SelectedIndex = 0
        Me.TxtAliqIva.Size = New System.Drawing.Size(1114, 292)
        Me.TxtAliqIva.TabIndex = 0
        '
        'ICMS
        '
        Me.ICMS.BackColor = System.Drawing.Color.Silver
        Me.ICMS.Controls.Add(Me.Label235)
        Me.ICMS.Controls.Add(Me.TxtPercIcmsRetidoST)
        Me.ICMS.Controls.Add(Me.Button40)
        Me.ICMS.Controls.Add(Me.Label230)
        Me.ICMS.Controls.Add(Me.txtImpostoIBPT)
        Me.ICMS.Controls.Add(Me.Label222)
        Me.ICMS.Controls.Add(Me.TxtValorIcmsRetidoST)
        Me.ICMS.Controls.Add(Me.Label223)
        Me.ICMS.Controls.Add(Me.TxtBaseIcmsRetidoST)
        Me.ICMS.Controls.Add(Me.Label221)
        Me.ICMS.Controls.Add(Me.TxtRedBaseIcms)
        Me.ICMS.Controls.Add(Me.Label177)
        Me.ICMS.Controls.Add(Me.TxtValorAprov)
        Me.ICMS.Controls.Add(Me.Label98)
        Me.ICMS.Controls.Add(Me.TxtAliqAprov)
        Me.ICMS.Controls.Add(Me.Partilha)
        Me.ICMS.Controls.Add(Me.Button22)
        Me.ICMS.Controls.Add(Me.btnRecalcularItem)
        Me.ICMS.Controls.Add(Me.Label176)
        Me.ICMS.Controls.Add(Me.TxtMargemST)
        Me.ICMS.Controls.Add(Me.Label175)
        Me.ICMS.Controls.Add(Me.TxtValorST)
        Me.ICMS.Controls.Add(Me.Label174)
        Me.ICMS.Controls.Add(Me.TxtPercST)
        Me.ICMS.Controls.Add(Me.Label173)
        Me.ICMS.Controls.Add(Me.TxtBaseST)
        Me.ICMS.Controls.Add(Me.Label220)
        Me.ICMS.Controls.Add(Me.Label219)
        Me.ICMS.Controls.Add(Me.ComboCST)
        Me.ICMS.Controls.Add(Me.comboOrigem)
        Me.ICMS.Controls.Add(Me.Label144)
        Me.ICMS.Controls.Add(Me.TxtIcms)
        Me.ICMS.Controls.Add(Me.Label92)
        Me.ICMS.Controls.Add(Me.TxtValorIcms)
        Me.ICMS.Controls.Add(Me.Label91)
        Me.ICMS.Controls.Add(Me.TxtBaseIcms)
        Me.ICMS.Controls.Add(Me.Label96)
        Me.ICMS.Controls.Add(Me.Regime)
        Me.ICMS.Location = New System.Drawing.Point(4, 22)
        Me.ICMS.Name = "ICMS"
        Me.ICMS.Padding = New System.Windows.Forms.Padding(3)
        Me.ICMS.Size = New System.Drawing.Size(1106, 266)
        Me.ICMS.TabIndex = 0
        Me.ICMS.Text = "ICMS"
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.ForeColor = System.Drawing.Color.Blue
        Me.Label235.Location = New System.Drawing.Point(458, 131)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(55, 13)
        Me.Label235.TabIndex = 136
        Me.Label235.Text = "% FCP ST"
        '
        'TxtPercIcmsRetidoST
        '
        Me.TxtPercIcmsRetidoST.Location = New System.Drawing.Point(558, 124)
        Me.TxtPercIcmsRetidoST.Name = "TxtPercIcmsRetidoST"
        Me.TxtPercIcmsRetidoST.Size = New System.Drawing.Size(108, 20)
        Me.TxtPercIcmsRetidoST.TabIndex = 135
        Me.TxtPercIcmsRetidoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button40
        '
        Me.Button40.Image = CType(resources.GetObject("Button40.Image"), System.Drawing.Image)
        Me.Button40.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button40.Location = New System.Drawing.Point(168, 211)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(75, 49)
        Me.Button40.TabIndex = 134
        Me.Button40.Text = "Limpar valores"
        Me.Button40.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button40.UseVisualStyleBackColor = True
        Me.Button40.Visible = False
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.ForeColor = System.Drawing.Color.Blue
        Me.Label230.Location = New System.Drawing.Point(672, 234)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(70, 13)
        Me.Label230.TabIndex = 133
        Me.Label230.Text = "imposto IBPT"
        '
        'txtImpostoIBPT
        '
        Me.txtImpostoIBPT.Location = New System.Drawing.Point(748, 227)
        Me.txtImpostoIBPT.Name = "txtImpostoIBPT"
        Me.txtImpostoIBPT.Size = New System.Drawing.Size(81, 20)
        Me.txtImpostoIBPT.TabIndex = 123
        Me.txtImpostoIBPT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.ForeColor = System.Drawing.Color.Blue
        Me.Label222.Location = New System.Drawing.Point(458, 153)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(57, 13)
        Me.Label222.TabIndex = 130
        Me.Label222.Text = "Vr FCP ST"
        '
        'TxtValorIcmsRetidoST
        '
        Me.TxtValorIcmsRetidoST.Location = New System.Drawing.Point(558, 146)
        Me.TxtValorIcmsRetidoST.Name = "TxtValorIcmsRetidoST"
        Me.TxtValorIcmsRetidoST.Size = New System.Drawing.Size(108, 20)
        Me.TxtValorIcmsRetidoST.TabIndex = 128
        Me.TxtValorIcmsRetidoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label223
        '
        Me.Label223.AutoSize = True
        Me.Label223.ForeColor = System.Drawing.Color.Blue
        Me.Label223.Location = New System.Drawing.Point(458, 109)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(71, 13)
        Me.Label223.TabIndex = 129
        Me.Label223.Text = "Base FCP ST"
        '
        'TxtBaseIcmsRetidoST
        '
        Me.TxtBaseIcmsRetidoST.Location = New System.Drawing.Point(558, 103)
        Me.TxtBaseIcmsRetidoST.Name = "TxtBaseIcmsRetidoST"
        Me.TxtBaseIcmsRetidoST.Size = New System.Drawing.Size(108, 20)
        Me.TxtBaseIcmsRetidoST.TabIndex = 127
        Me.TxtBaseIcmsRetidoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.ForeColor = System.Drawing.Color.Blue
        Me.Label221.Location = New System.Drawing.Point(11, 109)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(65, 13)
        Me.Label221.TabIndex = 126
        Me.Label221.Text = "%Red. Base"
        '
        'TxtRedBaseIcms
        '
        Me.TxtRedBaseIcms.Enabled = False
        Me.TxtRedBaseIcms.Location = New System.Drawing.Point(81, 102)
        Me.TxtRedBaseIcms.Name = "TxtRedBaseIcms"
        Me.TxtRedBaseIcms.Size = New System.Drawing.Size(107, 20)
        Me.TxtRedBaseIcms.TabIndex = 125
        Me.TxtRedBaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.ForeColor = System.Drawing.Color.Blue
        Me.Label177.Location = New System.Drawing.Point(245, 238)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(210, 13)
        Me.Label177.TabIndex = 124
        Me.Label177.Text = "Crédito do Icms Que Pode Ser Aproveitado"
        '
        'TxtValorAprov
        '
        Me.TxtValorAprov.Location = New System.Drawing.Point(461, 231)
        Me.TxtValorAprov.Name = "TxtValorAprov"
        Me.TxtValorAprov.Size = New System.Drawing.Size(108, 20)
        Me.TxtValorAprov.TabIndex = 122
        Me.TxtValorAprov.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.ForeColor = System.Drawing.Color.Blue
        Me.Label98.Location = New System.Drawing.Point(245, 216)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(195, 13)
        Me.Label98.TabIndex = 122
        Me.Label98.Text = "Aliquota Aplicável de Cálculo do Crédito"
        '
        'TxtAliqAprov
        '
        Me.TxtAliqAprov.Location = New System.Drawing.Point(461, 209)
        Me.TxtAliqAprov.Name = "TxtAliqAprov"
        Me.TxtAliqAprov.Size = New System.Drawing.Size(108, 20)
        Me.TxtAliqAprov.TabIndex = 121
        Me.TxtAliqAprov.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Partilha
        '
        Me.Partilha.Controls.Add(Me.TextBox41)
        Me.Partilha.Controls.Add(Me.Label189)
        Me.Partilha.Controls.Add(Me.Label195)
        Me.Partilha.Controls.Add(Me.TextBox36)
        Me.Partilha.Controls.Add(Me.TextBox40)
        Me.Partilha.Controls.Add(Me.Label191)
        Me.Partilha.Controls.Add(Me.Label194)
        Me.Partilha.Controls.Add(Me.TextBox35)
        Me.Partilha.Controls.Add(Me.TextBox39)
        Me.Partilha.Controls.Add(Me.Label190)
        Me.Partilha.Controls.Add(Me.Label193)
        Me.Partilha.Controls.Add(Me.TextBox34)
        Me.Partilha.Controls.Add(Me.TextBox38)
        Me.Partilha.Controls.Add(Me.TextBox37)
        Me.Partilha.Controls.Add(Me.Label192)
        Me.Partilha.Location = New System.Drawing.Point(888, 30)
        Me.Partilha.Name = "Partilha"
        Me.Partilha.Size = New System.Drawing.Size(193, 199)
        Me.Partilha.TabIndex = 120
        Me.Partilha.TabStop = False
        Me.Partilha.Text = " Partilha de ICMS "
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(101, 151)
        Me.TextBox41.MaxLength = 20
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(84, 20)
        Me.TextBox41.TabIndex = 85
        Me.TextBox41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.ForeColor = System.Drawing.Color.Blue
        Me.Label189.Location = New System.Drawing.Point(32, 25)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(63, 13)
        Me.Label189.TabIndex = 76
        Me.Label189.Text = "vBCUFDest"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.ForeColor = System.Drawing.Color.Blue
        Me.Label195.Location = New System.Drawing.Point(40, 157)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(52, 13)
        Me.Label195.TabIndex = 84
        Me.Label195.Text = "vDifICMS"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(101, 107)
        Me.TextBox36.MaxLength = 20
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(84, 20)
        Me.TextBox36.TabIndex = 72
        Me.TextBox36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(692, 41)
        Me.TextBox40.MaxLength = 3
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(105, 20)
        Me.TextBox40.TabIndex = 83
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.ForeColor = System.Drawing.Color.Blue
        Me.Label191.Location = New System.Drawing.Point(32, 114)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(60, 13)
        Me.Label191.TabIndex = 74
        Me.Label191.Text = "pICMSInter"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.ForeColor = System.Drawing.Color.Blue
        Me.Label194.Location = New System.Drawing.Point(20, 69)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(75, 13)
        Me.Label194.TabIndex = 82
        Me.Label194.Text = "vICMSUFDest"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(101, 129)
        Me.TextBox35.MaxLength = 20
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(84, 20)
        Me.TextBox35.TabIndex = 73
        Me.TextBox35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(101, 62)
        Me.TextBox39.MaxLength = 20
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(84, 20)
        Me.TextBox39.TabIndex = 81
        Me.TextBox39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.ForeColor = System.Drawing.Color.Blue
        Me.Label190.Location = New System.Drawing.Point(10, 136)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(84, 13)
        Me.Label190.TabIndex = 75
        Me.Label190.Text = "vICMSUFRemet"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.ForeColor = System.Drawing.Color.Blue
        Me.Label193.Location = New System.Drawing.Point(33, 48)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(61, 13)
        Me.Label193.TabIndex = 80
        Me.Label193.Text = "pICMSDest"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(101, 17)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(84, 20)
        Me.TextBox34.TabIndex = 71
        Me.TextBox34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(101, 40)
        Me.TextBox38.MaxLength = 20
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(84, 20)
        Me.TextBox38.TabIndex = 79
        Me.TextBox38.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(101, 84)
        Me.TextBox37.MaxLength = 20
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(84, 20)
        Me.TextBox37.TabIndex = 77
        Me.TextBox37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.ForeColor = System.Drawing.Color.Blue
        Me.Label192.Location = New System.Drawing.Point(20, 91)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(72, 13)
        Me.Label192.TabIndex = 78
        Me.Label192.Text = "vBCUFRemet"
        '
        'Button22
        '
        Me.Button22.Image = CType(resources.GetObject("Button22.Image"), System.Drawing.Image)
        Me.Button22.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button22.Location = New System.Drawing.Point(90, 211)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 49)
        Me.Button22.TabIndex = 11
        Me.Button22.Text = "Atualizar"
        Me.Button22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button22.UseVisualStyleBackColor = True
        '
        'btnRecalcularItem
        '
        Me.btnRecalcularItem.Image = CType(resources.GetObject("btnRecalcularItem.Image"), System.Drawing.Image)
        Me.btnRecalcularItem.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRecalcularItem.Location = New System.Drawing.Point(12, 211)
        Me.btnRecalcularItem.Name = "btnRecalcularItem"
        Me.btnRecalcularItem.Size = New System.Drawing.Size(75, 49)
        Me.btnRecalcularItem.TabIndex = 10
        Me.btnRecalcularItem.Text = "Recalcular "
        Me.btnRecalcularItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRecalcularItem.UseVisualStyleBackColor = True
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.ForeColor = System.Drawing.Color.Blue
        Me.Label176.Location = New System.Drawing.Point(244, 174)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(62, 13)
        Me.Label176.TabIndex = 119
        Me.Label176.Text = "Margem ST"
        '
        'TxtMargemST
        '
        Me.TxtMargemST.Location = New System.Drawing.Point(327, 167)
        Me.TxtMargemST.Name = "TxtMargemST"
        Me.TxtMargemST.Size = New System.Drawing.Size(108, 20)
        Me.TxtMargemST.TabIndex = 9
        Me.TxtMargemST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.ForeColor = System.Drawing.Color.Blue
        Me.Label175.Location = New System.Drawing.Point(245, 153)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(63, 13)
        Me.Label175.TabIndex = 118
        Me.Label175.Text = "Vr ICMS ST"
        '
        'TxtValorST
        '
        Me.TxtValorST.Location = New System.Drawing.Point(327, 146)
        Me.TxtValorST.Name = "TxtValorST"
        Me.TxtValorST.Size = New System.Drawing.Size(108, 20)
        Me.TxtValorST.TabIndex = 8
        Me.TxtValorST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.ForeColor = System.Drawing.Color.Blue
        Me.Label174.Location = New System.Drawing.Point(244, 131)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(64, 13)
        Me.Label174.TabIndex = 117
        Me.Label174.Text = "% ICMS ST "
        '
        'TxtPercST
        '
        Me.TxtPercST.Location = New System.Drawing.Point(327, 124)
        Me.TxtPercST.Name = "TxtPercST"
        Me.TxtPercST.Size = New System.Drawing.Size(108, 20)
        Me.TxtPercST.TabIndex = 7
        Me.TxtPercST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.ForeColor = System.Drawing.Color.Blue
        Me.Label173.Location = New System.Drawing.Point(245, 109)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(77, 13)
        Me.Label173.TabIndex = 116
        Me.Label173.Text = "Base ICMS ST"
        '
        'TxtBaseST
        '
        Me.TxtBaseST.Location = New System.Drawing.Point(327, 102)
        Me.TxtBaseST.Name = "TxtBaseST"
        Me.TxtBaseST.Size = New System.Drawing.Size(108, 20)
        Me.TxtBaseST.TabIndex = 6
        Me.TxtBaseST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label220
        '
        Me.Label220.AutoSize = True
        Me.Label220.ForeColor = System.Drawing.Color.Blue
        Me.Label220.Location = New System.Drawing.Point(196, 43)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(44, 13)
        Me.Label220.TabIndex = 111
        Me.Label220.Text = "CSOSN"
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.ForeColor = System.Drawing.Color.Blue
        Me.Label219.Location = New System.Drawing.Point(11, 43)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(40, 13)
        Me.Label219.TabIndex = 110
        Me.Label219.Text = "Origem"
        '
        'ComboCST
        '
        Me.ComboCST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCST.FormattingEnabled = True
        Me.ComboCST.Items.AddRange(New Object() {" "})
        Me.ComboCST.Location = New System.Drawing.Point(196, 58)
        Me.ComboCST.Name = "ComboCST"
        Me.ComboCST.Size = New System.Drawing.Size(633, 21)
        Me.ComboCST.TabIndex = 2
        '
        'comboOrigem
        '
        Me.comboOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboOrigem.FormattingEnabled = True
        Me.comboOrigem.Items.AddRange(New Object() {"0 - Nacional", "1 - Estrangeira - Importação Direta", "2 - Estrangeira - Adquirida no Mercado Interno", "3 - Nacional, mercadoria ou bem com Conteúdo de Importação superior a 40% (quarenta por cento)", "4 - Nacional, cuja produção tenha sido feita em conformidade com os processos produtivos básicos de que tratam o Decreto-Lei nº 288/67, e as Leis nºs 8.248/91, 8.387/91, 10.176/01 e 11 . 4 8 4 / 0 7", "5 - Nacional, mercadoria ou bem com Conteúdo de Importação inferior ou igual a 40% (quarenta por cento)", "6 - Estrangeira - Importação direta, sem similar nacional, constante em lista de Resolução CAMEX", "7 - Estrangeira - Adquirida no mercado interno, sem similar nacional, constante em lista de Resolução CAMEX"""})
        Me.comboOrigem.Location = New System.Drawing.Point(12, 58)
        Me.comboOrigem.Name = "comboOrigem"
        Me.comboOrigem.Size = New System.Drawing.Size(174, 21)
        Me.comboOrigem.TabIndex = 1
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.ForeColor = System.Drawing.Color.Blue
        Me.Label144.Location = New System.Drawing.Point(11, 153)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(44, 13)
        Me.Label144.TabIndex = 106
        Me.Label144.Text = "% ICMS"
        '
        'TxtIcms
        '
        Me.TxtIcms.Location = New System.Drawing.Point(81, 146)
        Me.TxtIcms.Name = "TxtIcms"
        Me.TxtIcms.Size = New System.Drawing.Size(107, 20)
        Me.TxtIcms.TabIndex = 4
        Me.TxtIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.ForeColor = System.Drawing.Color.Blue
        Me.Label92.Location = New System.Drawing.Point(11, 175)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(49, 13)
        Me.Label92.TabIndex = 105
        Me.Label92.Text = "Vr. ICMS"
        '
        'TxtValorIcms
        '
        Me.TxtValorIcms.Location = New System.Drawing.Point(81, 168)
        Me.TxtValorIcms.Name = "TxtValorIcms"
        Me.TxtValorIcms.Size = New System.Drawing.Size(107, 20)
        Me.TxtValorIcms.TabIndex = 5
        Me.TxtValorIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.ForeColor = System.Drawing.Color.Blue
        Me.Label91.Location = New System.Drawing.Point(11, 131)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(60, 13)
        Me.Label91.TabIndex = 104
        Me.Label91.Text = "Base ICMS"
        '
        'TxtBaseIcms
        '
        Me.TxtBaseIcms.Location = New System.Drawing.Point(81, 124)
        Me.TxtBaseIcms.Name = "TxtBaseIcms"
        Me.TxtBaseIcms.Size = New System.Drawing.Size(107, 20)
        Me.TxtBaseIcms.TabIndex = 3
        Me.TxtBaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(11, 3)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(43, 13)
        Me.Label96.TabIndex = 1
        Me.Label96.Text = "Regime"
        '
        'Regime
        '
        Me.Regime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Regime.FormattingEnabled = True
        Me.Regime.Items.AddRange(New Object() {"1 - Simples nacional", "3 - Regime Normal"})
        Me.Regime.Location = New System.Drawing.Point(12, 19)
        Me.Regime.Name = "Regime"
        Me.Regime.Size = New System.Drawing.Size(171, 21)
        Me.Regime.TabIndex = 0
        '
        'IPI
        '
        Me.IPI.BackColor = System.Drawing.Color.DarkGray
        Me.IPI.Controls.Add(Me.Label232)
        Me.IPI.Controls.Add(Me.Label231)
        Me.IPI.Controls.Add(Me.TxtVrIPIDevolvido)
        Me.IPI.Controls.Add(Me.TxtPercIPIDevolvido)
        Me.IPI.Controls.Add(Me.Button24)
        Me.IPI.Controls.Add(Me.Button25)
        Me.IPI.Controls.Add(Me.Label172)
        Me.IPI.Controls.Add(Me.TxtValorIPI)
        Me.IPI.Controls.Add(Me.Label171)
        Me.IPI.Controls.Add(Me.TxtIPI)
        Me.IPI.Controls.Add(Me.Label170)
        Me.IPI.Controls.Add(Me.TxtBaseIPI)
        Me.IPI.Controls.Add(Me.Label79)
        Me.IPI.Controls.Add(Me.ItemEXIPI)
        Me.IPI.Controls.Add(Me.Label142)
        Me.IPI.Controls.Add(Me.IPIValor)
        Me.IPI.Controls.Add(Me.Label141)
        Me.IPI.Controls.Add(Me.IPIValorUn)
        Me.IPI.Controls.Add(Me.Label140)
        Me.IPI.Controls.Add(Me.IPIQtePadrão)
        Me.IPI.Controls.Add(Me.Label139)
        Me.IPI.Controls.Add(Me.IPIAliq)
        Me.IPI.Controls.Add(Me.IPITipoCalc)
        Me.IPI.Controls.Add(Me.Label138)
        Me.IPI.Controls.Add(Me.Label137)
        Me.IPI.Controls.Add(Me.IPISelo)
        Me.IPI.Controls.Add(Me.Label136)
        Me.IPI.Controls.Add(Me.IPICNPJ)
        Me.IPI.Controls.Add(Me.Label135)
        Me.IPI.Controls.Add(Me.IPICodEnq)
        Me.IPI.Controls.Add(Me.Label134)
        Me.IPI.Controls.Add(Me.IPIClasseEnq)
        Me.IPI.Controls.Add(Me.Label133)
        Me.IPI.Controls.Add(Me.IPISitTrib)
        Me.IPI.Location = New System.Drawing.Point(4, 22)
        Me.IPI.Name = "IPI"
        Me.IPI.Padding = New System.Windows.Forms.Padding(3)
        Me.IPI.Size = New System.Drawing.Size(1106, 266)
        Me.IPI.TabIndex = 1
        Me.IPI.Text = "IPI"
        '
        'Label232
        '
        Me.Label232.AutoSize = True
        Me.Label232.ForeColor = System.Drawing.Color.Blue
        Me.Label232.Location = New System.Drawing.Point(352, 125)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(87, 13)
        Me.Label232.TabIndex = 65
        Me.Label232.Text = "Vr. IPI Devolvido"
        '
        'Label231
        '
        Me.Label231.AutoSize = True
        Me.Label231.ForeColor = System.Drawing.Color.Blue
        Me.Label231.Location = New System.Drawing.Point(352, 102)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(82, 13)
        Me.Label231.TabIndex = 64
        Me.Label231.Text = "% IPI Devolvido"
        '
        'TxtVrIPIDevolvido
        '
        Me.TxtVrIPIDevolvido.Location = New System.Drawing.Point(450, 118)
        Me.TxtVrIPIDevolvido.Name = "TxtVrIPIDevolvido"
        Me.TxtVrIPIDevolvido.Size = New System.Drawing.Size(142, 20)
        Me.TxtVrIPIDevolvido.TabIndex = 63
        Me.TxtVrIPIDevolvido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPercIPIDevolvido
        '
        Me.TxtPercIPIDevolvido.Location = New System.Drawing.Point(450, 94)
        Me.TxtPercIPIDevolvido.Name = "TxtPercIPIDevolvido"
        Me.TxtPercIPIDevolvido.Size = New System.Drawing.Size(142, 20)
        Me.TxtPercIPIDevolvido.TabIndex = 62
        Me.TxtPercIPIDevolvido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button24
        '
        Me.Button24.Image = CType(resources.GetObject("Button24.Image"), System.Drawing.Image)
        Me.Button24.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button24.Location = New System.Drawing.Point(93, 211)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(75, 49)
        Me.Button24.TabIndex = 9
        Me.Button24.Text = "Atualizar"
        Me.Button24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Image = CType(resources.GetObject("Button25.Image"), System.Drawing.Image)
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button25.Location = New System.Drawing.Point(12, 211)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(75, 49)
        Me.Button25.TabIndex = 8
        Me.Button25.Text = "Recalcular "
        Me.Button25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.ForeColor = System.Drawing.Color.Blue
        Me.Label172.Location = New System.Drawing.Point(11, 170)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(36, 13)
        Me.Label172.TabIndex = 61
        Me.Label172.Text = "Vr. IPI"
        '
        'TxtValorIPI
        '
        Me.TxtValorIPI.Location = New System.Drawing.Point(148, 163)
        Me.TxtValorIPI.Name = "TxtValorIPI"
        Me.TxtValorIPI.Size = New System.Drawing.Size(142, 20)
        Me.TxtValorIPI.TabIndex = 7
        Me.TxtValorIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.ForeColor = System.Drawing.Color.Blue
        Me.Label171.Location = New System.Drawing.Point(11, 147)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(31, 13)
        Me.Label171.TabIndex = 60
        Me.Label171.Text = "% IPI"
        '
        'TxtIPI
        '
        Me.TxtIPI.Location = New System.Drawing.Point(148, 140)
        Me.TxtIPI.Name = "TxtIPI"
        Me.TxtIPI.Size = New System.Drawing.Size(142, 20)
        Me.TxtIPI.TabIndex = 6
        Me.TxtIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.ForeColor = System.Drawing.Color.Blue
        Me.Label170.Location = New System.Drawing.Point(11, 125)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(47, 13)
        Me.Label170.TabIndex = 59
        Me.Label170.Text = "Base IPI"
        '
        'TxtBaseIPI
        '
        Me.TxtBaseIPI.Location = New System.Drawing.Point(148, 118)
        Me.TxtBaseIPI.Name = "TxtBaseIPI"
        Me.TxtBaseIPI.Size = New System.Drawing.Size(142, 20)
        Me.TxtBaseIPI.TabIndex = 5
        Me.TxtBaseIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(11, 59)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(44, 13)
        Me.Label79.TabIndex = 54
        Me.Label79.Text = "EX TIPI"
        '
        'ItemEXIPI
        '
        Me.ItemEXIPI.Location = New System.Drawing.Point(148, 52)
        Me.ItemEXIPI.Name = "ItemEXIPI"
        Me.ItemEXIPI.Size = New System.Drawing.Size(142, 20)
        Me.ItemEXIPI.TabIndex = 3
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(821, 121)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(62, 13)
        Me.Label142.TabIndex = 20
        Me.Label142.Text = "Valor do IPI"
        Me.Label142.Visible = False
        '
        'IPIValor
        '
        Me.IPIValor.Location = New System.Drawing.Point(958, 118)
        Me.IPIValor.Name = "IPIValor"
        Me.IPIValor.Size = New System.Drawing.Size(142, 20)
        Me.IPIValor.TabIndex = 19
        Me.IPIValor.Visible = False
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(818, 81)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(93, 13)
        Me.Label141.TabIndex = 18
        Me.Label141.Text = "Valor Por Unidade"
        Me.Label141.Visible = False
        '
        'IPIValorUn
        '
        Me.IPIValorUn.Location = New System.Drawing.Point(958, 74)
        Me.IPIValorUn.Name = "IPIValorUn"
        Me.IPIValorUn.Size = New System.Drawing.Size(142, 20)
        Me.IPIValorUn.TabIndex = 17
        Me.IPIValorUn.Visible = False
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(818, 59)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(116, 13)
        Me.Label140.TabIndex = 16
        Me.Label140.Text = "Qtde. Total UN Padrão"
        Me.Label140.Visible = False
        '
        'IPIQtePadrão
        '
        Me.IPIQtePadrão.Location = New System.Drawing.Point(957, 52)
        Me.IPIQtePadrão.Name = "IPIQtePadrão"
        Me.IPIQtePadrão.Size = New System.Drawing.Size(142, 20)
        Me.IPIQtePadrão.TabIndex = 15
        Me.IPIQtePadrão.Visible = False
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(821, 102)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(45, 13)
        Me.Label139.TabIndex = 14
        Me.Label139.Text = "Aliquota"
        Me.Label139.Visible = False
        '
        'IPIAliq
        '
        Me.IPIAliq.Location = New System.Drawing.Point(958, 95)
        Me.IPIAliq.Name = "IPIAliq"
        Me.IPIAliq.Size = New System.Drawing.Size(142, 20)
        Me.IPIAliq.TabIndex = 13
        Me.IPIAliq.Visible = False
        '
        'IPITipoCalc
        '
        Me.IPITipoCalc.FormattingEnabled = True
        Me.IPITipoCalc.Location = New System.Drawing.Point(148, 94)
        Me.IPITipoCalc.Name = "IPITipoCalc"
        Me.IPITipoCalc.Size = New System.Drawing.Size(142, 21)
        Me.IPITipoCalc.TabIndex = 4
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.ForeColor = System.Drawing.Color.Blue
        Me.Label138.Location = New System.Drawing.Point(9, 102)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(81, 13)
        Me.Label138.TabIndex = 11
        Me.Label138.Text = "Tipo de Cálculo"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(818, 36)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(136, 13)
        Me.Label137.TabIndex = 9
        Me.Label137.Text = "Código do Selo de Controle"
        Me.Label137.Visible = False
        '
        'IPISelo
        '
        Me.IPISelo.Location = New System.Drawing.Point(957, 29)
        Me.IPISelo.Name = "IPISelo"
        Me.IPISelo.Size = New System.Drawing.Size(142, 20)
        Me.IPISelo.TabIndex = 8
        Me.IPISelo.Visible = False
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(818, 14)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(92, 13)
        Me.Label136.TabIndex = 7
        Me.Label136.Text = "CNPJ do Produtor"
        Me.Label136.Visible = False
        '
        'IPICNPJ
        '
        Me.IPICNPJ.Location = New System.Drawing.Point(957, 7)
        Me.IPICNPJ.Name = "IPICNPJ"
        Me.IPICNPJ.Size = New System.Drawing.Size(142, 20)
        Me.IPICNPJ.TabIndex = 6
        Me.IPICNPJ.Visible = False
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.ForeColor = System.Drawing.Color.Blue
        Me.Label135.Location = New System.Drawing.Point(313, 36)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(133, 13)
        Me.Label135.TabIndex = 5
        Me.Label135.Text = "Código de Enquadramento"
        '
        'IPICodEnq
        '
        Me.IPICodEnq.Location = New System.Drawing.Point(450, 29)
        Me.IPICodEnq.Name = "IPICodEnq"
        Me.IPICodEnq.Size = New System.Drawing.Size(142, 20)
        Me.IPICodEnq.TabIndex = 2
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.ForeColor = System.Drawing.Color.Blue
        Me.Label134.Location = New System.Drawing.Point(11, 36)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(131, 13)
        Me.Label134.TabIndex = 3
        Me.Label134.Text = "Classe de Enquadramento"
        '
        'IPIClasseEnq
        '
        Me.IPIClasseEnq.Location = New System.Drawing.Point(148, 29)
        Me.IPIClasseEnq.Name = "IPIClasseEnq"
        Me.IPIClasseEnq.Size = New System.Drawing.Size(142, 20)
        Me.IPIClasseEnq.TabIndex = 1
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.ForeColor = System.Drawing.Color.Blue
        Me.Label133.Location = New System.Drawing.Point(11, 14)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(96, 13)
        Me.Label133.TabIndex = 1
        Me.Label133.Text = "Situação Tributária"
        '
        'IPISitTrib
        '
        Me.IPISitTrib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IPISitTrib.FormattingEnabled = True
        Me.IPISitTrib.Location = New System.Drawing.Point(148, 6)
        Me.IPISitTrib.Name = "IPISitTrib"
        Me.IPISitTrib.Size = New System.Drawing.Size(444, 21)
        Me.IPISitTrib.TabIndex = 0
        '
        'PIS
        '
        Me.PIS.BackColor = System.Drawing.Color.Silver
        Me.PIS.Controls.Add(Me.Button26)
        Me.PIS.Controls.Add(Me.Button27)
        Me.PIS.Controls.Add(Me.Label131)
        Me.PIS.Controls.Add(Me.PISBaseCalc)
        Me.PIS.Controls.Add(Me.Label117)
        Me.PIS.Controls.Add(Me.PISSTAliq)
        Me.PIS.Controls.Add(Me.Label118)
        Me.PIS.Controls.Add(Me.PISSTValor)
        Me.PIS.Controls.Add(Me.Label119)
        Me.PIS.Controls.Add(Me.PISSTQtde)
        Me.PIS.Controls.Add(Me.Label120)
        Me.PIS.Controls.Add(Me.PISSTAliqVr)
        Me.PIS.Controls.Add(Me.Label121)
        Me.PIS.Controls.Add(Me.PISSTBase)
        Me.PIS.Controls.Add(Me.Label122)
        Me.PIS.Controls.Add(Me.PISSTTipoCalc)
        Me.PIS.Controls.Add(Me.Label123)
        Me.PIS.Controls.Add(Me.Label124)
        Me.PIS.Controls.Add(Me.Label125)
        Me.PIS.Controls.Add(Me.PISValor)
        Me.PIS.Controls.Add(Me.Label126)
        Me.PIS.Controls.Add(Me.PISQtde)
        Me.PIS.Controls.Add(Me.Label127)
        Me.PIS.Controls.Add(Me.PISAliqVr)
        Me.PIS.Controls.Add(Me.Label128)
        Me.PIS.Controls.Add(Me.PISAliq)
        Me.PIS.Controls.Add(Me.Label129)
        Me.PIS.Controls.Add(Me.PISTipoCalc)
        Me.PIS.Controls.Add(Me.Label130)
        Me.PIS.Controls.Add(Me.PisSitTrib)
        Me.PIS.Location = New System.Drawing.Point(4, 22)
        Me.PIS.Name = "PIS"
        Me.PIS.Size = New System.Drawing.Size(1106, 266)
        Me.PIS.TabIndex = 2
        Me.PIS.Text = "PIS"
        '
        'Button26
        '
        Me.Button26.Image = CType(resources.GetObject("Button26.Image"), System.Drawing.Image)
        Me.Button26.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button26.Location = New System.Drawing.Point(93, 214)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(75, 49)
        Me.Button26.TabIndex = 57
        Me.Button26.Text = "Atualizar"
        Me.Button26.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Image = CType(resources.GetObject("Button27.Image"), System.Drawing.Image)
        Me.Button27.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button27.Location = New System.Drawing.Point(12, 214)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(75, 49)
        Me.Button27.TabIndex = 56
        Me.Button27.Text = "Recalcular "
        Me.Button27.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.ForeColor = System.Drawing.Color.Blue
        Me.Label131.Location = New System.Drawing.Point(11, 74)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(83, 13)
        Me.Label131.TabIndex = 55
        Me.Label131.Text = "Base de cálculo"
        '
        'PISBaseCalc
        '
        Me.PISBaseCalc.Location = New System.Drawing.Point(110, 67)
        Me.PISBaseCalc.Name = "PISBaseCalc"
        Me.PISBaseCalc.Size = New System.Drawing.Size(124, 20)
        Me.PISBaseCalc.TabIndex = 31
        Me.PISBaseCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(447, 78)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(56, 13)
        Me.Label117.TabIndex = 53
        Me.Label117.Text = "Aliquota %"
        Me.Label117.Visible = False
        '
        'PISSTAliq
        '
        Me.PISSTAliq.Location = New System.Drawing.Point(547, 71)
        Me.PISSTAliq.Name = "PISSTAliq"
        Me.PISSTAliq.Size = New System.Drawing.Size(124, 20)
        Me.PISSTAliq.TabIndex = 52
        Me.PISSTAliq.Visible = False
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(447, 145)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(68, 13)
        Me.Label118.TabIndex = 51
        Me.Label118.Text = "Valor PIS ST"
        Me.Label118.Visible = False
        '
        'PISSTValor
        '
        Me.PISSTValor.Location = New System.Drawing.Point(547, 138)
        Me.PISSTValor.Name = "PISSTValor"
        Me.PISSTValor.Size = New System.Drawing.Size(124, 20)
        Me.PISSTValor.TabIndex = 50
        Me.PISSTValor.Visible = False
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(448, 123)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(74, 13)
        Me.Label119.TabIndex = 49
        Me.Label119.Text = "Qtde. vendida"
        Me.Label119.Visible = False
        '
        'PISSTQtde
        '
        Me.PISSTQtde.Location = New System.Drawing.Point(547, 115)
        Me.PISSTQtde.Name = "PISSTQtde"
        Me.PISSTQtde.Size = New System.Drawing.Size(124, 20)
        Me.PISSTQtde.TabIndex = 48
        Me.PISSTQtde.Visible = False
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(448, 100)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(62, 13)
        Me.Label120.TabIndex = 47
        Me.Label120.Text = "Aliquota R$"
        Me.Label120.Visible = False
        '
        'PISSTAliqVr
        '
        Me.PISSTAliqVr.Location = New System.Drawing.Point(547, 93)
        Me.PISSTAliqVr.Name = "PISSTAliqVr"
        Me.PISSTAliqVr.Size = New System.Drawing.Size(124, 20)
        Me.PISSTAliqVr.TabIndex = 46
        Me.PISSTAliqVr.Visible = False
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(447, 57)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(83, 13)
        Me.Label121.TabIndex = 45
        Me.Label121.Text = "Base de cálculo"
        Me.Label121.Visible = False
        '
        'PISSTBase
        '
        Me.PISSTBase.Location = New System.Drawing.Point(546, 50)
        Me.PISSTBase.Name = "PISSTBase"
        Me.PISSTBase.Size = New System.Drawing.Size(124, 20)
        Me.PISSTBase.TabIndex = 44
        Me.PISSTBase.Visible = False
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(446, 35)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(81, 13)
        Me.Label122.TabIndex = 43
        Me.Label122.Text = "Tipo de Cálculo"
        Me.Label122.Visible = False
        '
        'PISSTTipoCalc
        '
        Me.PISSTTipoCalc.FormattingEnabled = True
        Me.PISSTTipoCalc.Location = New System.Drawing.Point(546, 27)
        Me.PISSTTipoCalc.Name = "PISSTTipoCalc"
        Me.PISSTTipoCalc.Size = New System.Drawing.Size(212, 21)
        Me.PISSTTipoCalc.TabIndex = 42
        Me.PISSTTipoCalc.Visible = False
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(544, 6)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(41, 13)
        Me.Label123.TabIndex = 41
        Me.Label123.Text = "PIS ST"
        Me.Label123.Visible = False
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.ForeColor = System.Drawing.Color.Red
        Me.Label124.Location = New System.Drawing.Point(107, 6)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(24, 13)
        Me.Label124.TabIndex = 40
        Me.Label124.Text = "PIS"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.ForeColor = System.Drawing.Color.Blue
        Me.Label125.Location = New System.Drawing.Point(11, 118)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(51, 13)
        Me.Label125.TabIndex = 39
        Me.Label125.Text = "Valor PIS"
        '
        'PISValor
        '
        Me.PISValor.Location = New System.Drawing.Point(110, 111)
        Me.PISValor.Name = "PISValor"
        Me.PISValor.Size = New System.Drawing.Size(124, 20)
        Me.PISValor.TabIndex = 33
        Me.PISValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.ForeColor = System.Drawing.Color.Blue
        Me.Label126.Location = New System.Drawing.Point(448, 172)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(74, 13)
        Me.Label126.TabIndex = 37
        Me.Label126.Text = "Qtde. vendida"
        Me.Label126.Visible = False
        '
        'PISQtde
        '
        Me.PISQtde.Location = New System.Drawing.Point(547, 164)
        Me.PISQtde.Name = "PISQtde"
        Me.PISQtde.Size = New System.Drawing.Size(124, 20)
        Me.PISQtde.TabIndex = 36
        Me.PISQtde.Visible = False
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.ForeColor = System.Drawing.Color.Blue
        Me.Label127.Location = New System.Drawing.Point(448, 197)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(62, 13)
        Me.Label127.TabIndex = 35
        Me.Label127.Text = "Aliquota R$"
        Me.Label127.Visible = False
        '
        'PISAliqVr
        '
        Me.PISAliqVr.Location = New System.Drawing.Point(547, 190)
        Me.PISAliqVr.Name = "PISAliqVr"
        Me.PISAliqVr.Size = New System.Drawing.Size(124, 20)
        Me.PISAliqVr.TabIndex = 34
        Me.PISAliqVr.Visible = False
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.ForeColor = System.Drawing.Color.Blue
        Me.Label128.Location = New System.Drawing.Point(11, 96)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(56, 13)
        Me.Label128.TabIndex = 33
        Me.Label128.Text = "Aliquota %"
        '
        'PISAliq
        '
        Me.PISAliq.Location = New System.Drawing.Point(110, 89)
        Me.PISAliq.Name = "PISAliq"
        Me.PISAliq.Size = New System.Drawing.Size(124, 20)
        Me.PISAliq.TabIndex = 32
        Me.PISAliq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.ForeColor = System.Drawing.Color.Blue
        Me.Label129.Location = New System.Drawing.Point(11, 52)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(81, 13)
        Me.Label129.TabIndex = 31
        Me.Label129.Text = "Tipo de Cálculo"
        '
        'PISTipoCalc
        '
        Me.PISTipoCalc.FormattingEnabled = True
        Me.PISTipoCalc.Location = New System.Drawing.Point(110, 44)
        Me.PISTipoCalc.Name = "PISTipoCalc"
        Me.PISTipoCalc.Size = New System.Drawing.Size(212, 21)
        Me.PISTipoCalc.TabIndex = 30
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.ForeColor = System.Drawing.Color.Blue
        Me.Label130.Location = New System.Drawing.Point(9, 30)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(96, 13)
        Me.Label130.TabIndex = 29
        Me.Label130.Text = "Situação Tributária"
        '
        'PisSitTrib
        '
        Me.PisSitTrib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PisSitTrib.FormattingEnabled = True
        Me.PisSitTrib.Location = New System.Drawing.Point(110, 22)
        Me.PisSitTrib.Name = "PisSitTrib"
        Me.PisSitTrib.Size = New System.Drawing.Size(309, 21)
        Me.PisSitTrib.TabIndex = 29
        '
        'COFINS
        '
        Me.COFINS.BackColor = System.Drawing.Color.Silver
        Me.COFINS.Controls.Add(Me.Button28)
        Me.COFINS.Controls.Add(Me.Button29)
        Me.COFINS.Controls.Add(Me.Label132)
        Me.COFINS.Controls.Add(Me.CofinsBaseCalc)
        Me.COFINS.Controls.Add(Me.Label112)
        Me.COFINS.Controls.Add(Me.CofinsSTAliq)
        Me.COFINS.Controls.Add(Me.Label107)
        Me.COFINS.Controls.Add(Me.CofinsSTValor)
        Me.COFINS.Controls.Add(Me.Label108)
        Me.COFINS.Controls.Add(Me.CofinsSTQtd)
        Me.COFINS.Controls.Add(Me.Label109)
        Me.COFINS.Controls.Add(Me.CofinsSTAliqVr)
        Me.COFINS.Controls.Add(Me.Label110)
        Me.COFINS.Controls.Add(Me.CofinsSTBase)
        Me.COFINS.Controls.Add(Me.Label111)
        Me.COFINS.Controls.Add(Me.CofinsSTTipoCalc)
        Me.COFINS.Controls.Add(Me.Label106)
        Me.COFINS.Controls.Add(Me.Label105)
    End Sub

End Class
