Imports System.Net.Mail
Imports NotaFiscal.EnviarEmail
Imports System.Data.SqlClient

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        Me.Label17.Location = New System.Drawing.Point(963, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = "Valor do IPI"
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(889, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 13)
        Me.Label16.TabIndex = 68
        Me.Label16.Text = "Base do IPI"
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(813, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(58, 13)
        Me.Label15.TabIndex = 67
        Me.Label15.Text = "Descontos"
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(729, 42)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 13)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Despesa/Seguro"
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(583, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "Frete/Encargos"
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(1038, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(76, 13)
        Me.Label12.TabIndex = 64
        Me.Label12.Text = "Valor Produtos"
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(965, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "ICMS ST"
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(889, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "Base Icms ST"
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(428, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Valor do Icms"
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(357, 2)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 60
        Me.Label8.Text = "Base do Icms"
        Me.TotalDaNota.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalDaNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalDaNota.Location = New System.Drawing.Point(1044, 58)
        Me.TotalDaNota.Name = "TotalDaNota"
        Me.TotalDaNota.Size = New System.Drawing.Size(70, 21)
        Me.TotalDaNota.TabIndex = 59
        Me.TotalDaNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValorIpi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValorIpi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValorIpi.Location = New System.Drawing.Point(968, 58)
        Me.ValorIpi.Name = "ValorIpi"
        Me.ValorIpi.Size = New System.Drawing.Size(70, 21)
        Me.ValorIpi.TabIndex = 58
        Me.ValorIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIpi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BaseIpi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaseIpi.Location = New System.Drawing.Point(892, 58)
        Me.BaseIpi.Name = "BaseIpi"
        Me.BaseIpi.Size = New System.Drawing.Size(70, 21)
        Me.BaseIpi.TabIndex = 57
        Me.BaseIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Descontos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Descontos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Descontos.Location = New System.Drawing.Point(816, 58)
        Me.Descontos.Name = "Descontos"
        Me.Descontos.Size = New System.Drawing.Size(70, 21)
        Me.Descontos.TabIndex = 56
        Me.Descontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Despesas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Despesas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Despesas.Location = New System.Drawing.Point(740, 58)
        Me.Despesas.Name = "Despesas"
        Me.Despesas.Size = New System.Drawing.Size(70, 21)
        Me.Despesas.TabIndex = 55
        Me.Despesas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Frete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Frete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frete.Location = New System.Drawing.Point(588, 58)
        Me.Frete.Name = "Frete"
        Me.Frete.Size = New System.Drawing.Size(70, 21)
        Me.Frete.TabIndex = 54
        Me.Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValorProdutos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValorProdutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValorProdutos.Location = New System.Drawing.Point(1044, 19)
        Me.ValorProdutos.Name = "ValorProdutos"
        Me.ValorProdutos.Size = New System.Drawing.Size(70, 21)
        Me.ValorProdutos.TabIndex = 53
        Me.ValorProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtICMSUFDestino.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtICMSUFDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtICMSUFDestino.Location = New System.Drawing.Point(816, 19)
        Me.TxtICMSUFDestino.Name = "TxtICMSUFDestino"
        Me.TxtICMSUFDestino.Size = New System.Drawing.Size(70, 21)
        Me.TxtICMSUFDestino.TabIndex = 52
        Me.TxtICMSUFDestino.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValorIcmsST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValorIcmsST.Enabled = False
        Me.ValorIcmsST.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValorIcmsST.Location = New System.Drawing.Point(968, 19)
        Me.ValorIcmsST.Name = "ValorIcmsST"
        Me.ValorIcmsST.Size = New System.Drawing.Size(70, 21)
        Me.ValorIcmsST.TabIndex = 51
        Me.ValorIcmsST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIcmsST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BaseIcmsST.Enabled = False
        Me.BaseIcmsST.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaseIcmsST.Location = New System.Drawing.Point(892, 19)
        Me.BaseIcmsST.Name = "BaseIcmsST"
        Me.BaseIcmsST.Size = New System.Drawing.Size(70, 21)
        Me.BaseIcmsST.TabIndex = 50
        Me.BaseIcmsST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ValorIcms.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValorIcms.Enabled = False
        Me.ValorIcms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValorIcms.Location = New System.Drawing.Point(432, 18)
        Me.ValorIcms.Name = "ValorIcms"
        Me.ValorIcms.Size = New System.Drawing.Size(70, 21)
        Me.ValorIcms.TabIndex = 49
        Me.ValorIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.BaseIcms.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BaseIcms.Enabled = False
        Me.BaseIcms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaseIcms.Location = New System.Drawing.Point(360, 18)
        Me.BaseIcms.Name = "BaseIcms"
        Me.BaseIcms.Size = New System.Drawing.Size(70, 21)
        Me.BaseIcms.TabIndex = 48
        Me.BaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Silver
        Me.TabPage3.Controls.Add(Button32)
        Me.TabPage3.Controls.Add(Label72)
        Me.TabPage3.Controls.Add(TranspUF)
        Me.TabPage3.Controls.Add(Label7)
        Me.TabPage3.Controls.Add(TranspCidade)
        Me.TabPage3.Controls.Add(Label71)
        Me.TabPage3.Controls.Add(TranspEndereço)
        Me.TabPage3.Controls.Add(CheckBox3)
        Me.TabPage3.Controls.Add(Label62)
        Me.TabPage3.Controls.Add(TranspCNPJ)
        Me.TabPage3.Controls.Add(Label24)
        Me.TabPage3.Controls.Add(TranspPlaca)
        Me.TabPage3.Controls.Add(Label23)
        Me.TabPage3.Controls.Add(ComboFrete)
        Me.TabPage3.Controls.Add(ComboTransportadora)
        Me.TabPage3.Controls.Add(Label19)
        Me.TabPage3.Controls.Add(TranspCódigo)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Transporte"
        '
        'Button32
        '
        Button32.Image = CType(resources.GetObject("Button32.Image"), System.Drawing.Image)
        Button32.Location = New System.Drawing.Point(228, 24)
        Button32.Name = "Button32"
        Button32.Size = New System.Drawing.Size(24, 21)
        Button32.TabIndex = 85
        Button32.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Label72.AutoSize = True
        Label72.ForeColor = System.Drawing.Color.Blue
        Label72.Location = New System.Drawing.Point(761, 48)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(40, 13)
        Label72.TabIndex = 15
        Label72.Text = "Estado"
        '
        'TranspUF
        '
        Me.TranspUF.Location = New System.Drawing.Point(764, 64)
        Me.TranspUF.Name = "TranspUF"
        Me.TranspUF.Size = New System.Drawing.Size(37, 20)
        Me.TranspUF.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(579, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Cidade"
        '
        'TranspCidade
        '
        Me.TranspCidade.Location = New System.Drawing.Point(582, 64)
        Me.TranspCidade.Name = "TranspCidade"
        Me.TranspCidade.Size = New System.Drawing.Size(176, 20)
        Me.TranspCidade.TabIndex = 12
        Me.TranspCidade.Text = " "
        '
        'Label71
        '
        Label71.AutoSize = True
        Label71.ForeColor = System.Drawing.Color.Blue
        Label71.Location = New System.Drawing.Point(171, 48)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(53, 13)
        Label71.TabIndex = 13
        Label71.Text = "Endereço"
        '
        'TranspEndereço
        '
        Me.TranspEndereço.Location = New System.Drawing.Point(174, 64)
        Me.TranspEndereço.Name = "TranspEndereço"
        Me.TranspEndereço.Size = New System.Drawing.Size(396, 20)
        Me.TranspEndereço.TabIndex = 12
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(818, 65)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(99, 17)
        Me.CheckBox3.TabIndex = 11
        Me.CheckBox3.Text = "Isento do ICMS"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(7, 48)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(59, 13)
        Me.Label62.TabIndex = 10
        Me.Label62.Text = "CNPJ/CPF"
        '
        'TranspCNPJ
        '
        Me.TranspCNPJ.Location = New System.Drawing.Point(10, 63)
        Me.TranspCNPJ.Name = "TranspCNPJ"
        Me.TranspCNPJ.Size = New System.Drawing.Size(155, 20)
        Me.TranspCNPJ.TabIndex = 9
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(579, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(34, 13)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "Placa"
        '
        'TranspPlaca
        '
        Me.TranspPlaca.Location = New System.Drawing.Point(582, 25)
        Me.TranspPlaca.Name = "TranspPlaca"
        Me.TranspPlaca.Size = New System.Drawing.Size(93, 20)
        Me.TranspPlaca.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(7, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(31, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Frete"
        '
        'ComboFrete
        '
        Me.ComboFrete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFrete.FormattingEnabled = True
        Me.ComboFrete.Location = New System.Drawing.Point(10, 24)
        Me.ComboFrete.Name = "ComboFrete"
        Me.ComboFrete.Size = New System.Drawing.Size(155, 21)
        Me.ComboFrete.TabIndex = 5
        '
        'ComboTransportadora
        '
        Me.ComboTransportadora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTransportadora.FormattingEnabled = True
        Me.ComboTransportadora.Location = New System.Drawing.Point(255, 24)
        Me.ComboTransportadora.Name = "ComboTransportadora"
        Me.ComboTransportadora.Size = New System.Drawing.Size(315, 21)
        Me.ComboTransportadora.Sorted = True
        Me.ComboTransportadora.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(164, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 13)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Transportadora"
        '
        'TranspCódigo
        '
        Me.TranspCódigo.Location = New System.Drawing.Point(171, 24)
        Me.TranspCódigo.Name = "TranspCódigo"
        Me.TranspCódigo.Size = New System.Drawing.Size(51, 20)
        Me.TranspCódigo.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Silver
        Me.TabPage4.Controls.Add(Label227)
        Me.TabPage4.Controls.Add(Me.TxtOrdemCompra)
        Me.TabPage4.Controls.Add(Button34)
        Me.TabPage4.Controls.Add(Me.Label28)
        Me.TabPage4.Controls.Add(Me.PesoBruto)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.PesoLiquido)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.NúmeroVolume)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.Marca)
        Me.TabPage4.Controls.Add(Me.ComboEmbalagem)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Quantidade)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Embalagem"
        '
        'Label227
        '
        Label227.AutoSize = True
        Label227.ForeColor = System.Drawing.Color.Blue
        Label227.Location = New System.Drawing.Point(343, 52)
        Label227.Name = "Label227"
        Label227.Size = New System.Drawing.Size(92, 13)
        Label227.TabIndex = 97
        Label227.Text = "Ordem de Compra"
        '
        'TxtOrdemCompra
        '
        Me.TxtOrdemCompra.Location = New System.Drawing.Point(346, 67)
        Me.TxtOrdemCompra.Name = "TxtOrdemCompra"
        Me.TxtOrdemCompra.Size = New System.Drawing.Size(136, 20)
        Me.TxtOrdemCompra.TabIndex = 98
        '
        'Button34
        '
        Button34.Image = CType(resources.GetObject("Button34.Image"), System.Drawing.Image)
        Button34.Location = New System.Drawing.Point(344, 28)
        Button34.Name = "Button34"
        Button34.Size = New System.Drawing.Size(24, 21)
        Button34.TabIndex = 85
        Button34.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(262, 51)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(59, 13)
        Me.Label28.TabIndex = 16
        Me.Label28.Text = "Pêso Bruto"
        '
        'PesoBruto
        '
        Me.PesoBruto.Location = New System.Drawing.Point(263, 67)
        Me.PesoBruto.Name = "PesoBruto"
        Me.PesoBruto.Size = New System.Drawing.Size(75, 20)
        Me.PesoBruto.TabIndex = 10
        Me.PesoBruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(181, 51)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(68, 13)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "Pêso Liquido"
        '
        'PesoLiquido
        '
        Me.PesoLiquido.Location = New System.Drawing.Point(182, 67)
        Me.PesoLiquido.Name = "PesoLiquido"
        Me.PesoLiquido.Size = New System.Drawing.Size(75, 20)
        Me.PesoLiquido.TabIndex = 9
        Me.PesoLiquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(95, 51)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 13)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Número Volume"
        '
        'NúmeroVolume
        '
        Me.NúmeroVolume.Location = New System.Drawing.Point(96, 67)
        Me.NúmeroVolume.Name = "NúmeroVolume"
        Me.NúmeroVolume.Size = New System.Drawing.Size(75, 20)
        Me.NúmeroVolume.TabIndex = 8
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(11, 51)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(37, 13)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Marca"
        '
        'Marca
        '
        Me.Marca.Location = New System.Drawing.Point(12, 67)
        Me.Marca.Name = "Marca"
        Me.Marca.Size = New System.Drawing.Size(75, 20)
        Me.Marca.TabIndex = 7
        '
        'ComboEmbalagem
        '
        Me.ComboEmbalagem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmbalagem.FormattingEnabled = True
        Me.ComboEmbalagem.Location = New System.Drawing.Point(94, 27)
        Me.ComboEmbalagem.Name = "ComboEmbalagem"
        Me.ComboEmbalagem.Size = New System.Drawing.Size(244, 21)
        Me.ComboEmbalagem.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(91, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Embalagem"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(9, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Quantidade"
        '
        'Quantidade
        '
        Me.Quantidade.Location = New System.Drawing.Point(12, 28)
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.Size = New System.Drawing.Size(75, 20)
        Me.Quantidade.TabIndex = 5
        Me.Quantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.LightGray
        Me.TabPage5.Controls.Add(Mensagem)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Informações Complementares Contribuinte"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Mensagem
        '
        Me.Mensagem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Mensagem.Location = New System.Drawing.Point(3, 6)
        Me.Mensagem.Multiline = True
        Me.Mensagem.Name = "Mensagem"
        Me.Mensagem.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Mensagem.Size = New System.Drawing.Size(1105, 83)
        Me.Mensagem.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.LightGray
        Me.TabPage6.Controls.Add(MensagemFisco)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Informações Complementares Fisco"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'MensagemFisco
        '
        Me.MensagemFisco.Location = New System.Drawing.Point(5, 9)
        Me.MensagemFisco.Multiline = True
        Me.MensagemFisco.Name = "MensagemFisco"
        Me.MensagemFisco.Size = New System.Drawing.Size(1105, 77)
        Me.MensagemFisco.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.MensagemAutomatica)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1120, 95)
        Me.TabPage1.TabIndex = 7
        Me.TabPage1.Text = "Informações Automaticas"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'MensagemAutomatica
        '
        Me.MensagemAutomatica.Location = New System.Drawing.Point(8, 9)
        Me.MensagemAutomatica.Multiline = True
        Me.MensagemAutomatica.Name = "MensagemAutomatica"
        Me.MensagemAutomatica.Size = New System.Drawing.Size(1105, 77)
        Me.MensagemAutomatica.TabIndex = 2
        '
        'ComboNatureza
        '
        Me.ComboNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNatureza.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboNatureza.FormattingEnabled = True
        Me.ComboNatureza.Location = New System.Drawing.Point(14, 58)
        Me.ComboNatureza.Name = "ComboNatureza"
        Me.ComboNatureza.Size = New System.Drawing.Size(266, 23)
        Me.ComboNatureza.Sorted = True
        Me.ComboNatureza.TabIndex = 49
        '
        'ComboCondPagto
        '
        Me.ComboCondPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCondPagto.FormattingEnabled = True
        Me.ComboCondPagto.Location = New System.Drawing.Point(317, 58)
        Me.ComboCondPagto.Name = "ComboCondPagto"
        Me.ComboCondPagto.Size = New System.Drawing.Size(108, 21)
        Me.ComboCondPagto.Sorted = True
        Me.ComboCondPagto.TabIndex = 51
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(316, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Condição Pagamento"
        '
        'NúmeroDaNota
        '
        Me.NúmeroDaNota.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NúmeroDaNota.BackColor = System.Drawing.SystemColors.MenuText
        Me.NúmeroDaNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NúmeroDaNota.ForeColor = System.Drawing.Color.Yellow
        Me.NúmeroDaNota.Location = New System.Drawing.Point(949, 55)
        Me.NúmeroDaNota.MaxLength = 8
        Me.NúmeroDaNota.Name = "NúmeroDaNota"
        Me.NúmeroDaNota.Size = New System.Drawing.Size(131, 26)
        Me.NúmeroDaNota.TabIndex = 56
        Me.NúmeroDaNota.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(946, 41)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 13)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Número Da Nota"
        '
        'DataSaída
        '
        Me.DataSaída.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSaída.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataSaída.Location = New System.Drawing.Point(1024, 96)
        Me.DataSaída.Name = "DataSaída"
        Me.DataSaída.ShowCheckBox = True
        Me.DataSaída.Size = New System.Drawing.Size(112, 20)
        Me.DataSaída.TabIndex = 60
        '
        'DataEmissão
        '
        Me.DataEmissão.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataEmissão.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataEmissão.Location = New System.Drawing.Point(916, 96)
        Me.DataEmissão.Name = "DataEmissão"
        Me.DataEmissão.Size = New System.Drawing.Size(105, 20)
        Me.DataEmissão.TabIndex = 61
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(913, 83)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 13)
        Me.Label29.TabIndex = 62
        Me.Label29.Text = "Data de Emissão"
        '
        'Label30
        '
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(1021, 83)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 13)
        Me.Label30.TabIndex = 63
        Me.Label30.Text = "Data de Saída"
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.LightGray
        Me.TabPage7.Controls.Add(Me.Label31)
        Me.TabPage7.Controls.Add(Me.Label32)
        Me.TabPage7.Controls.Add(Me.Label33)
        Me.TabPage7.Controls.Add(Me.Label34)
        Me.TabPage7.Controls.Add(Me.Label35)
        Me.TabPage7.Controls.Add(Me.Label36)
        Me.TabPage7.Controls.Add(Me.Label37)
        Me.TabPage7.Controls.Add(Me.Label38)
        Me.TabPage7.Controls.Add(Me.Label39)
        Me.TabPage7.Controls.Add(Me.Label40)
        Me.TabPage7.Controls.Add(Me.Label41)
        Me.TabPage7.Controls.Add(Me.TextBox1)
        Me.TabPage7.Controls.Add(Me.TextBox2)
        Me.TabPage7.Controls.Add(Me.TextBox3)
        Me.TabPage7.Controls.Add(Me.TextBox4)
        Me.TabPage7.Controls.Add(Me.TextBox5)
        Me.TabPage7.Controls.Add(Me.TextBox6)
        Me.TabPage7.Controls.Add(Me.TextBox7)
        Me.TabPage7.Controls.Add(Me.TextBox8)
        Me.TabPage7.Controls.Add(Me.TextBox9)
        Me.TabPage7.Controls.Add(Me.TextBox10)
        Me.TabPage7.Controls.Add(Me.TextBox11)
        Me.TabPage7.Controls.Add(Me.TextBox13)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Totais"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(1036, 42)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 13)
        Me.Label31.TabIndex = 70
        Me.Label31.Text = "Total da Nota"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(856, 42)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(62, 13)
        Me.Label32.TabIndex = 69
        Me.Label32.Text = "Valor do IPI"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(670, 42)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(62, 13)
        Me.Label33.TabIndex = 68
        Me.Label33.Text = "Base do IPI"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(494, 42)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 13)
        Me.Label34.TabIndex = 67
        Me.Label34.Text = "Descontos"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(310, 42)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(46, 13)
        Me.Label35.TabIndex = 66
        Me.Label35.Text = "Seguros"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(87, 42)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(81, 13)
        Me.Label36.TabIndex = 65
        Me.Label36.Text = "Frete/Encargos"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(1012, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(96, 13)
        Me.Label37.TabIndex = 64
        Me.Label37.Text = "Valor dos Produtos"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(670, 3)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(67, 13)
        Me.Label38.TabIndex = 63
        Me.Label38.Text = "Icms Substit."
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(463, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(89, 13)
        Me.Label39.TabIndex = 62
        Me.Label39.Text = "Base Icms Subst."
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(285, 3)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(71, 13)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = "Valor do Icms"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(97, 3)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(71, 13)
        Me.Label41.TabIndex = 60
        Me.Label41.Text = "Base do Icms"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(931, 58)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(177, 20)
        Me.TextBox1.TabIndex = 59
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(754, 58)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(164, 20)
        Me.TextBox2.TabIndex = 58
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(567, 58)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(170, 20)
        Me.TextBox3.TabIndex = 57
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(372, 58)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(180, 20)
        Me.TextBox4.TabIndex = 56
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(186, 58)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(170, 20)
        Me.TextBox5.TabIndex = 55
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(7, 58)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(161, 20)
        Me.TextBox6.TabIndex = 54
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(931, 19)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(177, 20)
        Me.TextBox7.TabIndex = 53
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(753, 19)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(165, 20)
        Me.TextBox8.TabIndex = 52
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(566, 19)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(171, 20)
        Me.TextBox9.TabIndex = 51
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(371, 19)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(181, 20)
        Me.TextBox10.TabIndex = 50
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(185, 19)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(171, 20)
        Me.TextBox11.TabIndex = 49
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(7, 19)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(161, 20)
        Me.TextBox13.TabIndex = 48
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage8.Controls.Add(Me.Button6)
        Me.TabPage8.Controls.Add(Me.Button7)
        Me.TabPage8.Controls.Add(Me.DataGridView3)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage8.TabIndex = 2
        Me.TabPage8.Text = "Duplicatas"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 53)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(98, 30)
        Me.Button6.TabIndex = 4
        Me.Button6.Text = "Limpar"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(11, 8)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(99, 30)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "Calcular"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Location = New System.Drawing.Point(116, 8)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(370, 75)
        Me.DataGridView3.TabIndex = 2
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage9.Controls.Add(Me.Label42)
        Me.TabPage9.Controls.Add(Me.TextBox14)
        Me.TabPage9.Controls.Add(Me.Label43)
        Me.TabPage9.Controls.Add(Me.ComboBox1)
        Me.TabPage9.Controls.Add(Me.ComboBox2)
        Me.TabPage9.Controls.Add(Me.Label44)
        Me.TabPage9.Controls.Add(Me.Label45)
        Me.TabPage9.Controls.Add(Me.TextBox15)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage9.TabIndex = 3
        Me.TabPage9.Text = "Transportadora"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(451, 10)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 13)
        Me.Label42.TabIndex = 8
        Me.Label42.Text = "Placa"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(451, 26)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(75, 20)
        Me.TextBox14.TabIndex = 7
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(102, 48)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(31, 13)
        Me.Label43.TabIndex = 6
        Me.Label43.Text = "Frete"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(102, 61)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(155, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(103, 25)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(342, 21)
        Me.ComboBox2.TabIndex = 4
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(102, 10)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(79, 13)
        Me.Label44.TabIndex = 3
        Me.Label44.Text = "Transportadora"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(18, 10)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 13)
        Me.Label45.TabIndex = 1
        Me.Label45.Text = "Código"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(21, 26)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(75, 20)
        Me.TextBox15.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage10.Controls.Add(Me.Label46)
        Me.TabPage10.Controls.Add(Me.TextBox16)
        Me.TabPage10.Controls.Add(Me.Label47)
        Me.TabPage10.Controls.Add(Me.TextBox17)
        Me.TabPage10.Controls.Add(Me.Label48)
        Me.TabPage10.Controls.Add(Me.TextBox18)
        Me.TabPage10.Controls.Add(Me.Label49)
        Me.TabPage10.Controls.Add(Me.TextBox19)
        Me.TabPage10.Controls.Add(Me.ComboBox3)
        Me.TabPage10.Controls.Add(Me.Label50)
        Me.TabPage10.Controls.Add(Me.Label51)
        Me.TabPage10.Controls.Add(Me.TextBox20)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage10.TabIndex = 4
        Me.TabPage10.Text = "Embalagem"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(262, 51)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(59, 13)
        Me.Label46.TabIndex = 16
        Me.Label46.Text = "Pêso Bruto"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(263, 67)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(75, 20)
        Me.TextBox16.TabIndex = 15
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(181, 51)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(68, 13)
        Me.Label47.TabIndex = 14
        Me.Label47.Text = "Pêso Liquido"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(182, 67)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(75, 20)
        Me.TextBox17.TabIndex = 13
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(95, 51)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(82, 13)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "Número Volume"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(96, 67)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(75, 20)
        Me.TextBox18.TabIndex = 11
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(11, 51)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(37, 13)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "Marca"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(12, 67)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(75, 20)
        Me.TextBox19.TabIndex = 9
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(94, 27)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(244, 21)
        Me.ComboBox3.TabIndex = 8
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(91, 12)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(62, 13)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "Embalagem"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(9, 12)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(62, 13)
        Me.Label51.TabIndex = 6
        Me.Label51.Text = "Quantidade"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(12, 28)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(75, 20)
        Me.TextBox20.TabIndex = 5
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage11.Controls.Add(Me.TextBox21)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage11.TabIndex = 5
        Me.TabPage11.Text = "Informações Complementares Contribuinte"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(3, 6)
        Me.TextBox21.Multiline = True
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(1105, 77)
        Me.TextBox21.TabIndex = 0
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage12.Controls.Add(Me.TextBox22)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(1114, 95)
        Me.TabPage12.TabIndex = 6
        Me.TabPage12.Text = "Informações Complementares Fisco"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(5, 9)
        Me.TextBox22.Multiline = True
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(1105, 77)
        Me.TextBox22.TabIndex = 1
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.Produtos)
        Me.TabControl2.Controls.Add(Me.Item)
        Me.TabControl2.Controls.Add(Me.Nfe)
        Me.TabControl2.Controls.Add(Me.Emitente)
        Me.TabControl2.Controls.Add(Me.Destinatário)
        Me.TabControl2.Controls.Add(Me.Exportação)
        Me.TabControl2.Controls.Add(Me.NotaReferência)
        Me.TabControl2.Location = New System.Drawing.Point(12, 139)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1130, 331)
        Me.TabControl2.TabIndex = 64
        '
        'Produtos
        '
        Produtos.Controls.Add(Label237)
        Produtos.Controls.Add(Me.ComboMoedas)
        Produtos.Controls.Add(Me.txtValorMoeda)
        Produtos.Controls.Add(Me.Button8)
        Produtos.Controls.Add(Me.Button38)
        Produtos.Controls.Add(Me.DataGridView1)
        Produtos.Controls.Add(Me.BtnRecalcular)
        Me.Produtos.Location = New System.Drawing.Point(4, 22)
        Me.Produtos.Name = "Produtos"
        Me.Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.Produtos.Size = New System.Drawing.Size(1122, 305)
        Me.Produtos.TabIndex = 0
        Me.Produtos.Text = "Produtos"
        Me.Produtos.UseVisualStyleBackColor = True
        '
        'Label237
        '
        Label237.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label237.AutoSize = True
        Label237.Location = New System.Drawing.Point(903, 284)
        Label237.Name = "Label237"
        Label237.Size = New System.Drawing.Size(40, 13)
        Label237.TabIndex = 97
        Label237.Text = "Moeda"
        '
        'ComboMoedas
        '
        Me.ComboMoedas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboMoedas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMoedas.FormattingEnabled = True
        Me.ComboMoedas.Location = New System.Drawing.Point(949, 277)
        Me.ComboMoedas.Name = "ComboMoedas"
        Me.ComboMoedas.Size = New System.Drawing.Size(85, 21)
        Me.ComboMoedas.TabIndex = 96
        '
        'txtValorMoeda
        '
        Me.txtValorMoeda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValorMoeda.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorMoeda.Location = New System.Drawing.Point(1040, 277)
        Me.txtValorMoeda.Name = "txtValorMoeda"
        Me.txtValorMoeda.Size = New System.Drawing.Size(70, 21)
        Me.txtValorMoeda.TabIndex = 91
        Me.txtValorMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button8
        '
        Me.Button8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.Location = New System.Drawing.Point(199, 273)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(99, 35)
        Me.Button8.TabIndex = 69
        Me.Button8.Text = "Excluir Item"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button38.Image = CType(resources.GetObject("Button38.Image"), System.Drawing.Image)
        Me.Button38.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button38.Location = New System.Drawing.Point(101, 273)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(95, 36)
        Me.Button38.TabIndex = 68
        Me.Button38.Text = "Incluir Item"
        Me.Button38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button38.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkColuna})
        Me.DataGridView1.Location = New System.Drawing.Point(-22, -3)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 18
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.Size = New System.Drawing.Size(1144, 272)
        Me.DataGridView1.TabIndex = 18
        '
        'chkColuna
        '
        Me.chkColuna.HeaderText = "*"
        Me.chkColuna.Name = "chkColuna"
        Me.chkColuna.ReadOnly = True
        '
        'BtnRecalcular
        '
        Me.BtnRecalcular.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnRecalcular.Image = CType(resources.GetObject("BtnRecalcular.Image"), System.Drawing.Image)
        Me.BtnRecalcular.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnRecalcular.Location = New System.Drawing.Point(0, 273)
        Me.BtnRecalcular.Name = "BtnRecalcular"
        Me.BtnRecalcular.Size = New System.Drawing.Size(95, 35)
        Me.BtnRecalcular.TabIndex = 67
        Me.BtnRecalcular.Text = "Recalcular"
        Me.BtnRecalcular.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnRecalcular.UseVisualStyleBackColor = True
        '
        'Item
        '
        Me.Item.BackColor = System.Drawing.Color.LightGray
        Me.Item.Controls.Add(Me.DetItens)
        Me.Item.Location = New System.Drawing.Point(4, 22)
        Me.Item.Name = "Item"
        Me.Item.Size = New System.Drawing.Size(1122, 305)
        Me.Item.TabIndex = 6
        Me.Item.Text = "Item"
        Me.Item.UseVisualStyleBackColor = True
        '
        'DetItens
        '
        Me.DetItens.Controls.Add(Me.Dados)
        Me.DetItens.Controls.Add(Me.Tributos)
        Me.DetItens.Controls.Add(Me.IBSCBS)
        Me.DetItens.Controls.Add(Me.Informações)
        Me.DetItens.Controls.Add(Me.Declaração)
        Me.DetItens.Location = New System.Drawing.Point(0, 3)
        Me.DetItens.Name = "DetItens"
        Me.DetItens.SelectedIndex = 0
        Me.DetItens.Size = New System.Drawing.Size(1122, 318)
        Me.DetItens.TabIndex = 0
        '
        'Dados
        '
        Me.Dados.BackColor = System.Drawing.Color.Silver
        Me.Dados.Controls.Add(Button39)
        Me.Dados.Controls.Add(Button37)
        Me.Dados.Controls.Add(Button9)
        Me.Dados.Controls.Add(Button36)
        Me.Dados.Controls.Add(Button23)
        Me.Dados.Controls.Add(Label212)
        Me.Dados.Controls.Add(Me.ItemCEST)
        Me.Dados.Controls.Add(Me.Label180)
        Me.Dados.Controls.Add(Me.ItemVrTribTotal)
        Me.Dados.Controls.Add(Me.Label179)
        Me.Dados.Controls.Add(Me.ItemVrComlTotal)
        Me.Dados.Controls.Add(Me.BtnAtualizar)
        Me.Dados.Controls.Add(Me.txtseq)
        Me.Dados.Controls.Add(Me.Label95)
        Me.Dados.Controls.Add(Me.ItemPedidoCompraSeq)
        Me.Dados.Controls.Add(Me.ItemCompôe)
        Me.Dados.Controls.Add(Me.Label94)
        Me.Dados.Controls.Add(Me.ItemPedidoCompra)
        Me.Dados.Controls.Add(Me.Label90)
        Me.Dados.Controls.Add(Me.ItemDespesa)
        Me.Dados.Controls.Add(Me.Label87)
        Me.Dados.Controls.Add(Me.ItemFrete)
        Me.Dados.Controls.Add(Me.Label88)
        Me.Dados.Controls.Add(Me.ItemDesconto)
        Me.Dados.Controls.Add(Me.Label89)
        Me.Dados.Controls.Add(Me.ItemSeguro)
        Me.Dados.Controls.Add(Me.Label84)
        Me.Dados.Controls.Add(Me.ItemVrTrib)
        Me.Dados.Controls.Add(Me.Label85)
        Me.Dados.Controls.Add(Me.ItemQteTrib)
        Me.Dados.Controls.Add(Me.Label86)
        Me.Dados.Controls.Add(Me.ItemUnTrib)
        Me.Dados.Controls.Add(Me.Label83)
        Me.Dados.Controls.Add(Me.ItemVrComl)
        Me.Dados.Controls.Add(Me.Label82)
        Me.Dados.Controls.Add(Me.ItemQteComl)
        Me.Dados.Controls.Add(Me.Label81)
        Me.Dados.Controls.Add(Me.ItemUnComl)
        Me.Dados.Controls.Add(Me.ItemCFOP)
        Me.Dados.Controls.Add(Me.Label80)
        Me.Dados.Controls.Add(Me.Label75)
        Me.Dados.Controls.Add(Me.ItemNCM)
        Me.Dados.Controls.Add(Me.Label74)
        Me.Dados.Controls.Add(Me.ItemDescrição)
        Me.Dados.Controls.Add(Me.Label73)
        Me.Dados.Controls.Add(Me.ItemCodPro)
        Me.Dados.ForeColor = System.Drawing.Color.Blue
        Me.Dados.Location = New System.Drawing.Point(4, 22)
        Me.Dados.Name = "Dados"
        Me.Dados.Padding = New System.Windows.Forms.Padding(3)
        Me.Dados.Size = New System.Drawing.Size(1114, 292)
        Me.Dados.TabIndex = 0
        Me.Dados.Text = "Dados"
        '
        'Button39
        '
        Button39.Image = CType(resources.GetObject("Button39.Image"), System.Drawing.Image)
        Button39.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Button39.Location = New System.Drawing.Point(166, 237)
        Button39.Name = "Button39"
        Button39.Size = New System.Drawing.Size(75, 49)
        Button39.TabIndex = 93
        Button39.Text = "Limpar valores"
        Button39.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Button39.UseVisualStyleBackColor = True
        Button39.Visible = False
        '
        'Button37
        '
        Button37.Image = CType(resources.GetObject("Button37.Image"), System.Drawing.Image)
        Button37.Location = New System.Drawing.Point(226, 9)
        Button37.Name = "Button37"
        Button37.Size = New System.Drawing.Size(68, 21)
        Button37.TabIndex = 92
        ToolTip1.SetToolTip(Button37, "Procurar Produtos")
        Button37.UseVisualStyleBackColor = True
        Button37.Visible = False
        '
        'Button9
        '
        Button9.Enabled = False
        Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Button9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Button9.Location = New System.Drawing.Point(702, 237)
        Button9.Name = "Button9"
        Button9.Size = New System.Drawing.Size(93, 49)
        Button9.TabIndex = 91
        Button9.Text = "Gravar Item"
        Button9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Button9.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Button36.Image = CType(resources.GetObject("Button36.Image"), System.Drawing.Image)
        Button36.Location = New System.Drawing.Point(194, 9)
        Button36.Name = "Button36"
        Button36.Size = New System.Drawing.Size(24, 21)
        Button36.TabIndex = 90
        Button36.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Button23.Image = CType(resources.GetObject("Button23.Image"), System.Drawing.Image)
        Button23.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Button23.Location = New System.Drawing.Point(6, 237)
        Button23.Name = "Button23"
    End Sub

End Class
