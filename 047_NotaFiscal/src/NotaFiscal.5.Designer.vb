Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        Me.ToolTip1.SetToolTip(Me.Button35, "Catalogo de Formas de Pagamento")
        Me.Button35.UseVisualStyleBackColor = True
        Me.Button18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button18.Image = CType(resources.GetObject("Button18.Image"), System.Drawing.Image)
        Me.Button18.Location = New System.Drawing.Point(1113, 56)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(29, 26)
        Me.Button18.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Button18, "Verificar Próxima Nota")
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button17.Image = CType(resources.GetObject("Button17.Image"), System.Drawing.Image)
        Me.Button17.Location = New System.Drawing.Point(916, 56)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(29, 26)
        Me.Button17.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.Button17, "Verificar Notas Puladas")
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.Location = New System.Drawing.Point(1080, 55)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(29, 26)
        Me.Button10.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.Button10, "Abrir Nota")
        Me.Button10.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.Button31.Image = CType(resources.GetObject("Button31.Image"), System.Drawing.Image)
        Me.Button31.Location = New System.Drawing.Point(454, 59)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(24, 21)
        Me.Button31.TabIndex = 85
        Me.Button31.UseVisualStyleBackColor = True
        Me.Button33.Image = CType(resources.GetObject("Button33.Image"), System.Drawing.Image)
        Me.Button33.Location = New System.Drawing.Point(257, 95)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(24, 21)
        Me.Button33.TabIndex = 84
        Me.Button33.UseVisualStyleBackColor = True
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.Location = New System.Drawing.Point(286, 58)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(24, 21)
        Me.Button16.TabIndex = 77
        Me.Button16.UseVisualStyleBackColor = True
        Me.AbrirPedido.Image = CType(resources.GetObject("AbrirPedido.Image"), System.Drawing.Image)
        Me.AbrirPedido.Location = New System.Drawing.Point(155, 94)
        Me.AbrirPedido.Name = "AbrirPedido"
        Me.AbrirPedido.Size = New System.Drawing.Size(32, 21)
        Me.AbrirPedido.TabIndex = 73
        Me.AbrirPedido.UseVisualStyleBackColor = True
        Me.ChkFixarCfop.AutoSize = True
        Me.ChkFixarCfop.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkFixarCfop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ChkFixarCfop.Location = New System.Drawing.Point(138, 40)
        Me.ChkFixarCfop.Name = "ChkFixarCfop"
        Me.ChkFixarCfop.Size = New System.Drawing.Size(72, 17)
        Me.ChkFixarCfop.TabIndex = 70
        Me.ChkFixarCfop.Text = "Fixar Cfop"
        Me.ChkFixarCfop.UseVisualStyleBackColor = True
        Me.LabelCliente.AutoSize = True
        Me.LabelCliente.ForeColor = System.Drawing.Color.Red
        Me.LabelCliente.Location = New System.Drawing.Point(361, 82)
        Me.LabelCliente.Name = "LabelCliente"
        Me.LabelCliente.Size = New System.Drawing.Size(0, 13)
        Me.LabelCliente.TabIndex = 87
        Me.Label224.AutoSize = True
        Me.Label224.ForeColor = System.Drawing.Color.Blue
        Me.Label224.Location = New System.Drawing.Point(651, 79)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(104, 13)
        Me.Label224.TabIndex = 89
        Me.Label224.Text = "Intermediador venda"
        Me.ComboIntermediário.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboIntermediário.FormattingEnabled = True
        Me.ComboIntermediário.Location = New System.Drawing.Point(654, 95)
        Me.ComboIntermediário.Name = "ComboIntermediário"
        Me.ComboIntermediário.Size = New System.Drawing.Size(107, 21)
        Me.ComboIntermediário.Sorted = True
        Me.ComboIntermediário.TabIndex = 88
        Me.Credenciadoralbl.AutoSize = True
        Me.Credenciadoralbl.ForeColor = System.Drawing.Color.Blue
        Me.Credenciadoralbl.Location = New System.Drawing.Point(651, 45)
        Me.Credenciadoralbl.Name = "Credenciadoralbl"
        Me.Credenciadoralbl.Size = New System.Drawing.Size(76, 13)
        Me.Credenciadoralbl.TabIndex = 91
        Me.Credenciadoralbl.Text = "Credenciadora"
        Me.ComboCredenciadora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCredenciadora.FormattingEnabled = True
        Me.ComboCredenciadora.Items.AddRange(New Object() {"01 - Visa", "02 - Mastercard", "03 - American Express", "04 - Sorocred", "99 - Outros"})
        Me.ComboCredenciadora.Location = New System.Drawing.Point(654, 58)
        Me.ComboCredenciadora.Name = "ComboCredenciadora"
        Me.ComboCredenciadora.Size = New System.Drawing.Size(108, 21)
        Me.ComboCredenciadora.Sorted = True
        Me.ComboCredenciadora.TabIndex = 90
        Me.Label236.AutoSize = True
        Me.Label236.ForeColor = System.Drawing.Color.Blue
        Me.Label236.Location = New System.Drawing.Point(513, 100)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(78, 13)
        Me.Label236.TabIndex = 93
        Me.Label236.Text = "Nº Autorização"
        Me.Label236.Visible = False
        Me.TextAutorização.Enabled = False
        Me.TextAutorização.Location = New System.Drawing.Point(513, 113)
        Me.TextAutorização.MaxLength = 20
        Me.TextAutorização.Name = "TextAutorização"
        Me.TextAutorização.Size = New System.Drawing.Size(108, 20)
        Me.TextAutorização.TabIndex = 92
        Me.TextAutorização.Visible = False
        Me.ComboDecimal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboDecimal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDecimal.FormattingEnabled = True
        Me.ComboDecimal.Items.AddRange(New Object() {"0.00", "0.0000", "0.000000"})
        Me.ComboDecimal.Location = New System.Drawing.Point(1057, 485)
        Me.ComboDecimal.Name = "ComboDecimal"
        Me.ComboDecimal.Size = New System.Drawing.Size(77, 21)
        Me.ComboDecimal.TabIndex = 94
        Me.Label267.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label267.AutoSize = True
        Me.Label267.ForeColor = System.Drawing.Color.Blue
        Me.Label267.Location = New System.Drawing.Point(795, 123)
        Me.Label267.Name = "Label267"
        Me.Label267.Size = New System.Drawing.Size(117, 13)
        Me.Label267.TabIndex = 96
        Me.Label267.Text = "Tipo NF Debito/Crédito"
        Me.ComboTipoNfCrédito.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboTipoNfCrédito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoNfCrédito.Enabled = False
        Me.ComboTipoNfCrédito.FormattingEnabled = True
        Me.ComboTipoNfCrédito.Location = New System.Drawing.Point(798, 136)
        Me.ComboTipoNfCrédito.Name = "ComboTipoNfCrédito"
        Me.ComboTipoNfCrédito.Size = New System.Drawing.Size(175, 21)
        Me.ComboTipoNfCrédito.TabIndex = 95
        '
        'NotaFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1148, 619)
        Me.Controls.Add(Me.Label267)
        Me.Controls.Add(Me.ComboTipoNfCrédito)
        Me.Controls.Add(Me.ComboDecimal)
        Me.Controls.Add(Me.Label236)
        Me.Controls.Add(Me.TextAutorização)
        Me.Controls.Add(Me.Credenciadoralbl)
        Me.Controls.Add(Me.ComboCredenciadora)
        Me.Controls.Add(Me.Label224)
        Me.Controls.Add(Me.ComboIntermediário)
        Me.Controls.Add(Me.LabelCliente)
        Me.Controls.Add(Me.ChkFixarCfop)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Label211)
        Me.Controls.Add(Me.ComboModelo)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.ChekPermitirICMS)
        Me.Controls.Add(Me.Label169)
        Me.Controls.Add(Me.comboFinalidade)
        Me.Controls.Add(Me.AbrirPedido)
        Me.Controls.Add(Me.Label168)
        Me.Controls.Add(Me.ComboFormaPagto)
        Me.Controls.Add(Me.CheckConsumidorFinal)
        Me.Controls.Add(Me.CheckComprador)
        Me.Controls.Add(Me.ComboEmpresas)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.TipoDocumento)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.NúmeroDaNota)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboCondPagto)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.ComboNatureza)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.DataSaída)
        Me.Controls.Add(Me.DataEmissão)
        Me.Controls.Add(Me.NumPedido)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Nomecli)
        Me.Controls.Add(Me.codcli)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NotaFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nota Fiscal eletrônica"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ComboMenu.ResumeLayout(False)
        Me.ComboMenu.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.Produtos.ResumeLayout(False)
        Me.Produtos.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Item.ResumeLayout(False)
        Me.DetItens.ResumeLayout(False)
        Me.Dados.ResumeLayout(False)
        Me.Dados.PerformLayout()
        Me.Tributos.ResumeLayout(False)
        Me.TxtAliqIva.ResumeLayout(False)
        Me.ICMS.ResumeLayout(False)
        Me.ICMS.PerformLayout()
        Me.Partilha.ResumeLayout(False)
        Me.Partilha.PerformLayout()
        Me.IPI.ResumeLayout(False)
        Me.IPI.PerformLayout()
        Me.PIS.ResumeLayout(False)
        Me.PIS.PerformLayout()
        Me.COFINS.ResumeLayout(False)
        Me.COFINS.PerformLayout()
        Me.Importação.ResumeLayout(False)
        Me.Importação.PerformLayout()
        Me.IBSCBS.ResumeLayout(False)
        Me.IBSCBS.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Informações.ResumeLayout(False)
        Me.Informações.PerformLayout()
        Me.Declaração.ResumeLayout(False)
        Me.Declaração.PerformLayout()
        CType(Me.DataGridViewAdições, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Nfe.ResumeLayout(False)
        Me.Nfe.PerformLayout()
        Me.Emitente.ResumeLayout(False)
        Me.Emitente.PerformLayout()
        Me.Destinatário.ResumeLayout(False)
        Me.Destinatário.PerformLayout()
        Me.GroupEndereçoEntrega.ResumeLayout(False)
        Me.GroupEndereçoEntrega.PerformLayout()
        Me.GroupEndereço.ResumeLayout(False)
        Me.GroupEndereço.PerformLayout()
        Me.NotaReferência.ResumeLayout(False)
        Me.NotaReferência.PerformLayout()
        CType(Me.DataGridViewNFeRef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
