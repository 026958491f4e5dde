Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        '
        'DVCodNumérico
        '
        Me.DVCodNumérico.Location = New System.Drawing.Point(1081, 29)
        Me.DVCodNumérico.Name = "DVCodNumérico"
        Me.DVCodNumérico.Size = New System.Drawing.Size(27, 20)
        Me.DVCodNumérico.TabIndex = 82
        '
        'CheckCódNumérico
        '
        Me.CheckCódNumérico.AutoSize = True
        Me.CheckCódNumérico.ForeColor = System.Drawing.Color.Blue
        Me.CheckCódNumérico.Location = New System.Drawing.Point(928, 10)
        Me.CheckCódNumérico.Name = "CheckCódNumérico"
        Me.CheckCódNumérico.Size = New System.Drawing.Size(148, 17)
        Me.CheckCódNumérico.TabIndex = 81
        Me.CheckCódNumérico.Text = "Informar Código Numérico"
        Me.CheckCódNumérico.UseVisualStyleBackColor = True
        '
        'CódigoNumérico
        '
        Me.CódigoNumérico.Location = New System.Drawing.Point(928, 29)
        Me.CódigoNumérico.Name = "CódigoNumérico"
        Me.CódigoNumérico.Size = New System.Drawing.Size(143, 20)
        Me.CódigoNumérico.TabIndex = 79
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(853, 14)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(31, 13)
        Me.Label56.TabIndex = 78
        Me.Label56.Text = "Série"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(773, 14)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(42, 13)
        Me.Label55.TabIndex = 77
        Me.Label55.Text = "Modelo"
        '
        'série
        '
        Me.série.Location = New System.Drawing.Point(857, 29)
        Me.série.Name = "série"
        Me.série.Size = New System.Drawing.Size(62, 20)
        Me.série.TabIndex = 76
        '
        'Modêlo
        '
        Me.Modêlo.Location = New System.Drawing.Point(776, 30)
        Me.Modêlo.Name = "Modêlo"
        Me.Modêlo.Size = New System.Drawing.Size(64, 20)
        Me.Modêlo.TabIndex = 75
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(5, 97)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(92, 13)
        Me.Label54.TabIndex = 74
        Me.Label54.Text = "Forma de emissão"
        '
        'FormaDaEmissão
        '
        Me.FormaDaEmissão.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormaDaEmissão.FormattingEnabled = True
        Me.FormaDaEmissão.Location = New System.Drawing.Point(8, 115)
        Me.FormaDaEmissão.Name = "FormaDaEmissão"
        Me.FormaDaEmissão.Size = New System.Drawing.Size(189, 21)
        Me.FormaDaEmissão.TabIndex = 73
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(5, 56)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(108, 13)
        Me.Label53.TabIndex = 68
        Me.Label53.Text = "Forma de Pagamento"
        '
        'TipoDanfe
        '
        Me.TipoDanfe.AutoSize = True
        Me.TipoDanfe.ForeColor = System.Drawing.Color.Blue
        Me.TipoDanfe.Location = New System.Drawing.Point(5, 13)
        Me.TipoDanfe.Name = "TipoDanfe"
        Me.TipoDanfe.Size = New System.Drawing.Size(126, 13)
        Me.TipoDanfe.TabIndex = 70
        Me.TipoDanfe.Text = "Tipo Impressão do Danfe"
        '
        'FormaDePagamento
        '
        Me.FormaDePagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormaDePagamento.FormattingEnabled = True
        Me.FormaDePagamento.Location = New System.Drawing.Point(8, 71)
        Me.FormaDePagamento.Name = "FormaDePagamento"
        Me.FormaDePagamento.Size = New System.Drawing.Size(189, 21)
        Me.FormaDePagamento.TabIndex = 67
        '
        'TipoImpressão
        '
        Me.TipoImpressão.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TipoImpressão.FormattingEnabled = True
        Me.TipoImpressão.Location = New System.Drawing.Point(8, 28)
        Me.TipoImpressão.Name = "TipoImpressão"
        Me.TipoImpressão.Size = New System.Drawing.Size(189, 21)
        Me.TipoImpressão.TabIndex = 69
        '
        'Emitente
        '
        Me.Emitente.BackColor = System.Drawing.Color.DarkGray
        Me.Emitente.Controls.Add(Me.EmitenteFone)
        Me.Emitente.Controls.Add(Me.Label167)
        Me.Emitente.Controls.Add(Me.EmitenteComplemento)
        Me.Emitente.Controls.Add(Me.Label155)
        Me.Emitente.Controls.Add(Me.EmitenteNúmero)
        Me.Emitente.Controls.Add(Me.Label154)
        Me.Emitente.Controls.Add(Me.EmitenteIBGE)
        Me.Emitente.Controls.Add(Me.Label153)
        Me.Emitente.Controls.Add(Me.EmitenteCep)
        Me.Emitente.Controls.Add(Me.Label152)
        Me.Emitente.Controls.Add(Me.EmitenteEstado)
        Me.Emitente.Controls.Add(Me.Label151)
        Me.Emitente.Controls.Add(Me.EmitenteCidade)
        Me.Emitente.Controls.Add(Me.Label150)
        Me.Emitente.Controls.Add(Me.EmitenteBairro)
        Me.Emitente.Controls.Add(Me.Label149)
        Me.Emitente.Controls.Add(Me.EmitenteEndereço)
        Me.Emitente.Controls.Add(Me.Label148)
        Me.Emitente.Controls.Add(Me.EmitenteIE)
        Me.Emitente.Controls.Add(Me.Label147)
        Me.Emitente.Controls.Add(Me.EmitenteCNPJ)
        Me.Emitente.Controls.Add(Me.Label146)
        Me.Emitente.Controls.Add(Me.EmitenteRazão)
        Me.Emitente.Controls.Add(Me.Label145)
        Me.Emitente.Location = New System.Drawing.Point(4, 22)
        Me.Emitente.Name = "Emitente"
        Me.Emitente.Size = New System.Drawing.Size(1122, 305)
        Me.Emitente.TabIndex = 7
        Me.Emitente.Text = "Emitente"
        Me.Emitente.ToolTipText = "Emitente"
        '
        'EmitenteFone
        '
        Me.EmitenteFone.Location = New System.Drawing.Point(390, 103)
        Me.EmitenteFone.Name = "EmitenteFone"
        Me.EmitenteFone.Size = New System.Drawing.Size(125, 20)
        Me.EmitenteFone.TabIndex = 23
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(387, 87)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(49, 13)
        Me.Label167.TabIndex = 22
        Me.Label167.Text = "Telefone"
        '
        'EmitenteComplemento
        '
        Me.EmitenteComplemento.Location = New System.Drawing.Point(613, 63)
        Me.EmitenteComplemento.Name = "EmitenteComplemento"
        Me.EmitenteComplemento.Size = New System.Drawing.Size(208, 20)
        Me.EmitenteComplemento.TabIndex = 21
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(610, 47)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(71, 13)
        Me.Label155.TabIndex = 20
        Me.Label155.Text = "Complemento"
        '
        'EmitenteNúmero
        '
        Me.EmitenteNúmero.Location = New System.Drawing.Point(391, 63)
        Me.EmitenteNúmero.Name = "EmitenteNúmero"
        Me.EmitenteNúmero.Size = New System.Drawing.Size(48, 20)
        Me.EmitenteNúmero.TabIndex = 19
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(388, 48)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(44, 13)
        Me.Label154.TabIndex = 18
        Me.Label154.Text = "Número"
        '
        'EmitenteIBGE
        '
        Me.EmitenteIBGE.Location = New System.Drawing.Point(301, 103)
        Me.EmitenteIBGE.Name = "EmitenteIBGE"
        Me.EmitenteIBGE.Size = New System.Drawing.Size(83, 20)
        Me.EmitenteIBGE.TabIndex = 17
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(298, 87)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(32, 13)
        Me.Label153.TabIndex = 16
        Me.Label153.Text = "IBGE"
        '
        'EmitenteCep
        '
        Me.EmitenteCep.Location = New System.Drawing.Point(226, 103)
        Me.EmitenteCep.Name = "EmitenteCep"
        Me.EmitenteCep.Size = New System.Drawing.Size(69, 20)
        Me.EmitenteCep.TabIndex = 15
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(223, 87)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(26, 13)
        Me.Label152.TabIndex = 14
        Me.Label152.Text = "Cep"
        '
        'EmitenteEstado
        '
        Me.EmitenteEstado.Location = New System.Drawing.Point(183, 103)
        Me.EmitenteEstado.Name = "EmitenteEstado"
        Me.EmitenteEstado.Size = New System.Drawing.Size(37, 20)
        Me.EmitenteEstado.TabIndex = 13
        Me.EmitenteEstado.Text = " "
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(182, 87)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(40, 13)
        Me.Label151.TabIndex = 12
        Me.Label151.Text = "Estado"
        '
        'EmitenteCidade
        '
        Me.EmitenteCidade.Location = New System.Drawing.Point(18, 103)
        Me.EmitenteCidade.Name = "EmitenteCidade"
        Me.EmitenteCidade.Size = New System.Drawing.Size(161, 20)
        Me.EmitenteCidade.TabIndex = 11
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(15, 87)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(40, 13)
        Me.Label150.TabIndex = 10
        Me.Label150.Text = "Cidade"
        '
        'EmitenteBairro
        '
        Me.EmitenteBairro.Location = New System.Drawing.Point(445, 63)
        Me.EmitenteBairro.Name = "EmitenteBairro"
        Me.EmitenteBairro.Size = New System.Drawing.Size(162, 20)
        Me.EmitenteBairro.TabIndex = 9
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(442, 47)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(34, 13)
        Me.Label149.TabIndex = 8
        Me.Label149.Text = "Bairro"
        '
        'EmitenteEndereço
        '
        Me.EmitenteEndereço.Location = New System.Drawing.Point(18, 63)
        Me.EmitenteEndereço.Name = "EmitenteEndereço"
        Me.EmitenteEndereço.Size = New System.Drawing.Size(366, 20)
        Me.EmitenteEndereço.TabIndex = 7
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(15, 47)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(53, 13)
        Me.Label148.TabIndex = 6
        Me.Label148.Text = "Endereço"
        '
        'EmitenteIE
        '
        Me.EmitenteIE.Location = New System.Drawing.Point(613, 24)
        Me.EmitenteIE.Name = "EmitenteIE"
        Me.EmitenteIE.Size = New System.Drawing.Size(208, 20)
        Me.EmitenteIE.TabIndex = 5
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(610, 9)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(94, 13)
        Me.Label147.TabIndex = 4
        Me.Label147.Text = "Inscrição Estadual"
        '
        'EmitenteCNPJ
        '
        Me.EmitenteCNPJ.Location = New System.Drawing.Point(391, 25)
        Me.EmitenteCNPJ.Name = "EmitenteCNPJ"
        Me.EmitenteCNPJ.Size = New System.Drawing.Size(216, 20)
        Me.EmitenteCNPJ.TabIndex = 3
        Me.EmitenteCNPJ.Text = " "
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(388, 9)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(46, 13)
        Me.Label146.TabIndex = 2
        Me.Label146.Text = "C.N.P.J."
        '
        'EmitenteRazão
        '
        Me.EmitenteRazão.Location = New System.Drawing.Point(18, 25)
        Me.EmitenteRazão.Name = "EmitenteRazão"
        Me.EmitenteRazão.Size = New System.Drawing.Size(366, 20)
        Me.EmitenteRazão.TabIndex = 1
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(15, 9)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(70, 13)
        Me.Label145.TabIndex = 0
        Me.Label145.Text = "Razão Social"
        '
        'Destinatário
        '
        Me.Destinatário.BackColor = System.Drawing.Color.Transparent
        Me.Destinatário.Controls.Add(Me.Button20)
        Me.Destinatário.Controls.Add(Me.GroupEndereçoEntrega)
        Me.Destinatário.Controls.Add(Me.GroupEndereço)
        Me.Destinatário.Controls.Add(Me.Label61)
        Me.Destinatário.Controls.Add(Me.Label60)
        Me.Destinatário.Controls.Add(Me.Label59)
        Me.Destinatário.Controls.Add(Me.DestinatárioEmail)
        Me.Destinatário.Controls.Add(Me.DestinatárioSuframa)
        Me.Destinatário.Controls.Add(Me.Label58)
        Me.Destinatário.Controls.Add(Me.DestinatárioIsentoIcms)
        Me.Destinatário.Controls.Add(Me.DestinatárioIE)
        Me.Destinatário.Controls.Add(Me.DestinatárioNumDoc)
        Me.Destinatário.Controls.Add(Me.DestinatárioTipoDoc)
        Me.Destinatário.Location = New System.Drawing.Point(4, 22)
        Me.Destinatário.Name = "Destinatário"
        Me.Destinatário.Size = New System.Drawing.Size(1122, 305)
        Me.Destinatário.TabIndex = 2
        Me.Destinatário.Text = "Destinatário"
        Me.Destinatário.ToolTipText = "Destinatário"
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.Gray
        Me.Button20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button20.Image = CType(resources.GetObject("Button20.Image"), System.Drawing.Image)
        Me.Button20.Location = New System.Drawing.Point(1054, 6)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(49, 34)
        Me.Button20.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.Button20, "Atualizar Para o Cadastro do Cliente")
        Me.Button20.UseVisualStyleBackColor = False
        '
        'GroupEndereçoEntrega
        '
        Me.GroupEndereçoEntrega.Controls.Add(Me.Button11)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label198)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioIBGEEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label199)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioTelefoneEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label200)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioEstadoEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label201)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioCidadeEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label202)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioCepEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label203)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioBairroEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label204)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioComplementoEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label205)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioNúmeroEntrega)
        Me.GroupEndereçoEntrega.Controls.Add(Me.Label206)
        Me.GroupEndereçoEntrega.Controls.Add(Me.DestinatárioRuaEntrega)
        Me.GroupEndereçoEntrega.Location = New System.Drawing.Point(7, 130)
        Me.GroupEndereçoEntrega.Name = "GroupEndereçoEntrega"
        Me.GroupEndereçoEntrega.Size = New System.Drawing.Size(1096, 68)
        Me.GroupEndereçoEntrega.TabIndex = 94
        Me.GroupEndereçoEntrega.TabStop = False
        Me.GroupEndereçoEntrega.Text = "Endereço de Entrega "
        '
        'Button11
        '
        Me.Button11.Image = CType(resources.GetObject("Button11.Image"), System.Drawing.Image)
        Me.Button11.Location = New System.Drawing.Point(716, 38)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(22, 23)
        Me.Button11.TabIndex = 93
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.ForeColor = System.Drawing.Color.Blue
        Me.Label198.Location = New System.Drawing.Point(537, 45)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(32, 13)
        Me.Label198.TabIndex = 92
        Me.Label198.Text = "IBGE"
        '
        'DestinatárioIBGEEntrega
        '
        Me.DestinatárioIBGEEntrega.Location = New System.Drawing.Point(614, 38)
        Me.DestinatárioIBGEEntrega.Name = "DestinatárioIBGEEntrega"
        Me.DestinatárioIBGEEntrega.Size = New System.Drawing.Size(96, 20)
        Me.DestinatárioIBGEEntrega.TabIndex = 91
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.ForeColor = System.Drawing.Color.Blue
        Me.Label199.Location = New System.Drawing.Point(921, 45)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(49, 13)
        Me.Label199.TabIndex = 90
        Me.Label199.Text = "Telefone"
        '
        'DestinatárioTelefoneEntrega
        '
        Me.DestinatárioTelefoneEntrega.Location = New System.Drawing.Point(971, 38)
        Me.DestinatárioTelefoneEntrega.Name = "DestinatárioTelefoneEntrega"
        Me.DestinatárioTelefoneEntrega.Size = New System.Drawing.Size(119, 20)
        Me.DestinatárioTelefoneEntrega.TabIndex = 89
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.ForeColor = System.Drawing.Color.Blue
        Me.Label200.Location = New System.Drawing.Point(409, 45)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(40, 13)
        Me.Label200.TabIndex = 88
        Me.Label200.Text = "Estado"
        '
        'DestinatárioEstadoEntrega
        '
        Me.DestinatárioEstadoEntrega.Location = New System.Drawing.Point(453, 38)
        Me.DestinatárioEstadoEntrega.Name = "DestinatárioEstadoEntrega"
        Me.DestinatárioEstadoEntrega.Size = New System.Drawing.Size(78, 20)
        Me.DestinatárioEstadoEntrega.TabIndex = 87
        '
        'Label201
        '
        Me.Label201.AutoSize = True
        Me.Label201.ForeColor = System.Drawing.Color.Blue
        Me.Label201.Location = New System.Drawing.Point(6, 45)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(40, 13)
        Me.Label201.TabIndex = 86
        Me.Label201.Text = "Cidade"
        '
        'DestinatárioCidadeEntrega
        '
        Me.DestinatárioCidadeEntrega.Location = New System.Drawing.Point(50, 38)
        Me.DestinatárioCidadeEntrega.Name = "DestinatárioCidadeEntrega"
        Me.DestinatárioCidadeEntrega.Size = New System.Drawing.Size(355, 20)
        Me.DestinatárioCidadeEntrega.TabIndex = 85
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.ForeColor = System.Drawing.Color.Blue
        Me.Label202.Location = New System.Drawing.Point(926, 19)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(26, 13)
        Me.Label202.TabIndex = 84
        Me.Label202.Text = "Cep"
        '
        'DestinatárioCepEntrega
        '
        Me.DestinatárioCepEntrega.Location = New System.Drawing.Point(971, 12)
        Me.DestinatárioCepEntrega.Name = "DestinatárioCepEntrega"
        Me.DestinatárioCepEntrega.Size = New System.Drawing.Size(119, 20)
        Me.DestinatárioCepEntrega.TabIndex = 83
        Me.DestinatárioCepEntrega.Text = " "
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.ForeColor = System.Drawing.Color.Blue
        Me.Label203.Location = New System.Drawing.Point(752, 19)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(34, 13)
        Me.Label203.TabIndex = 82
        Me.Label203.Text = "Bairro"
        '
        'DestinatárioBairroEntrega
        '
        Me.DestinatárioBairroEntrega.Location = New System.Drawing.Point(792, 12)
        Me.DestinatárioBairroEntrega.Name = "DestinatárioBairroEntrega"
        Me.DestinatárioBairroEntrega.Size = New System.Drawing.Size(124, 20)
        Me.DestinatárioBairroEntrega.TabIndex = 81
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.ForeColor = System.Drawing.Color.Blue
        Me.Label204.Location = New System.Drawing.Point(537, 19)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(71, 13)
        Me.Label204.TabIndex = 80
        Me.Label204.Text = "Complemento"
        '
        'DestinatárioComplementoEntrega
        '
        Me.DestinatárioComplementoEntrega.Location = New System.Drawing.Point(614, 12)
        Me.DestinatárioComplementoEntrega.Name = "DestinatárioComplementoEntrega"
        Me.DestinatárioComplementoEntrega.Size = New System.Drawing.Size(124, 20)
        Me.DestinatárioComplementoEntrega.TabIndex = 79
        '
        'Label205
        '
        Me.Label205.AutoSize = True
        Me.Label205.ForeColor = System.Drawing.Color.Blue
        Me.Label205.Location = New System.Drawing.Point(409, 19)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(44, 13)
        Me.Label205.TabIndex = 78
        Me.Label205.Text = "Número"
        '
        'DestinatárioNúmeroEntrega
        '
        Me.DestinatárioNúmeroEntrega.Location = New System.Drawing.Point(453, 12)
        Me.DestinatárioNúmeroEntrega.Name = "DestinatárioNúmeroEntrega"
        Me.DestinatárioNúmeroEntrega.Size = New System.Drawing.Size(78, 20)
        Me.DestinatárioNúmeroEntrega.TabIndex = 77
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.ForeColor = System.Drawing.Color.Blue
        Me.Label206.Location = New System.Drawing.Point(6, 19)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(27, 13)
        Me.Label206.TabIndex = 76
        Me.Label206.Text = "Rua"
        '
        'DestinatárioRuaEntrega
        '
        Me.DestinatárioRuaEntrega.Location = New System.Drawing.Point(50, 12)
        Me.DestinatárioRuaEntrega.Name = "DestinatárioRuaEntrega"
        Me.DestinatárioRuaEntrega.Size = New System.Drawing.Size(355, 20)
        Me.DestinatárioRuaEntrega.TabIndex = 75
        '
        'GroupEndereço
        '
        Me.GroupEndereço.Controls.Add(Me.Button1)
        Me.GroupEndereço.Controls.Add(Me.IBGELBL)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioIBGE)
        Me.GroupEndereço.Controls.Add(Me.Label70)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioTelefone)
        Me.GroupEndereço.Controls.Add(Me.Label69)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioEstado)
        Me.GroupEndereço.Controls.Add(Me.Label68)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioCidade)
        Me.GroupEndereço.Controls.Add(Me.Label67)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioCep)
        Me.GroupEndereço.Controls.Add(Me.Label66)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioBairro)
        Me.GroupEndereço.Controls.Add(Me.Label65)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioComplemento)
        Me.GroupEndereço.Controls.Add(Me.Label64)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioNúmero)
        Me.GroupEndereço.Controls.Add(Me.Label63)
        Me.GroupEndereço.Controls.Add(Me.DestinatárioRua)
        Me.GroupEndereço.Location = New System.Drawing.Point(7, 56)
        Me.GroupEndereço.Name = "GroupEndereço"
        Me.GroupEndereço.Size = New System.Drawing.Size(1096, 68)
        Me.GroupEndereço.TabIndex = 74
        Me.GroupEndereço.TabStop = False
        Me.GroupEndereço.Text = "Endereço"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(716, 38)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(22, 23)
        Me.Button1.TabIndex = 93
        Me.Button1.UseVisualStyleBackColor = True
        '
        'IBGELBL
        '
        Me.IBGELBL.AutoSize = True
        Me.IBGELBL.ForeColor = System.Drawing.Color.Blue
        Me.IBGELBL.Location = New System.Drawing.Point(537, 45)
        Me.IBGELBL.Name = "IBGELBL"
        Me.IBGELBL.Size = New System.Drawing.Size(32, 13)
        Me.IBGELBL.TabIndex = 92
        Me.IBGELBL.Text = "IBGE"
        '
        'DestinatárioIBGE
        '
        Me.DestinatárioIBGE.Location = New System.Drawing.Point(614, 38)
        Me.DestinatárioIBGE.Name = "DestinatárioIBGE"
        Me.DestinatárioIBGE.Size = New System.Drawing.Size(96, 20)
        Me.DestinatárioIBGE.TabIndex = 91
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(921, 45)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(49, 13)
        Me.Label70.TabIndex = 90
        Me.Label70.Text = "Telefone"
        '
        'DestinatárioTelefone
        '
        Me.DestinatárioTelefone.Location = New System.Drawing.Point(971, 38)
        Me.DestinatárioTelefone.Name = "DestinatárioTelefone"
        Me.DestinatárioTelefone.Size = New System.Drawing.Size(119, 20)
        Me.DestinatárioTelefone.TabIndex = 89
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.ForeColor = System.Drawing.Color.Blue
        Me.Label69.Location = New System.Drawing.Point(409, 45)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(40, 13)
        Me.Label69.TabIndex = 88
        Me.Label69.Text = "Estado"
        '
        'DestinatárioEstado
        '
        Me.DestinatárioEstado.Location = New System.Drawing.Point(453, 38)
        Me.DestinatárioEstado.Name = "DestinatárioEstado"
        Me.DestinatárioEstado.Size = New System.Drawing.Size(78, 20)
        Me.DestinatárioEstado.TabIndex = 87
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(6, 45)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(40, 13)
        Me.Label68.TabIndex = 86
        Me.Label68.Text = "Cidade"
        '
        'DestinatárioCidade
        '
        Me.DestinatárioCidade.Location = New System.Drawing.Point(50, 38)
        Me.DestinatárioCidade.Name = "DestinatárioCidade"
        Me.DestinatárioCidade.Size = New System.Drawing.Size(355, 20)
        Me.DestinatárioCidade.TabIndex = 85
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(926, 19)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(26, 13)
        Me.Label67.TabIndex = 84
        Me.Label67.Text = "Cep"
        '
        'DestinatárioCep
        '
        Me.DestinatárioCep.Location = New System.Drawing.Point(971, 12)
        Me.DestinatárioCep.Name = "DestinatárioCep"
        Me.DestinatárioCep.Size = New System.Drawing.Size(119, 20)
        Me.DestinatárioCep.TabIndex = 83
        Me.DestinatárioCep.Text = " "
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(752, 19)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(34, 13)
        Me.Label66.TabIndex = 82
        Me.Label66.Text = "Bairro"
        '
        'DestinatárioBairro
        '
        Me.DestinatárioBairro.Location = New System.Drawing.Point(792, 12)
        Me.DestinatárioBairro.Name = "DestinatárioBairro"
        Me.DestinatárioBairro.Size = New System.Drawing.Size(124, 20)
        Me.DestinatárioBairro.TabIndex = 81
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(537, 19)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(71, 13)
        Me.Label65.TabIndex = 80
        Me.Label65.Text = "Complemento"
        '
        'DestinatárioComplemento
        '
        Me.DestinatárioComplemento.Location = New System.Drawing.Point(614, 12)
        Me.DestinatárioComplemento.Name = "DestinatárioComplemento"
        Me.DestinatárioComplemento.Size = New System.Drawing.Size(124, 20)
        Me.DestinatárioComplemento.TabIndex = 79
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(409, 19)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(44, 13)
        Me.Label64.TabIndex = 78
        Me.Label64.Text = "Número"
        '
        'DestinatárioNúmero
        '
        Me.DestinatárioNúmero.Location = New System.Drawing.Point(453, 12)
        Me.DestinatárioNúmero.Name = "DestinatárioNúmero"
        Me.DestinatárioNúmero.Size = New System.Drawing.Size(78, 20)
        Me.DestinatárioNúmero.TabIndex = 77
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(6, 19)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(27, 13)
        Me.Label63.TabIndex = 76
        Me.Label63.Text = "Rua"
        '
        'DestinatárioRua
        '
        Me.DestinatárioRua.Location = New System.Drawing.Point(50, 12)
        Me.DestinatárioRua.Name = "DestinatárioRua"
        Me.DestinatárioRua.Size = New System.Drawing.Size(355, 20)
        Me.DestinatárioRua.TabIndex = 75
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(197, 5)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(74, 13)
        Me.Label61.TabIndex = 72
        Me.Label61.Text = "Insc. Estadual"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(4, 3)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(65, 13)
        Me.Label60.TabIndex = 71
        Me.Label60.Text = "Documento:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(555, 3)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(34, 13)
        Me.Label59.TabIndex = 70
        Me.Label59.Text = "e-mail"
        '
        'DestinatárioEmail
        '
        Me.DestinatárioEmail.Location = New System.Drawing.Point(558, 19)
        Me.DestinatárioEmail.Name = "DestinatárioEmail"
        Me.DestinatárioEmail.Size = New System.Drawing.Size(355, 20)
        Me.DestinatárioEmail.TabIndex = 69
        '
        'DestinatárioSuframa
        '
        Me.DestinatárioSuframa.Location = New System.Drawing.Point(336, 20)
        Me.DestinatárioSuframa.Name = "DestinatárioSuframa"
        Me.DestinatárioSuframa.Size = New System.Drawing.Size(105, 20)
        Me.DestinatárioSuframa.TabIndex = 68
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(333, 4)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(46, 13)
        Me.Label58.TabIndex = 67
        Me.Label58.Text = "Suframa"
        '
        'DestinatárioIsentoIcms
        '
        Me.DestinatárioIsentoIcms.AutoSize = True
        Me.DestinatárioIsentoIcms.ForeColor = System.Drawing.Color.Blue
        Me.DestinatárioIsentoIcms.Location = New System.Drawing.Point(451, 23)
        Me.DestinatárioIsentoIcms.Name = "DestinatárioIsentoIcms"
        Me.DestinatárioIsentoIcms.Size = New System.Drawing.Size(101, 17)
        Me.DestinatárioIsentoIcms.TabIndex = 4
        Me.DestinatárioIsentoIcms.Text = "Isento Do ICMS"
        Me.DestinatárioIsentoIcms.UseVisualStyleBackColor = True
        '
        'DestinatárioIE
        '
        Me.DestinatárioIE.Location = New System.Drawing.Point(200, 20)
        Me.DestinatárioIE.Name = "DestinatárioIE"
        Me.DestinatárioIE.Size = New System.Drawing.Size(130, 20)
        Me.DestinatárioIE.TabIndex = 3
        '
        'DestinatárioNumDoc
        '
        Me.DestinatárioNumDoc.Location = New System.Drawing.Point(72, 20)
        Me.DestinatárioNumDoc.Name = "DestinatárioNumDoc"
        Me.DestinatárioNumDoc.Size = New System.Drawing.Size(122, 20)
        Me.DestinatárioNumDoc.TabIndex = 1
        '
        'DestinatárioTipoDoc
        '
        Me.DestinatárioTipoDoc.FormattingEnabled = True
        Me.DestinatárioTipoDoc.Location = New System.Drawing.Point(7, 19)
        Me.DestinatárioTipoDoc.Name = "DestinatárioTipoDoc"
        Me.DestinatárioTipoDoc.Size = New System.Drawing.Size(59, 21)
        Me.DestinatárioTipoDoc.TabIndex = 0
        '
        'Exportação
        '
        Me.Exportação.BackColor = System.Drawing.Color.DarkGray
        Me.Exportação.Location = New System.Drawing.Point(4, 22)
        Me.Exportação.Name = "Exportação"
        Me.Exportação.Size = New System.Drawing.Size(1122, 305)
        Me.Exportação.TabIndex = 3
        Me.Exportação.Text = "Exportação"
        '
        'NotaReferência
        '
        Me.NotaReferência.BackColor = System.Drawing.Color.DarkGray
        Me.NotaReferência.Controls.Add(Me.Button19)
        Me.NotaReferência.Controls.Add(Me.TxtDataRef)
        Me.NotaReferência.Controls.Add(Me.Button12)
        Me.NotaReferência.Controls.Add(Me.Button5)
        Me.NotaReferência.Controls.Add(Me.Button4)
        Me.NotaReferência.Controls.Add(Me.ComboModeloECF)
        Me.NotaReferência.Controls.Add(Me.Label186)
        Me.NotaReferência.Controls.Add(Me.Label185)
        Me.NotaReferência.Controls.Add(Me.txtNúmeroCOO)
        Me.NotaReferência.Controls.Add(Me.Label178)
        Me.NotaReferência.Controls.Add(Me.TxtNúmeroECF)
        Me.NotaReferência.Controls.Add(Me.Button3)
        Me.NotaReferência.Controls.Add(Me.DataGridViewNFeRef)
        Me.NotaReferência.Controls.Add(Me.Label184)
        Me.NotaReferência.Controls.Add(Me.TxtCNPJRef)
        Me.NotaReferência.Controls.Add(Me.Label183)
        Me.NotaReferência.Controls.Add(Me.TxtEstadoRef)
        Me.NotaReferência.Controls.Add(Me.Label182)
        Me.NotaReferência.Controls.Add(Me.Label181)
        Me.NotaReferência.Controls.Add(Me.TxtChaveRef)
        Me.NotaReferência.Controls.Add(Me.Label93)
        Me.NotaReferência.Controls.Add(Me.TxtNúmeroRef)
        Me.NotaReferência.Controls.Add(Me.Label6)
        Me.NotaReferência.Controls.Add(Me.cboTipoNotaRef)
        Me.NotaReferência.Controls.Add(Me.Button2)
        Me.NotaReferência.Location = New System.Drawing.Point(4, 22)
        Me.NotaReferência.Name = "NotaReferência"
        Me.NotaReferência.Padding = New System.Windows.Forms.Padding(3)
        Me.NotaReferência.Size = New System.Drawing.Size(1122, 305)
        Me.NotaReferência.TabIndex = 8
        Me.NotaReferência.Text = "Nota Referência"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(952, 126)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(98, 21)
        Me.Button19.TabIndex = 22
        Me.Button19.Text = "Limpar"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'TxtDataRef
        '
        Me.TxtDataRef.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataRef.Location = New System.Drawing.Point(439, 35)
        Me.TxtDataRef.Name = "TxtDataRef"
        Me.TxtDataRef.Size = New System.Drawing.Size(79, 20)
        Me.TxtDataRef.TabIndex = 2
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(952, 82)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(98, 21)
        Me.Button12.TabIndex = 21
        Me.Button12.Text = "Alterar"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(950, 153)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(100, 21)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "Atualizar"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(952, 103)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(98, 21)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "Excluir"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ComboModeloECF
        '
        Me.ComboModeloECF.AutoCompleteCustomSource.AddRange(New String() {"Entrada", "Saída"})
        Me.ComboModeloECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModeloECF.FormattingEnabled = True
        Me.ComboModeloECF.Items.AddRange(New Object() {"2B", "2C", "2D"})
        Me.ComboModeloECF.Location = New System.Drawing.Point(868, 35)
        Me.ComboModeloECF.Name = "ComboModeloECF"
        Me.ComboModeloECF.Size = New System.Drawing.Size(75, 21)
        Me.ComboModeloECF.Sorted = True
        Me.ComboModeloECF.TabIndex = 7
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(865, 21)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(42, 13)
        Me.Label186.TabIndex = 20
        Me.Label186.Text = "Modelo"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(780, 20)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(70, 13)
        Me.Label185.TabIndex = 18
        Me.Label185.Text = "Número COO"
        '
        'txtNúmeroCOO
        '
        Me.txtNúmeroCOO.Enabled = False
        Me.txtNúmeroCOO.Location = New System.Drawing.Point(783, 36)
        Me.txtNúmeroCOO.MaxLength = 6
        Me.txtNúmeroCOO.Name = "txtNúmeroCOO"
        Me.txtNúmeroCOO.Size = New System.Drawing.Size(79, 20)
        Me.txtNúmeroCOO.TabIndex = 6
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(692, 21)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(67, 13)
        Me.Label178.TabIndex = 16
        Me.Label178.Text = "Número ECF"
        '
        'TxtNúmeroECF
        '
        Me.TxtNúmeroECF.Enabled = False
        Me.TxtNúmeroECF.Location = New System.Drawing.Point(695, 37)
        Me.TxtNúmeroECF.MaxLength = 3
        Me.TxtNúmeroECF.Name = "TxtNúmeroECF"
        Me.TxtNúmeroECF.Size = New System.Drawing.Size(82, 20)
        Me.TxtNúmeroECF.TabIndex = 5
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(952, 61)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(98, 21)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Incluir"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DataGridViewNFeRef
        '
        Me.DataGridViewNFeRef.AllowUserToAddRows = False
        Me.DataGridViewNFeRef.AllowUserToDeleteRows = False
        Me.DataGridViewNFeRef.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewNFeRef.Location = New System.Drawing.Point(12, 61)
        Me.DataGridViewNFeRef.Name = "DataGridViewNFeRef"
        Me.DataGridViewNFeRef.ReadOnly = True
        Me.DataGridViewNFeRef.RowHeadersVisible = False
        Me.DataGridViewNFeRef.Size = New System.Drawing.Size(934, 257)
        Me.DataGridViewNFeRef.TabIndex = 13
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(568, 21)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(34, 13)
        Me.Label184.TabIndex = 12
        Me.Label184.Text = "CNPJ"
        '
        'TxtCNPJRef
        '
        Me.TxtCNPJRef.Enabled = False
        Me.TxtCNPJRef.Location = New System.Drawing.Point(571, 36)
        Me.TxtCNPJRef.MaxLength = 14
        Me.TxtCNPJRef.Name = "TxtCNPJRef"
        Me.TxtCNPJRef.Size = New System.Drawing.Size(119, 20)
        Me.TxtCNPJRef.TabIndex = 4
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(522, 21)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(40, 13)
        Me.Label183.TabIndex = 10
        Me.Label183.Text = "Estado"
        '
        'TxtEstadoRef
        '
        Me.TxtEstadoRef.Enabled = False
        Me.TxtEstadoRef.Location = New System.Drawing.Point(524, 36)
        Me.TxtEstadoRef.MaxLength = 2
        Me.TxtEstadoRef.Name = "TxtEstadoRef"
        Me.TxtEstadoRef.Size = New System.Drawing.Size(41, 20)
        Me.TxtEstadoRef.TabIndex = 3
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(440, 20)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(30, 13)
        Me.Label182.TabIndex = 8
        Me.Label182.Text = "Data"
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(90, 19)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(41, 13)
        Me.Label181.TabIndex = 6
        Me.Label181.Text = "Chave "
        '
        'TxtChaveRef
        '
        Me.TxtChaveRef.Enabled = False
        Me.TxtChaveRef.Location = New System.Drawing.Point(93, 35)
        Me.TxtChaveRef.MaxLength = 54
        Me.TxtChaveRef.Name = "TxtChaveRef"
        Me.TxtChaveRef.Size = New System.Drawing.Size(344, 20)
        Me.TxtChaveRef.TabIndex = 1
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Enabled = False
        Me.Label93.Location = New System.Drawing.Point(1029, 3)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(85, 13)
        Me.Label93.TabIndex = 4
        Me.Label93.Text = "Número da Nota"
        Me.Label93.Visible = False
        '
        'TxtNúmeroRef
        '
        Me.TxtNúmeroRef.Enabled = False
        Me.TxtNúmeroRef.Location = New System.Drawing.Point(695, 37)
        Me.TxtNúmeroRef.Name = "TxtNúmeroRef"
        Me.TxtNúmeroRef.Size = New System.Drawing.Size(82, 20)
        Me.TxtNúmeroRef.TabIndex = 3
        Me.TxtNúmeroRef.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Tipo de Nota"
        '
        'cboTipoNotaRef
        '
        Me.cboTipoNotaRef.AutoCompleteCustomSource.AddRange(New String() {"Entrada", "Saída"})
        Me.cboTipoNotaRef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoNotaRef.FormattingEnabled = True
        Me.cboTipoNotaRef.Items.AddRange(New Object() {"ECF", "NFe", "NotaFiscal", "SAT"})
        Me.cboTipoNotaRef.Location = New System.Drawing.Point(12, 34)
        Me.cboTipoNotaRef.Name = "cboTipoNotaRef"
        Me.cboTipoNotaRef.Size = New System.Drawing.Size(75, 21)
        Me.cboTipoNotaRef.Sorted = True
        Me.cboTipoNotaRef.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(952, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 21)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Localizar XML"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TipoDocumento
        '
        Me.TipoDocumento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TipoDocumento.FormattingEnabled = True
        Me.TipoDocumento.Location = New System.Drawing.Point(1059, 136)
        Me.TipoDocumento.Name = "TipoDocumento"
        Me.TipoDocumento.Size = New System.Drawing.Size(79, 21)
        Me.TipoDocumento.TabIndex = 65
        '
        'Label52
        '
        Me.Label52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(1056, 123)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(54, 13)
        Me.Label52.TabIndex = 66
        Me.Label52.Text = "Tipo Nota"
        '
        'codcli
        '
        Me.codcli.Enabled = False
        Me.codcli.Location = New System.Drawing.Point(194, 95)
        Me.codcli.Name = "codcli"
        Me.codcli.Size = New System.Drawing.Size(56, 20)
        Me.codcli.TabIndex = 4
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(15, 58)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(31, 13)
        Me.Label76.TabIndex = 5
        Me.Label76.Text = "NCM"
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(74, 51)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(105, 20)
        Me.TextBox46.TabIndex = 4
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(13, 35)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(55, 13)
        Me.Label77.TabIndex = 3
        Me.Label77.Text = "Descrição"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(74, 28)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(596, 20)
        Me.TextBox47.TabIndex = 2
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(15, 13)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(40, 13)
        Me.Label78.TabIndex = 1
        Me.Label78.Text = "Código"
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(74, 6)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(105, 20)
        Me.TextBox48.TabIndex = 0
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(613, 63)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(208, 20)
        Me.TextBox23.TabIndex = 21
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(610, 47)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(71, 13)
        Me.Label156.TabIndex = 20
        Me.Label156.Text = "Complemento"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(391, 63)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(48, 20)
        Me.TextBox24.TabIndex = 19
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(388, 48)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(44, 13)
        Me.Label157.TabIndex = 18
        Me.Label157.Text = "Número"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(301, 103)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(83, 20)
        Me.TextBox25.TabIndex = 17
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(298, 87)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(32, 13)
        Me.Label158.TabIndex = 16
        Me.Label158.Text = "IBGE"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(226, 103)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(69, 20)
        Me.TextBox26.TabIndex = 15
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(223, 87)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(26, 13)
        Me.Label159.TabIndex = 14
        Me.Label159.Text = "Cep"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(183, 103)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(37, 20)
        Me.TextBox27.TabIndex = 13
        Me.TextBox27.Text = " "
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(182, 87)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(40, 13)
        Me.Label160.TabIndex = 12
        Me.Label160.Text = "Estado"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(18, 103)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(161, 20)
        Me.TextBox28.TabIndex = 11
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(15, 87)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(40, 13)
        Me.Label161.TabIndex = 10
        Me.Label161.Text = "Cidade"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(445, 63)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(162, 20)
        Me.TextBox29.TabIndex = 9
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(442, 47)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(34, 13)
        Me.Label162.TabIndex = 8
        Me.Label162.Text = "Bairro"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(18, 63)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(366, 20)
        Me.TextBox30.TabIndex = 7
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(15, 47)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(53, 13)
        Me.Label163.TabIndex = 6
        Me.Label163.Text = "Endereço"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(613, 24)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(208, 20)
        Me.TextBox31.TabIndex = 5
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(610, 9)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(94, 13)
        Me.Label164.TabIndex = 4
        Me.Label164.Text = "Inscrição Estadual"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(391, 25)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(216, 20)
        Me.TextBox32.TabIndex = 3
        Me.TextBox32.Text = " "
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(388, 9)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(46, 13)
        Me.Label165.TabIndex = 2
        Me.Label165.Text = "C.N.P.J."
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(18, 25)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(366, 20)
        Me.TextBox33.TabIndex = 1
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(15, 9)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(70, 13)
        Me.Label166.TabIndex = 0
        Me.Label166.Text = "Razão Social"
        '
        'ComboEmpresas
        '
        Me.ComboEmpresas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmpresas.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboEmpresas.FormattingEnabled = True
        Me.ComboEmpresas.Location = New System.Drawing.Point(916, 0)
        Me.ComboEmpresas.Name = "ComboEmpresas"
        Me.ComboEmpresas.Size = New System.Drawing.Size(228, 33)
        Me.ComboEmpresas.TabIndex = 68
        Me.ComboEmpresas.Visible = False
        '
        'CheckComprador
        '
        Me.CheckComprador.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckComprador.AutoSize = True
        Me.CheckComprador.ForeColor = System.Drawing.Color.Blue
        Me.CheckComprador.Location = New System.Drawing.Point(768, 78)
        Me.CheckComprador.Name = "CheckComprador"
        Me.CheckComprador.Size = New System.Drawing.Size(122, 17)
        Me.CheckComprador.TabIndex = 69
        Me.CheckComprador.Text = "Comprador Presente"
        Me.CheckComprador.UseVisualStyleBackColor = True
        '
        'CheckConsumidorFinal
        '
        Me.CheckConsumidorFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckConsumidorFinal.AutoSize = True
        Me.CheckConsumidorFinal.ForeColor = System.Drawing.Color.Blue
        Me.CheckConsumidorFinal.Location = New System.Drawing.Point(768, 57)
        Me.CheckConsumidorFinal.Name = "CheckConsumidorFinal"
        Me.CheckConsumidorFinal.Size = New System.Drawing.Size(144, 17)
        Me.CheckConsumidorFinal.TabIndex = 70
        Me.CheckConsumidorFinal.Text = "Consumidor Final (Isento)"
        Me.CheckConsumidorFinal.UseVisualStyleBackColor = True
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.ForeColor = System.Drawing.Color.Blue
        Me.Label168.Location = New System.Drawing.Point(481, 45)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(93, 13)
        Me.Label168.TabIndex = 72
        Me.Label168.Text = "Forma Pagamento"
        '
        'ComboFormaPagto
        '
        Me.ComboFormaPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormaPagto.FormattingEnabled = True
        Me.ComboFormaPagto.Items.AddRange(New Object() {"01 - Dinheiro", "02 - Cheque", "03 - Cartão de Crédito", "04 - Cartão de Débito", "05 - Crédito Loja", "10 - Vale Alimentação", "11 - Vale Refeição", "12 - Vale Presente", "13 - Vale Combustível", "14 - Duplicata Mercantil", "15 - Boleto bancário", "16 - Depósito Bancário", "17 - Pagamento Instantâneo (PIX)", "18 - Transferência bancária, Carteira Digital", "19 - Programa de fidelidade, Cashback, Crédito Virtual", "90 - Sem pagamento", "91 - Pagamento Posterior", "99 - Outros"})
        Me.ComboFormaPagto.Location = New System.Drawing.Point(484, 58)
        Me.ComboFormaPagto.Name = "ComboFormaPagto"
        Me.ComboFormaPagto.Size = New System.Drawing.Size(137, 21)
        Me.ComboFormaPagto.Sorted = True
        Me.ComboFormaPagto.TabIndex = 71
        '
        'Label169
        '
        Me.Label169.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label169.AutoSize = True
        Me.Label169.ForeColor = System.Drawing.Color.Blue
        Me.Label169.Location = New System.Drawing.Point(651, 123)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(55, 13)
        Me.Label169.TabIndex = 75
        Me.Label169.Text = "Finalidade"
        '
        'comboFinalidade
        '
        Me.comboFinalidade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comboFinalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFinalidade.FormattingEnabled = True
        Me.comboFinalidade.Location = New System.Drawing.Point(654, 136)
        Me.comboFinalidade.Name = "comboFinalidade"
        Me.comboFinalidade.Size = New System.Drawing.Size(135, 21)
        Me.comboFinalidade.Sorted = True
        Me.comboFinalidade.TabIndex = 74
        '
        'ChekPermitirICMS
        '
        Me.ChekPermitirICMS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChekPermitirICMS.AutoSize = True
        Me.ChekPermitirICMS.ForeColor = System.Drawing.Color.Blue
        Me.ChekPermitirICMS.Location = New System.Drawing.Point(768, 99)
        Me.ChekPermitirICMS.Name = "ChekPermitirICMS"
        Me.ChekPermitirICMS.Size = New System.Drawing.Size(89, 17)
        Me.ChekPermitirICMS.TabIndex = 76
        Me.ChekPermitirICMS.Text = "Permitir ICMS"
        Me.ChekPermitirICMS.UseVisualStyleBackColor = True
        '
        'Label211
        '
        Me.Label211.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label211.AutoSize = True
        Me.Label211.ForeColor = System.Drawing.Color.Blue
        Me.Label211.Location = New System.Drawing.Point(979, 123)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(42, 13)
        Me.Label211.TabIndex = 79
        Me.Label211.Text = "Modelo"
        '
        'ComboModelo
        '
        Me.ComboModelo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboModelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModelo.FormattingEnabled = True
        Me.ComboModelo.Items.AddRange(New Object() {" "})
        Me.ComboModelo.Location = New System.Drawing.Point(982, 136)
        Me.ComboModelo.Name = "ComboModelo"
        Me.ComboModelo.Size = New System.Drawing.Size(71, 21)
        Me.ComboModelo.TabIndex = 78
        '
        'Button21
        '
        Me.Button21.ForeColor = System.Drawing.Color.Red
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Location = New System.Drawing.Point(431, 59)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(22, 21)
        Me.Button21.TabIndex = 82
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.Button21, "Limpar Condição de Pagamento")
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Image = CType(resources.GetObject("Button35.Image"), System.Drawing.Image)
        Me.Button35.Location = New System.Drawing.Point(624, 57)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(24, 21)
        Me.Button35.TabIndex = 86
    End Sub

End Class
