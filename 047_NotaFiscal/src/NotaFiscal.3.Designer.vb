Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NotaFiscal))
        Me.COFINS.Controls.Add(Me.Label104)
        Me.COFINS.Controls.Add(Me.CofinsValor)
        Me.COFINS.Controls.Add(Me.Label103)
        Me.COFINS.Controls.Add(Me.CofinsQtdVendida)
        Me.COFINS.Controls.Add(Me.Label102)
        Me.COFINS.Controls.Add(Me.CofinsAliqVr)
        Me.COFINS.Controls.Add(Me.Label101)
        Me.COFINS.Controls.Add(Me.CofinsAliq)
        Me.COFINS.Controls.Add(Me.Label100)
        Me.COFINS.Controls.Add(Me.CofinsTipoCalc)
        Me.COFINS.Controls.Add(Me.Label99)
        Me.COFINS.Controls.Add(Me.CofinsComboSitTrib)
        Me.COFINS.Location = New System.Drawing.Point(4, 22)
        Me.COFINS.Name = "COFINS"
        Me.COFINS.Size = New System.Drawing.Size(1106, 266)
        Me.COFINS.TabIndex = 3
        Me.COFINS.Text = "COFINS"
        'Button28
        Me.Button28.Image = CType(resources.GetObject("Button28.Image"), System.Drawing.Image)
        Me.Button28.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button28.Location = New System.Drawing.Point(93, 214)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(75, 49)
        Me.Button28.TabIndex = 6
        Me.Button28.Text = "Atualizar"
        Me.Button28.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button28.UseVisualStyleBackColor = True
        'Button29
        Me.Button29.Image = CType(resources.GetObject("Button29.Image"), System.Drawing.Image)
        Me.Button29.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button29.Location = New System.Drawing.Point(12, 214)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(75, 49)
        Me.Button29.TabIndex = 5
        Me.Button29.Text = "Recalcular "
        Me.Button29.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button29.UseVisualStyleBackColor = True
        'Label132
        Me.Label132.AutoSize = True
        Me.Label132.ForeColor = System.Drawing.Color.Blue
        Me.Label132.Location = New System.Drawing.Point(11, 73)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(83, 13)
        Me.Label132.TabIndex = 29
        Me.Label132.Text = "Base de cálculo"
        'CofinsBaseCalc
        Me.CofinsBaseCalc.Location = New System.Drawing.Point(110, 66)
        Me.CofinsBaseCalc.Name = "CofinsBaseCalc"
        Me.CofinsBaseCalc.Size = New System.Drawing.Size(124, 20)
        Me.CofinsBaseCalc.TabIndex = 2
        Me.CofinsBaseCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label112
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(447, 77)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(56, 13)
        Me.Label112.TabIndex = 27
        Me.Label112.Text = "Aliquota %"
        Me.Label112.Visible = False
        'CofinsSTAliq
        Me.CofinsSTAliq.Location = New System.Drawing.Point(547, 70)
        Me.CofinsSTAliq.Name = "CofinsSTAliq"
        Me.CofinsSTAliq.Size = New System.Drawing.Size(124, 20)
        Me.CofinsSTAliq.TabIndex = 26
        Me.CofinsSTAliq.Visible = False
        'Label107
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(447, 144)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(80, 13)
        Me.Label107.TabIndex = 25
        Me.Label107.Text = "Valor Cofins ST"
        Me.Label107.Visible = False
        'CofinsSTValor
        Me.CofinsSTValor.Location = New System.Drawing.Point(547, 137)
        Me.CofinsSTValor.Name = "CofinsSTValor"
        Me.CofinsSTValor.Size = New System.Drawing.Size(124, 20)
        Me.CofinsSTValor.TabIndex = 24
        Me.CofinsSTValor.Visible = False
        'Label108
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(448, 122)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(74, 13)
        Me.Label108.TabIndex = 23
        Me.Label108.Text = "Qtde. vendida"
        Me.Label108.Visible = False
        'CofinsSTQtd
        Me.CofinsSTQtd.Location = New System.Drawing.Point(547, 114)
        Me.CofinsSTQtd.Name = "CofinsSTQtd"
        Me.CofinsSTQtd.Size = New System.Drawing.Size(124, 20)
        Me.CofinsSTQtd.TabIndex = 22
        Me.CofinsSTQtd.Visible = False
        'Label109
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(448, 99)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(62, 13)
        Me.Label109.TabIndex = 21
        Me.Label109.Text = "Aliquota R$"
        Me.Label109.Visible = False
        'CofinsSTAliqVr
        Me.CofinsSTAliqVr.Location = New System.Drawing.Point(547, 92)
        Me.CofinsSTAliqVr.Name = "CofinsSTAliqVr"
        Me.CofinsSTAliqVr.Size = New System.Drawing.Size(124, 20)
        Me.CofinsSTAliqVr.TabIndex = 20
        Me.CofinsSTAliqVr.Visible = False
        'Label110
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(447, 56)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(83, 13)
        Me.Label110.TabIndex = 19
        Me.Label110.Text = "Base de cálculo"
        Me.Label110.Visible = False
        'CofinsSTBase
        Me.CofinsSTBase.Location = New System.Drawing.Point(546, 49)
        Me.CofinsSTBase.Name = "CofinsSTBase"
        Me.CofinsSTBase.Size = New System.Drawing.Size(124, 20)
        Me.CofinsSTBase.TabIndex = 18
        Me.CofinsSTBase.Visible = False
        'Label111
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(446, 34)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(81, 13)
        Me.Label111.TabIndex = 17
        Me.Label111.Text = "Tipo de Cálculo"
        Me.Label111.Visible = False
        'CofinsSTTipoCalc
        Me.CofinsSTTipoCalc.FormattingEnabled = True
        Me.CofinsSTTipoCalc.Location = New System.Drawing.Point(546, 26)
        Me.CofinsSTTipoCalc.Name = "CofinsSTTipoCalc"
        Me.CofinsSTTipoCalc.Size = New System.Drawing.Size(212, 21)
        Me.CofinsSTTipoCalc.TabIndex = 16
        Me.CofinsSTTipoCalc.Visible = False
        'Label106
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(572, 5)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(63, 13)
        Me.Label106.TabIndex = 13
        Me.Label106.Text = "COFINS ST"
        Me.Label106.Visible = False
        'Label105
        Me.Label105.AutoSize = True
        Me.Label105.ForeColor = System.Drawing.Color.Red
        Me.Label105.Location = New System.Drawing.Point(108, 5)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(46, 13)
        Me.Label105.TabIndex = 12
        Me.Label105.Text = "COFINS"
        'Label104
        Me.Label104.AutoSize = True
        Me.Label104.ForeColor = System.Drawing.Color.Blue
        Me.Label104.Location = New System.Drawing.Point(11, 117)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(66, 13)
        Me.Label104.TabIndex = 11
        Me.Label104.Text = "Valor Cofins "
        'CofinsValor
        Me.CofinsValor.Location = New System.Drawing.Point(111, 110)
        Me.CofinsValor.Name = "CofinsValor"
        Me.CofinsValor.Size = New System.Drawing.Size(124, 20)
        Me.CofinsValor.TabIndex = 4
        Me.CofinsValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label103
        Me.Label103.AutoSize = True
        Me.Label103.ForeColor = System.Drawing.Color.Blue
        Me.Label103.Location = New System.Drawing.Point(445, 191)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(74, 13)
        Me.Label103.TabIndex = 9
        Me.Label103.Text = "Qtde. vendida"
        Me.Label103.Visible = False
        'CofinsQtdVendida
        Me.CofinsQtdVendida.Location = New System.Drawing.Point(547, 183)
        Me.CofinsQtdVendida.Name = "CofinsQtdVendida"
        Me.CofinsQtdVendida.Size = New System.Drawing.Size(124, 20)
        Me.CofinsQtdVendida.TabIndex = 8
        Me.CofinsQtdVendida.Visible = False
        'Label102
        Me.Label102.AutoSize = True
        Me.Label102.ForeColor = System.Drawing.Color.Blue
        Me.Label102.Location = New System.Drawing.Point(445, 168)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(62, 13)
        Me.Label102.TabIndex = 7
        Me.Label102.Text = "Aliquota R$"
        Me.Label102.Visible = False
        'CofinsAliqVr
        Me.CofinsAliqVr.Location = New System.Drawing.Point(547, 161)
        Me.CofinsAliqVr.Name = "CofinsAliqVr"
        Me.CofinsAliqVr.Size = New System.Drawing.Size(124, 20)
        Me.CofinsAliqVr.TabIndex = 6
        Me.CofinsAliqVr.Visible = False
        'Label101
        Me.Label101.AutoSize = True
        Me.Label101.ForeColor = System.Drawing.Color.Blue
        Me.Label101.Location = New System.Drawing.Point(9, 95)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(56, 13)
        Me.Label101.TabIndex = 5
        Me.Label101.Text = "Aliquota %"
        'CofinsAliq
        Me.CofinsAliq.Location = New System.Drawing.Point(111, 88)
        Me.CofinsAliq.Name = "CofinsAliq"
        Me.CofinsAliq.Size = New System.Drawing.Size(124, 20)
        Me.CofinsAliq.TabIndex = 3
        Me.CofinsAliq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label100
        Me.Label100.AutoSize = True
        Me.Label100.ForeColor = System.Drawing.Color.Blue
        Me.Label100.Location = New System.Drawing.Point(9, 51)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(81, 13)
        Me.Label100.TabIndex = 3
        Me.Label100.Text = "Tipo de Cálculo"
        'CofinsTipoCalc
        Me.CofinsTipoCalc.FormattingEnabled = True
        Me.CofinsTipoCalc.Location = New System.Drawing.Point(110, 43)
        Me.CofinsTipoCalc.Name = "CofinsTipoCalc"
        Me.CofinsTipoCalc.Size = New System.Drawing.Size(212, 21)
        Me.CofinsTipoCalc.TabIndex = 1
        'Label99
        Me.Label99.AutoSize = True
        Me.Label99.ForeColor = System.Drawing.Color.Blue
        Me.Label99.Location = New System.Drawing.Point(9, 29)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(96, 13)
        Me.Label99.TabIndex = 1
        Me.Label99.Text = "Situação Tributária"
        'CofinsComboSitTrib
        Me.CofinsComboSitTrib.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CofinsComboSitTrib.FormattingEnabled = True
        Me.CofinsComboSitTrib.Location = New System.Drawing.Point(110, 21)
        Me.CofinsComboSitTrib.Name = "CofinsComboSitTrib"
        Me.CofinsComboSitTrib.Size = New System.Drawing.Size(310, 21)
        Me.CofinsComboSitTrib.TabIndex = 0
        'Importação
        Me.Importação.BackColor = System.Drawing.Color.LightGray
        Me.Importação.Controls.Add(Me.ImportaçãoImposto)
        Me.Importação.Controls.Add(Me.Label116)
        Me.Importação.Controls.Add(Me.ImportaçãoIOF)
        Me.Importação.Controls.Add(Me.Label115)
        Me.Importação.Controls.Add(Me.ImportaçãoAduaneira)
        Me.Importação.Controls.Add(Me.Label114)
        Me.Importação.Controls.Add(Me.ImportaçãoBase)
        Me.Importação.Controls.Add(Me.Label113)
        Me.Importação.Location = New System.Drawing.Point(4, 22)
        Me.Importação.Name = "Importação"
        Me.Importação.Size = New System.Drawing.Size(1106, 266)
        Me.Importação.TabIndex = 4
        Me.Importação.Text = "Importação"
        'ImportaçãoImposto
        Me.ImportaçãoImposto.Location = New System.Drawing.Point(154, 75)
        Me.ImportaçãoImposto.Name = "ImportaçãoImposto"
        Me.ImportaçãoImposto.Size = New System.Drawing.Size(121, 20)
        Me.ImportaçãoImposto.TabIndex = 7
        'Label116
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(11, 82)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(142, 13)
        Me.Label116.TabIndex = 6
        Me.Label116.Text = "Valor Imposto de Importação"
        'ImportaçãoIOF
        Me.ImportaçãoIOF.Location = New System.Drawing.Point(154, 53)
        Me.ImportaçãoIOF.Name = "ImportaçãoIOF"
        Me.ImportaçãoIOF.Size = New System.Drawing.Size(121, 20)
        Me.ImportaçãoIOF.TabIndex = 5
        'Label115
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(11, 60)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(51, 13)
        Me.Label115.TabIndex = 4
        Me.Label115.Text = "Valor IOF"
        'ImportaçãoAduaneira
        Me.ImportaçãoAduaneira.Location = New System.Drawing.Point(154, 31)
        Me.ImportaçãoAduaneira.Name = "ImportaçãoAduaneira"
        Me.ImportaçãoAduaneira.Size = New System.Drawing.Size(121, 20)
        Me.ImportaçãoAduaneira.TabIndex = 3
        'Label114
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(11, 39)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(137, 13)
        Me.Label114.TabIndex = 2
        Me.Label114.Text = "Valor Despesas Aduaneiras"
        'ImportaçãoBase
        Me.ImportaçãoBase.Location = New System.Drawing.Point(154, 10)
        Me.ImportaçãoBase.Name = "ImportaçãoBase"
        Me.ImportaçãoBase.Size = New System.Drawing.Size(121, 20)
        Me.ImportaçãoBase.TabIndex = 1
        'Label113
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(11, 17)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(111, 13)
        Me.Label113.TabIndex = 0
        Me.Label113.Text = "Valor Base de Cálculo"
        'ISSQN
        Me.ISSQN.BackColor = System.Drawing.Color.DarkGray
        Me.ISSQN.Location = New System.Drawing.Point(4, 22)
        Me.ISSQN.Name = "ISSQN"
        Me.ISSQN.Size = New System.Drawing.Size(1106, 266)
        Me.ISSQN.TabIndex = 5
        Me.ISSQN.Text = "ISSQN"
        'IBSCBS
        Me.IBSCBS.BackColor = System.Drawing.Color.LightGray
        Me.IBSCBS.Controls.Add(Me.GroupBox6)
        Me.IBSCBS.Controls.Add(Me.Button41)
        Me.IBSCBS.Controls.Add(Me.Button42)
        Me.IBSCBS.Controls.Add(Me.Button43)
        Me.IBSCBS.Controls.Add(Me.GroupBox5)
        Me.IBSCBS.Controls.Add(Me.GroupBox4)
        Me.IBSCBS.Controls.Add(Me.GroupBox3)
        Me.IBSCBS.Controls.Add(Me.txtIBSCBS_BaseCalc)
        Me.IBSCBS.Controls.Add(Me.Label240)
        Me.IBSCBS.Controls.Add(Me.txtIBSCBS_cClassTrib)
        Me.IBSCBS.Controls.Add(Me.Label239)
        Me.IBSCBS.Controls.Add(Me.Label238)
        Me.IBSCBS.Controls.Add(Me.txtIBSCBS_CST)
        Me.IBSCBS.Location = New System.Drawing.Point(4, 22)
        Me.IBSCBS.Name = "IBSCBS"
        Me.IBSCBS.Padding = New System.Windows.Forms.Padding(3)
        Me.IBSCBS.Size = New System.Drawing.Size(1114, 292)
        Me.IBSCBS.TabIndex = 4
        Me.IBSCBS.Text = "IBS/CBS"
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_vTribRegCBS)
        Me.GroupBox6.Controls.Add(Me.Label269)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_cClassTribReg)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_CSTRe)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_pAliqEfetRegCBS)
        Me.GroupBox6.Controls.Add(Me.Label270)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_vTribRegIBSMun)
        Me.GroupBox6.Controls.Add(Me.Label271)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_pAliqEfetRegIBSMun)
        Me.GroupBox6.Controls.Add(Me.Label272)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_vTribRegIBSUF)
        Me.GroupBox6.Controls.Add(Me.Label273)
        Me.GroupBox6.Controls.Add(Me.txtTribRegular_pAliqEfetRegIBSUF)
        Me.GroupBox6.Controls.Add(Me.Label274)
        Me.GroupBox6.Controls.Add(Me.Label275)
        Me.GroupBox6.Controls.Add(Me.Label276)
        Me.GroupBox6.Location = New System.Drawing.Point(888, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(214, 277)
        Me.GroupBox6.TabIndex = 34
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Trib Regular "
        'txtTribRegular_vTribRegCBS
        Me.txtTribRegular_vTribRegCBS.Location = New System.Drawing.Point(126, 200)
        Me.txtTribRegular_vTribRegCBS.Name = "txtTribRegular_vTribRegCBS"
        Me.txtTribRegular_vTribRegCBS.Size = New System.Drawing.Size(78, 20)
        Me.txtTribRegular_vTribRegCBS.TabIndex = 29
        Me.txtTribRegular_vTribRegCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label269
        Me.Label269.AutoSize = True
        Me.Label269.Location = New System.Drawing.Point(8, 207)
        Me.Label269.Name = "Label269"
        Me.Label269.Size = New System.Drawing.Size(85, 13)
        Me.Label269.TabIndex = 28
        Me.Label269.Text = "Vr Trib Reg CBS"
        'txtTribRegular_cClassTribReg
        Me.txtTribRegular_cClassTribReg.Location = New System.Drawing.Point(99, 45)
        Me.txtTribRegular_cClassTribReg.Name = "txtTribRegular_cClassTribReg"
        Me.txtTribRegular_cClassTribReg.Size = New System.Drawing.Size(105, 20)
        Me.txtTribRegular_cClassTribReg.TabIndex = 27
        'txtTribRegular_CSTRe
        Me.txtTribRegular_CSTRe.Location = New System.Drawing.Point(98, 19)
        Me.txtTribRegular_CSTRe.Name = "txtTribRegular_CSTRe"
        Me.txtTribRegular_CSTRe.Size = New System.Drawing.Size(105, 20)
        Me.txtTribRegular_CSTRe.TabIndex = 26
        'txtTribRegular_pAliqEfetRegCBS
        Me.txtTribRegular_pAliqEfetRegCBS.Location = New System.Drawing.Point(126, 174)
        Me.txtTribRegular_pAliqEfetRegCBS.Name = "txtTribRegular_pAliqEfetRegCBS"
        Me.txtTribRegular_pAliqEfetRegCBS.Size = New System.Drawing.Size(78, 20)
        Me.txtTribRegular_pAliqEfetRegCBS.TabIndex = 21
        Me.txtTribRegular_pAliqEfetRegCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label270
        Me.Label270.AutoSize = True
        Me.Label270.Location = New System.Drawing.Point(8, 181)
        Me.Label270.Name = "Label270"
        Me.Label270.Size = New System.Drawing.Size(102, 13)
        Me.Label270.TabIndex = 20
        Me.Label270.Text = "p Aliq Efet Reg CBS"
        'txtTribRegular_vTribRegIBSMun
        Me.txtTribRegular_vTribRegIBSMun.Location = New System.Drawing.Point(126, 148)
        Me.txtTribRegular_vTribRegIBSMun.Name = "txtTribRegular_vTribRegIBSMun"
        Me.txtTribRegular_vTribRegIBSMun.Size = New System.Drawing.Size(78, 20)
        Me.txtTribRegular_vTribRegIBSMun.TabIndex = 19
        Me.txtTribRegular_vTribRegIBSMun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label271
        Me.Label271.AutoSize = True
        Me.Label271.Location = New System.Drawing.Point(8, 155)
        Me.Label271.Name = "Label271"
        Me.Label271.Size = New System.Drawing.Size(102, 13)
        Me.Label271.TabIndex = 18
        Me.Label271.Text = "Vr Trib Reg IBSMun"
        'txtTribRegular_pAliqEfetRegIBSMun
        Me.txtTribRegular_pAliqEfetRegIBSMun.Location = New System.Drawing.Point(126, 123)
        Me.txtTribRegular_pAliqEfetRegIBSMun.Name = "txtTribRegular_pAliqEfetRegIBSMun"
        Me.txtTribRegular_pAliqEfetRegIBSMun.Size = New System.Drawing.Size(77, 20)
        Me.txtTribRegular_pAliqEfetRegIBSMun.TabIndex = 17
        Me.txtTribRegular_pAliqEfetRegIBSMun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label272
        Me.Label272.AutoSize = True
        Me.Label272.Location = New System.Drawing.Point(7, 130)
        Me.Label272.Name = "Label272"
        Me.Label272.Size = New System.Drawing.Size(119, 13)
        Me.Label272.TabIndex = 16
        Me.Label272.Text = "p Aliq Efet Reg IBSMun"
        'txtTribRegular_vTribRegIBSUF
        Me.txtTribRegular_vTribRegIBSUF.Location = New System.Drawing.Point(126, 97)
        Me.txtTribRegular_vTribRegIBSUF.Name = "txtTribRegular_vTribRegIBSUF"
        Me.txtTribRegular_vTribRegIBSUF.Size = New System.Drawing.Size(78, 20)
        Me.txtTribRegular_vTribRegIBSUF.TabIndex = 15
        Me.txtTribRegular_vTribRegIBSUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label273
        Me.Label273.AutoSize = True
        Me.Label273.Location = New System.Drawing.Point(8, 104)
        Me.Label273.Name = "Label273"
        Me.Label273.Size = New System.Drawing.Size(95, 13)
        Me.Label273.TabIndex = 14
        Me.Label273.Text = "Vr Trib Reg IBSUF"
        'txtTribRegular_pAliqEfetRegIBSUF
        Me.txtTribRegular_pAliqEfetRegIBSUF.Location = New System.Drawing.Point(126, 71)
        Me.txtTribRegular_pAliqEfetRegIBSUF.Name = "txtTribRegular_pAliqEfetRegIBSUF"
        Me.txtTribRegular_pAliqEfetRegIBSUF.Size = New System.Drawing.Size(78, 20)
        Me.txtTribRegular_pAliqEfetRegIBSUF.TabIndex = 13
        Me.txtTribRegular_pAliqEfetRegIBSUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label274
        Me.Label274.AutoSize = True
        Me.Label274.Location = New System.Drawing.Point(8, 78)
        Me.Label274.Name = "Label274"
        Me.Label274.Size = New System.Drawing.Size(112, 13)
        Me.Label274.TabIndex = 12
        Me.Label274.Text = "p Aliq Efet Reg IBSUF"
        'Label275
        Me.Label275.AutoSize = True
        Me.Label275.Location = New System.Drawing.Point(8, 52)
        Me.Label275.Name = "Label275"
        Me.Label275.Size = New System.Drawing.Size(85, 13)
        Me.Label275.TabIndex = 10
        Me.Label275.Text = "c Class Trib Reg"
        'Label276
        Me.Label276.AutoSize = True
        Me.Label276.Location = New System.Drawing.Point(8, 26)
        Me.Label276.Name = "Label276"
        Me.Label276.Size = New System.Drawing.Size(45, 13)
        Me.Label276.TabIndex = 8
        Me.Label276.Text = "CST Re"
        'Button41
        Me.Button41.Image = CType(resources.GetObject("Button41.Image"), System.Drawing.Image)
        Me.Button41.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button41.Location = New System.Drawing.Point(162, 232)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(75, 49)
        Me.Button41.TabIndex = 137
        Me.Button41.Text = "Limpar valores"
        Me.Button41.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button41.UseVisualStyleBackColor = True
        'Button42
        Me.Button42.Image = CType(resources.GetObject("Button42.Image"), System.Drawing.Image)
        Me.Button42.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button42.Location = New System.Drawing.Point(84, 232)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(75, 49)
        Me.Button42.TabIndex = 136
        Me.Button42.Text = "Atualizar"
        Me.Button42.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button42.UseVisualStyleBackColor = True
        'Button43
        Me.Button43.Image = CType(resources.GetObject("Button43.Image"), System.Drawing.Image)
        Me.Button43.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button43.Location = New System.Drawing.Point(6, 232)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(75, 49)
        Me.Button43.TabIndex = 135
        Me.Button43.Text = "Recalcular "
        Me.Button43.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button43.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.txtCBS_vCredPres)
        Me.GroupBox5.Controls.Add(Me.Label264)
        Me.GroupBox5.Controls.Add(Me.txtCBS_pCredPres)
        Me.GroupBox5.Controls.Add(Me.Label265)
        Me.GroupBox5.Controls.Add(Me.txtCBS_cCredPres)
        Me.GroupBox5.Controls.Add(Me.Label266)
        Me.GroupBox5.Controls.Add(Me.txtCBS_vCBS)
        Me.GroupBox5.Controls.Add(Me.txtCBS_pCBS)
        Me.GroupBox5.Controls.Add(Me.txtCBS_pAliqEfet)
        Me.GroupBox5.Controls.Add(Me.Label241)
        Me.GroupBox5.Controls.Add(Me.txtCBS_pRedAliq)
        Me.GroupBox5.Controls.Add(Me.Label248)
        Me.GroupBox5.Controls.Add(Me.txtCBS_vDevTrib)
        Me.GroupBox5.Controls.Add(Me.Label249)
        Me.GroupBox5.Controls.Add(Me.txtCBS_vDIF)
        Me.GroupBox5.Controls.Add(Me.Label250)
        Me.GroupBox5.Controls.Add(Me.txtCBS_pDIF)
        Me.GroupBox5.Controls.Add(Me.Label251)
        Me.GroupBox5.Controls.Add(Me.Label259)
        Me.GroupBox5.Controls.Add(Me.Label260)
        Me.GroupBox5.Location = New System.Drawing.Point(675, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(222, 277)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " CBS"
        'txtCBS_vCredPres
        Me.txtCBS_vCredPres.Location = New System.Drawing.Point(99, 251)
        Me.txtCBS_vCredPres.Name = "txtCBS_vCredPres"
        Me.txtCBS_vCredPres.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_vCredPres.TabIndex = 33
        Me.txtCBS_vCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label264
        Me.Label264.AutoSize = True
        Me.Label264.Location = New System.Drawing.Point(8, 258)
        Me.Label264.Name = "Label264"
        Me.Label264.Size = New System.Drawing.Size(68, 13)
        Me.Label264.TabIndex = 32
        Me.Label264.Text = "vr. Cred Pres"
        'txtCBS_pCredPres
        Me.txtCBS_pCredPres.Location = New System.Drawing.Point(99, 226)
        Me.txtCBS_pCredPres.Name = "txtCBS_pCredPres"
        Me.txtCBS_pCredPres.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_pCredPres.TabIndex = 31
        Me.txtCBS_pCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label265
        Me.Label265.AutoSize = True
        Me.Label265.Location = New System.Drawing.Point(8, 233)
        Me.Label265.Name = "Label265"
        Me.Label265.Size = New System.Drawing.Size(77, 13)
        Me.Label265.TabIndex = 30
        Me.Label265.Text = "perc Cred Pres"
        'txtCBS_cCredPres
        Me.txtCBS_cCredPres.Location = New System.Drawing.Point(99, 200)
        Me.txtCBS_cCredPres.Name = "txtCBS_cCredPres"
        Me.txtCBS_cCredPres.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_cCredPres.TabIndex = 29
        Me.txtCBS_cCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label266
        Me.Label266.AutoSize = True
        Me.Label266.Location = New System.Drawing.Point(8, 207)
        Me.Label266.Name = "Label266"
        Me.Label266.Size = New System.Drawing.Size(62, 13)
        Me.Label266.TabIndex = 28
        Me.Label266.Text = "c Cred Pres"
        'txtCBS_vCBS
        Me.txtCBS_vCBS.Location = New System.Drawing.Point(99, 45)
        Me.txtCBS_vCBS.Name = "txtCBS_vCBS"
        Me.txtCBS_vCBS.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_vCBS.TabIndex = 27
        Me.txtCBS_vCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtCBS_pCBS
        Me.txtCBS_pCBS.Location = New System.Drawing.Point(98, 19)
        Me.txtCBS_pCBS.Name = "txtCBS_pCBS"
        Me.txtCBS_pCBS.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_pCBS.TabIndex = 26
        Me.txtCBS_pCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtCBS_pAliqEfet
        Me.txtCBS_pAliqEfet.Location = New System.Drawing.Point(99, 174)
        Me.txtCBS_pAliqEfet.Name = "txtCBS_pAliqEfet"
        Me.txtCBS_pAliqEfet.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_pAliqEfet.TabIndex = 21
        Me.txtCBS_pAliqEfet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label241
        Me.Label241.AutoSize = True
        Me.Label241.Location = New System.Drawing.Point(8, 181)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(77, 13)
        Me.Label241.TabIndex = 20
        Me.Label241.Text = "Perc. Aliq Efet."
        'txtCBS_pRedAliq
        Me.txtCBS_pRedAliq.Location = New System.Drawing.Point(99, 148)
        Me.txtCBS_pRedAliq.Name = "txtCBS_pRedAliq"
        Me.txtCBS_pRedAliq.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_pRedAliq.TabIndex = 19
        Me.txtCBS_pRedAliq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label248
        Me.Label248.AutoSize = True
        Me.Label248.Location = New System.Drawing.Point(8, 155)
        Me.Label248.Name = "Label248"
        Me.Label248.Size = New System.Drawing.Size(78, 13)
        Me.Label248.TabIndex = 18
        Me.Label248.Text = "Perc. Red. Aliq"
        'txtCBS_vDevTrib
        Me.txtCBS_vDevTrib.Location = New System.Drawing.Point(98, 123)
        Me.txtCBS_vDevTrib.Name = "txtCBS_vDevTrib"
        Me.txtCBS_vDevTrib.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_vDevTrib.TabIndex = 17
        Me.txtCBS_vDevTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label249
        Me.Label249.AutoSize = True
        Me.Label249.Location = New System.Drawing.Point(7, 130)
        Me.Label249.Name = "Label249"
        Me.Label249.Size = New System.Drawing.Size(67, 13)
        Me.Label249.TabIndex = 16
        Me.Label249.Text = "Vr. Dev Trib "
        'txtCBS_vDIF
        Me.txtCBS_vDIF.Location = New System.Drawing.Point(99, 97)
        Me.txtCBS_vDIF.Name = "txtCBS_vDIF"
        Me.txtCBS_vDIF.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_vDIF.TabIndex = 15
        Me.txtCBS_vDIF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label250
        Me.Label250.AutoSize = True
        Me.Label250.Location = New System.Drawing.Point(8, 104)
        Me.Label250.Name = "Label250"
        Me.Label250.Size = New System.Drawing.Size(42, 13)
        Me.Label250.TabIndex = 14
        Me.Label250.Text = "Vr. Dif. "
        'txtCBS_pDIF
        Me.txtCBS_pDIF.Location = New System.Drawing.Point(99, 71)
        Me.txtCBS_pDIF.Name = "txtCBS_pDIF"
        Me.txtCBS_pDIF.Size = New System.Drawing.Size(105, 20)
        Me.txtCBS_pDIF.TabIndex = 13
        Me.txtCBS_pDIF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label251
        Me.Label251.AutoSize = True
        Me.Label251.Location = New System.Drawing.Point(8, 78)
        Me.Label251.Name = "Label251"
        Me.Label251.Size = New System.Drawing.Size(54, 13)
        Me.Label251.TabIndex = 12
        Me.Label251.Text = "Perc Dif.  "
        'Label259
        Me.Label259.AutoSize = True
        Me.Label259.Location = New System.Drawing.Point(8, 52)
        Me.Label259.Name = "Label259"
        Me.Label259.Size = New System.Drawing.Size(47, 13)
        Me.Label259.TabIndex = 10
        Me.Label259.Text = "Vr.  CBS"
        'Label260
        Me.Label260.AutoSize = True
        Me.Label260.Location = New System.Drawing.Point(8, 26)
        Me.Label260.Name = "Label260"
        Me.Label260.Size = New System.Drawing.Size(59, 13)
        Me.Label260.TabIndex = 8
        Me.Label260.Text = "Perc.  CBS"
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_vIBSMun)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_pIBSMun)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_pAliqEfet)
        Me.GroupBox4.Controls.Add(Me.Label252)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_pRedAliq)
        Me.GroupBox4.Controls.Add(Me.Label253)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_vDevTrib)
        Me.GroupBox4.Controls.Add(Me.Label254)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_vDif)
        Me.GroupBox4.Controls.Add(Me.Label255)
        Me.GroupBox4.Controls.Add(Me.txtIBSMUN_pDif)
        Me.GroupBox4.Controls.Add(Me.Label256)
        Me.GroupBox4.Controls.Add(Me.Label257)
        Me.GroupBox4.Controls.Add(Me.Label258)
        Me.GroupBox4.Location = New System.Drawing.Point(453, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 277)
        Me.GroupBox4.TabIndex = 26
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " IBS MUN "
        'txtIBSMUN_vIBSMun
        Me.txtIBSMUN_vIBSMun.Location = New System.Drawing.Point(99, 45)
        Me.txtIBSMUN_vIBSMun.Name = "txtIBSMUN_vIBSMun"
        Me.txtIBSMUN_vIBSMun.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_vIBSMun.TabIndex = 27
        Me.txtIBSMUN_vIBSMun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtIBSMUN_pIBSMun
        Me.txtIBSMUN_pIBSMun.Location = New System.Drawing.Point(98, 19)
        Me.txtIBSMUN_pIBSMun.Name = "txtIBSMUN_pIBSMun"
        Me.txtIBSMUN_pIBSMun.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_pIBSMun.TabIndex = 26
        Me.txtIBSMUN_pIBSMun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtIBSMUN_pAliqEfet
        Me.txtIBSMUN_pAliqEfet.Location = New System.Drawing.Point(99, 174)
        Me.txtIBSMUN_pAliqEfet.Name = "txtIBSMUN_pAliqEfet"
        Me.txtIBSMUN_pAliqEfet.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_pAliqEfet.TabIndex = 21
        Me.txtIBSMUN_pAliqEfet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label252
        Me.Label252.AutoSize = True
        Me.Label252.Location = New System.Drawing.Point(8, 181)
        Me.Label252.Name = "Label252"
        Me.Label252.Size = New System.Drawing.Size(77, 13)
        Me.Label252.TabIndex = 20
        Me.Label252.Text = "Perc. Aliq Efet."
        'txtIBSMUN_pRedAliq
        Me.txtIBSMUN_pRedAliq.Location = New System.Drawing.Point(99, 148)
        Me.txtIBSMUN_pRedAliq.Name = "txtIBSMUN_pRedAliq"
        Me.txtIBSMUN_pRedAliq.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_pRedAliq.TabIndex = 19
        Me.txtIBSMUN_pRedAliq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label253
        Me.Label253.AutoSize = True
        Me.Label253.Location = New System.Drawing.Point(8, 155)
        Me.Label253.Name = "Label253"
        Me.Label253.Size = New System.Drawing.Size(78, 13)
        Me.Label253.TabIndex = 18
        Me.Label253.Text = "Perc. Red. Aliq"
        'txtIBSMUN_vDevTrib
        Me.txtIBSMUN_vDevTrib.Location = New System.Drawing.Point(98, 123)
        Me.txtIBSMUN_vDevTrib.Name = "txtIBSMUN_vDevTrib"
        Me.txtIBSMUN_vDevTrib.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_vDevTrib.TabIndex = 17
        Me.txtIBSMUN_vDevTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label254
        Me.Label254.AutoSize = True
        Me.Label254.Location = New System.Drawing.Point(7, 130)
        Me.Label254.Name = "Label254"
        Me.Label254.Size = New System.Drawing.Size(67, 13)
        Me.Label254.TabIndex = 16
        Me.Label254.Text = "Vr. Dev Trib "
        'txtIBSMUN_vDif
        Me.txtIBSMUN_vDif.Location = New System.Drawing.Point(98, 97)
        Me.txtIBSMUN_vDif.Name = "txtIBSMUN_vDif"
        Me.txtIBSMUN_vDif.Size = New System.Drawing.Size(106, 20)
        Me.txtIBSMUN_vDif.TabIndex = 15
        Me.txtIBSMUN_vDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label255
        Me.Label255.AutoSize = True
        Me.Label255.Location = New System.Drawing.Point(8, 104)
        Me.Label255.Name = "Label255"
        Me.Label255.Size = New System.Drawing.Size(42, 13)
        Me.Label255.TabIndex = 14
        Me.Label255.Text = "Vr. Dif. "
        'txtIBSMUN_pDif
        Me.txtIBSMUN_pDif.Location = New System.Drawing.Point(99, 71)
        Me.txtIBSMUN_pDif.Name = "txtIBSMUN_pDif"
        Me.txtIBSMUN_pDif.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSMUN_pDif.TabIndex = 13
        Me.txtIBSMUN_pDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label256
        Me.Label256.AutoSize = True
        Me.Label256.Location = New System.Drawing.Point(8, 78)
        Me.Label256.Name = "Label256"
        Me.Label256.Size = New System.Drawing.Size(54, 13)
        Me.Label256.TabIndex = 12
        Me.Label256.Text = "Perc Dif.  "
        'Label257
        Me.Label257.AutoSize = True
        Me.Label257.Location = New System.Drawing.Point(8, 52)
        Me.Label257.Name = "Label257"
        Me.Label257.Size = New System.Drawing.Size(67, 13)
        Me.Label257.TabIndex = 10
        Me.Label257.Text = "Vr.  IBS Mun"
        'Label258
        Me.Label258.AutoSize = True
        Me.Label258.Location = New System.Drawing.Point(8, 26)
        Me.Label258.Name = "Label258"
        Me.Label258.Size = New System.Drawing.Size(79, 13)
        Me.Label258.TabIndex = 8
        Me.Label258.Text = "Perc.  IBS Mun"
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.txtIBS_vCredPres)
        Me.GroupBox3.Controls.Add(Me.Label263)
        Me.GroupBox3.Controls.Add(Me.txtIBS_pCredPres)
        Me.GroupBox3.Controls.Add(Me.Label262)
        Me.GroupBox3.Controls.Add(Me.txtIBS_cCredPres)
        Me.GroupBox3.Controls.Add(Me.Label261)
        Me.GroupBox3.Controls.Add(Me.txtIBSUF_pAliqEfet)
        Me.GroupBox3.Controls.Add(Me.Label247)
        Me.GroupBox3.Controls.Add(Me.txtIBSUF_pRedAliq)
        Me.GroupBox3.Controls.Add(Me.Label246)
        Me.GroupBox3.Controls.Add(Me.txtIBSUF_vDevTrib)
        Me.GroupBox3.Controls.Add(Me.Label244)
        Me.GroupBox3.Controls.Add(Me.txtIBSUF_vDif)
        Me.GroupBox3.Controls.Add(Me.label245)
        Me.GroupBox3.Controls.Add(Me.txtIBSUF_pDif)
        Me.GroupBox3.Controls.Add(Me.Label243)
        Me.GroupBox3.Controls.Add(Me.txtibscbs_vIBSUF)
        Me.GroupBox3.Controls.Add(Me.txtVrIBSUF)
        Me.GroupBox3.Controls.Add(Me.txtibscbs_pIBSUF)
        Me.GroupBox3.Controls.Add(Me.Label242)
        Me.GroupBox3.Location = New System.Drawing.Point(243, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(215, 277)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " IBS UF "
        'txtIBS_vCredPres
        Me.txtIBS_vCredPres.Location = New System.Drawing.Point(99, 251)
        Me.txtIBS_vCredPres.Name = "txtIBS_vCredPres"
        Me.txtIBS_vCredPres.Size = New System.Drawing.Size(103, 20)
        Me.txtIBS_vCredPres.TabIndex = 27
        Me.txtIBS_vCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label263
        Me.Label263.AutoSize = True
        Me.Label263.Location = New System.Drawing.Point(6, 258)
        Me.Label263.Name = "Label263"
        Me.Label263.Size = New System.Drawing.Size(68, 13)
        Me.Label263.TabIndex = 26
        Me.Label263.Text = "vr. Cred Pres"
        'txtIBS_pCredPres
        Me.txtIBS_pCredPres.Location = New System.Drawing.Point(99, 226)
        Me.txtIBS_pCredPres.Name = "txtIBS_pCredPres"
        Me.txtIBS_pCredPres.Size = New System.Drawing.Size(103, 20)
        Me.txtIBS_pCredPres.TabIndex = 25
        Me.txtIBS_pCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label262
        Me.Label262.AutoSize = True
        Me.Label262.Location = New System.Drawing.Point(6, 233)
        Me.Label262.Name = "Label262"
        Me.Label262.Size = New System.Drawing.Size(77, 13)
        Me.Label262.TabIndex = 24
        Me.Label262.Text = "perc Cred Pres"
        'txtIBS_cCredPres
        Me.txtIBS_cCredPres.Location = New System.Drawing.Point(99, 200)
        Me.txtIBS_cCredPres.Name = "txtIBS_cCredPres"
        Me.txtIBS_cCredPres.Size = New System.Drawing.Size(103, 20)
        Me.txtIBS_cCredPres.TabIndex = 23
        Me.txtIBS_cCredPres.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label261
        Me.Label261.AutoSize = True
        Me.Label261.Location = New System.Drawing.Point(6, 207)
        Me.Label261.Name = "Label261"
        Me.Label261.Size = New System.Drawing.Size(62, 13)
        Me.Label261.TabIndex = 22
        Me.Label261.Text = "c Cred Pres"
        'txtIBSUF_pAliqEfet
        Me.txtIBSUF_pAliqEfet.Location = New System.Drawing.Point(99, 174)
        Me.txtIBSUF_pAliqEfet.Name = "txtIBSUF_pAliqEfet"
        Me.txtIBSUF_pAliqEfet.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSUF_pAliqEfet.TabIndex = 21
        Me.txtIBSUF_pAliqEfet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label247
        Me.Label247.AutoSize = True
        Me.Label247.Location = New System.Drawing.Point(8, 181)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(77, 13)
        Me.Label247.TabIndex = 20
        Me.Label247.Text = "Perc. Aliq Efet."
        'txtIBSUF_pRedAliq
        Me.txtIBSUF_pRedAliq.Location = New System.Drawing.Point(99, 148)
        Me.txtIBSUF_pRedAliq.Name = "txtIBSUF_pRedAliq"
        Me.txtIBSUF_pRedAliq.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSUF_pRedAliq.TabIndex = 19
        Me.txtIBSUF_pRedAliq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label246
        Me.Label246.AutoSize = True
        Me.Label246.Location = New System.Drawing.Point(8, 155)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(78, 13)
        Me.Label246.TabIndex = 18
        Me.Label246.Text = "Perc. Red. Aliq"
        'txtIBSUF_vDevTrib
        Me.txtIBSUF_vDevTrib.Location = New System.Drawing.Point(98, 123)
        Me.txtIBSUF_vDevTrib.Name = "txtIBSUF_vDevTrib"
        Me.txtIBSUF_vDevTrib.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSUF_vDevTrib.TabIndex = 17
        Me.txtIBSUF_vDevTrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label244
        Me.Label244.AutoSize = True
        Me.Label244.Location = New System.Drawing.Point(7, 130)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(67, 13)
        Me.Label244.TabIndex = 16
        Me.Label244.Text = "Vr. Dev Trib "
        'txtIBSUF_vDif
        Me.txtIBSUF_vDif.Location = New System.Drawing.Point(99, 97)
        Me.txtIBSUF_vDif.Name = "txtIBSUF_vDif"
        Me.txtIBSUF_vDif.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSUF_vDif.TabIndex = 15
        Me.txtIBSUF_vDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'label245
        Me.label245.AutoSize = True
        Me.label245.Location = New System.Drawing.Point(8, 104)
        Me.label245.Name = "label245"
        Me.label245.Size = New System.Drawing.Size(42, 13)
        Me.label245.TabIndex = 14
        Me.label245.Text = "Vr. Dif. "
        'txtIBSUF_pDif
        Me.txtIBSUF_pDif.Location = New System.Drawing.Point(99, 71)
        Me.txtIBSUF_pDif.Name = "txtIBSUF_pDif"
        Me.txtIBSUF_pDif.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSUF_pDif.TabIndex = 13
        Me.txtIBSUF_pDif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label243
        Me.Label243.AutoSize = True
        Me.Label243.Location = New System.Drawing.Point(8, 78)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(54, 13)
        Me.Label243.TabIndex = 12
        Me.Label243.Text = "Perc Dif.  "
        'txtibscbs_vIBSUF
        Me.txtibscbs_vIBSUF.Location = New System.Drawing.Point(99, 45)
        Me.txtibscbs_vIBSUF.Name = "txtibscbs_vIBSUF"
        Me.txtibscbs_vIBSUF.Size = New System.Drawing.Size(105, 20)
        Me.txtibscbs_vIBSUF.TabIndex = 11
        Me.txtibscbs_vIBSUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtVrIBSUF
        Me.txtVrIBSUF.AutoSize = True
        Me.txtVrIBSUF.Location = New System.Drawing.Point(8, 52)
        Me.txtVrIBSUF.Name = "txtVrIBSUF"
        Me.txtVrIBSUF.Size = New System.Drawing.Size(60, 13)
        Me.txtVrIBSUF.TabIndex = 10
        Me.txtVrIBSUF.Text = "Vr.  IBS UF"
        'txtibscbs_pIBSUF
        Me.txtibscbs_pIBSUF.Location = New System.Drawing.Point(99, 19)
        Me.txtibscbs_pIBSUF.Name = "txtibscbs_pIBSUF"
        Me.txtibscbs_pIBSUF.Size = New System.Drawing.Size(105, 20)
        Me.txtibscbs_pIBSUF.TabIndex = 9
        Me.txtibscbs_pIBSUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label242
        Me.Label242.AutoSize = True
        Me.Label242.Location = New System.Drawing.Point(8, 26)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(72, 13)
        Me.Label242.TabIndex = 8
        Me.Label242.Text = "Perc.  IBS UF"
        'txtIBSCBS_BaseCalc
        Me.txtIBSCBS_BaseCalc.Location = New System.Drawing.Point(107, 64)
        Me.txtIBSCBS_BaseCalc.Name = "txtIBSCBS_BaseCalc"
        Me.txtIBSCBS_BaseCalc.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSCBS_BaseCalc.TabIndex = 5
        Me.txtIBSCBS_BaseCalc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label240
        Me.Label240.AutoSize = True
        Me.Label240.Location = New System.Drawing.Point(16, 71)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(69, 13)
        Me.Label240.TabIndex = 4
        Me.Label240.Text = "Base Cálculo"
        'txtIBSCBS_cClassTrib
        Me.txtIBSCBS_cClassTrib.Location = New System.Drawing.Point(107, 38)
        Me.txtIBSCBS_cClassTrib.Name = "txtIBSCBS_cClassTrib"
        Me.txtIBSCBS_cClassTrib.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSCBS_cClassTrib.TabIndex = 3
        'Label239
        Me.Label239.AutoSize = True
        Me.Label239.Location = New System.Drawing.Point(18, 45)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(60, 13)
        Me.Label239.TabIndex = 2
        Me.Label239.Text = "cCLassTrib"
        'Label238
        Me.Label238.AutoSize = True
        Me.Label238.Location = New System.Drawing.Point(18, 19)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(28, 13)
        Me.Label238.TabIndex = 1
        Me.Label238.Text = "CST"
        'txtIBSCBS_CST
        Me.txtIBSCBS_CST.Location = New System.Drawing.Point(107, 12)
        Me.txtIBSCBS_CST.Name = "txtIBSCBS_CST"
        Me.txtIBSCBS_CST.Size = New System.Drawing.Size(105, 20)
        Me.txtIBSCBS_CST.TabIndex = 0
        'Informações
        Me.Informações.BackColor = System.Drawing.Color.LightGray
        Me.Informações.Controls.Add(Me.Button30)
        Me.Informações.Controls.Add(Me.Label97)
        Me.Informações.Controls.Add(Me.TxtInformaçãoAdicional)
        Me.Informações.Location = New System.Drawing.Point(4, 22)
        Me.Informações.Name = "Informações"
        Me.Informações.Size = New System.Drawing.Size(1114, 292)
        Me.Informações.TabIndex = 2
        Me.Informações.Text = "Informações Adicionais"
        'Button30
        Me.Button30.Image = CType(resources.GetObject("Button30.Image"), System.Drawing.Image)
        Me.Button30.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button30.Location = New System.Drawing.Point(22, 97)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(75, 49)
        Me.Button30.TabIndex = 7
        Me.Button30.Text = "Atualizar"
        Me.Button30.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button30.UseVisualStyleBackColor = True
        'Label97
        Me.Label97.AutoSize = True
        Me.Label97.ForeColor = System.Drawing.Color.Blue
        Me.Label97.Location = New System.Drawing.Point(19, 9)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(161, 13)
        Me.Label97.TabIndex = 1
        Me.Label97.Text = "Informação Adicional do Produto"
        'TxtInformaçãoAdicional
        Me.TxtInformaçãoAdicional.Location = New System.Drawing.Point(22, 25)
        Me.TxtInformaçãoAdicional.Multiline = True
        Me.TxtInformaçãoAdicional.Name = "TxtInformaçãoAdicional"
        Me.TxtInformaçãoAdicional.Size = New System.Drawing.Size(335, 66)
        Me.TxtInformaçãoAdicional.TabIndex = 0
        'Declaração
        Me.Declaração.BackColor = System.Drawing.Color.Silver
        Me.Declaração.Controls.Add(Me.Button15)
        Me.Declaração.Controls.Add(Me.TxtDataRegistro)
        Me.Declaração.Controls.Add(Me.Button13)
        Me.Declaração.Controls.Add(Me.Label216)
        Me.Declaração.Controls.Add(Me.DataGridViewAdições)
        Me.Declaração.Controls.Add(Me.GroupBox2)
        Me.Declaração.Controls.Add(Me.GroupBox1)
        Me.Declaração.Controls.Add(Me.ComboTipoImportação)
        Me.Declaração.Controls.Add(Me.TxtTipoImportação)
        Me.Declaração.Controls.Add(Me.label555)
        Me.Declaração.Controls.Add(Me.TxtValorAFRMM)
        Me.Declaração.Controls.Add(Me.ComboViaTranspInternacional)
        Me.Declaração.Controls.Add(Me.Label210)
        Me.Declaração.Controls.Add(Me.Label209)
        Me.Declaração.Controls.Add(Me.TxtCódigoExportador)
        Me.Declaração.Controls.Add(Me.Label208)
        Me.Declaração.Controls.Add(Me.Label207)
        Me.Declaração.Controls.Add(Me.TxtNumDI)
        Me.Declaração.Controls.Add(Me.Button14)
        Me.Declaração.Location = New System.Drawing.Point(4, 22)
        Me.Declaração.Name = "Declaração"
        Me.Declaração.Size = New System.Drawing.Size(1114, 292)
        Me.Declaração.TabIndex = 3
        Me.Declaração.Text = "Declaração de Importação"
        'Button15
        Me.Button15.Location = New System.Drawing.Point(428, 169)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 85
        Me.Button15.Text = "Excluir"
        Me.Button15.UseVisualStyleBackColor = True
        'TxtDataRegistro
        Me.TxtDataRegistro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataRegistro.Location = New System.Drawing.Point(617, 13)
        Me.TxtDataRegistro.Name = "TxtDataRegistro"
        Me.TxtDataRegistro.Size = New System.Drawing.Size(185, 20)
        Me.TxtDataRegistro.TabIndex = 63
        'Button13
        Me.Button13.Location = New System.Drawing.Point(349, 169)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(75, 23)
        Me.Button13.TabIndex = 73
        Me.Button13.Text = "Incluir"
        Me.Button13.UseVisualStyleBackColor = True
        'Label216
        Me.Label216.AutoSize = True
        Me.Label216.ForeColor = System.Drawing.Color.Blue
        Me.Label216.Location = New System.Drawing.Point(6, 177)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(114, 13)
        Me.Label216.TabIndex = 83
        Me.Label216.Text = "Adições ( 100 Máximo)"
        'DataGridViewAdições
        Me.DataGridViewAdições.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAdições.Location = New System.Drawing.Point(9, 193)
        Me.DataGridViewAdições.Name = "DataGridViewAdições"
        Me.DataGridViewAdições.Size = New System.Drawing.Size(495, 75)
        Me.DataGridViewAdições.TabIndex = 74
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.Label217)
        Me.GroupBox2.Controls.Add(Me.TxtAdquirenteCNPJ)
        Me.GroupBox2.Controls.Add(Me.Label218)
        Me.GroupBox2.Controls.Add(Me.ComboAdquirenteUF)
        Me.GroupBox2.Location = New System.Drawing.Point(510, 92)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 74)
        Me.GroupBox2.TabIndex = 81
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Adquirente ou Encomendante "
        'Label217
        Me.Label217.AutoSize = True
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(98, 23)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(34, 13)
        Me.Label217.TabIndex = 78
        Me.Label217.Text = "CNPJ"
        'TxtAdquirenteCNPJ
        Me.TxtAdquirenteCNPJ.Location = New System.Drawing.Point(138, 17)
        Me.TxtAdquirenteCNPJ.Name = "TxtAdquirenteCNPJ"
        Me.TxtAdquirenteCNPJ.Size = New System.Drawing.Size(145, 20)
        Me.TxtAdquirenteCNPJ.TabIndex = 72
        Me.TxtAdquirenteCNPJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label218
        Me.Label218.AutoSize = True
        Me.Label218.ForeColor = System.Drawing.Color.Blue
        Me.Label218.Location = New System.Drawing.Point(11, 24)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(21, 13)
        Me.Label218.TabIndex = 76
        Me.Label218.Text = "UF"
        'ComboAdquirenteUF
        Me.ComboAdquirenteUF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAdquirenteUF.FormattingEnabled = True
        Me.ComboAdquirenteUF.Location = New System.Drawing.Point(38, 15)
        Me.ComboAdquirenteUF.Name = "ComboAdquirenteUF"
        Me.ComboAdquirenteUF.Size = New System.Drawing.Size(48, 21)
        Me.ComboAdquirenteUF.TabIndex = 71
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.TxtDesembData)
        Me.GroupBox1.Controls.Add(Me.Label215)
        Me.GroupBox1.Controls.Add(Me.Label214)
        Me.GroupBox1.Controls.Add(Me.TxtDesembLocal)
        Me.GroupBox1.Controls.Add(Me.Label213)
        Me.GroupBox1.Controls.Add(Me.ComboDesembUF)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 74)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Desembaraço Aduaneiro "
        'TxtDesembData
        Me.TxtDesembData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDesembData.Location = New System.Drawing.Point(48, 42)
        Me.TxtDesembData.Name = "TxtDesembData"
        Me.TxtDesembData.Size = New System.Drawing.Size(119, 20)
        Me.TxtDesembData.TabIndex = 70
        'Label215
        Me.Label215.AutoSize = True
        Me.Label215.ForeColor = System.Drawing.Color.Blue
        Me.Label215.Location = New System.Drawing.Point(12, 47)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(30, 13)
        Me.Label215.TabIndex = 80
        Me.Label215.Text = "Data"
        'Label214
        Me.Label214.AutoSize = True
        Me.Label214.ForeColor = System.Drawing.Color.Blue
        Me.Label214.Location = New System.Drawing.Point(97, 24)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(33, 13)
        Me.Label214.TabIndex = 78
        Me.Label214.Text = "Local"
        'TxtDesembLocal
        Me.TxtDesembLocal.Location = New System.Drawing.Point(142, 16)
        Me.TxtDesembLocal.Name = "TxtDesembLocal"
        Me.TxtDesembLocal.Size = New System.Drawing.Size(339, 20)
        Me.TxtDesembLocal.TabIndex = 69
        Me.TxtDesembLocal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label213
        Me.Label213.AutoSize = True
        Me.Label213.ForeColor = System.Drawing.Color.Blue
        Me.Label213.Location = New System.Drawing.Point(11, 24)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(21, 13)
        Me.Label213.TabIndex = 76
        Me.Label213.Text = "UF"
        'ComboDesembUF
        Me.ComboDesembUF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDesembUF.FormattingEnabled = True
        Me.ComboDesembUF.Location = New System.Drawing.Point(48, 16)
        Me.ComboDesembUF.Name = "ComboDesembUF"
        Me.ComboDesembUF.Size = New System.Drawing.Size(43, 21)
        Me.ComboDesembUF.TabIndex = 68
        'ComboTipoImportação
        Me.ComboTipoImportação.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipoImportação.FormattingEnabled = True
        Me.ComboTipoImportação.Location = New System.Drawing.Point(617, 64)
        Me.ComboTipoImportação.Name = "ComboTipoImportação"
        Me.ComboTipoImportação.Size = New System.Drawing.Size(185, 21)
        Me.ComboTipoImportação.TabIndex = 67
        'TxtTipoImportação
        Me.TxtTipoImportação.AutoSize = True
        Me.TxtTipoImportação.ForeColor = System.Drawing.Color.Blue
        Me.TxtTipoImportação.Location = New System.Drawing.Point(478, 72)
        Me.TxtTipoImportação.Name = "TxtTipoImportação"
        Me.TxtTipoImportação.Size = New System.Drawing.Size(99, 13)
        Me.TxtTipoImportação.TabIndex = 73
        Me.TxtTipoImportação.Text = "Tipo da Importação"
        'label555
        Me.label555.AutoSize = True
        Me.label555.ForeColor = System.Drawing.Color.Blue
        Me.label555.Location = New System.Drawing.Point(478, 45)
        Me.label555.Name = "label555"
        Me.label555.Size = New System.Drawing.Size(88, 13)
        Me.label555.TabIndex = 72
        Me.label555.Text = "Valor da AFRMM"
        'TxtValorAFRMM
        Me.TxtValorAFRMM.Location = New System.Drawing.Point(617, 38)
        Me.TxtValorAFRMM.Name = "TxtValorAFRMM"
        Me.TxtValorAFRMM.Size = New System.Drawing.Size(185, 20)
        Me.TxtValorAFRMM.TabIndex = 65
        Me.TxtValorAFRMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ComboViaTranspInternacional
        Me.ComboViaTranspInternacional.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboViaTranspInternacional.FormattingEnabled = True
        Me.ComboViaTranspInternacional.Location = New System.Drawing.Point(151, 64)
        Me.ComboViaTranspInternacional.Name = "ComboViaTranspInternacional"
        Me.ComboViaTranspInternacional.Size = New System.Drawing.Size(185, 21)
        Me.ComboViaTranspInternacional.TabIndex = 66
        'Label210
        Me.Label210.AutoSize = True
        Me.Label210.ForeColor = System.Drawing.Color.Blue
        Me.Label210.Location = New System.Drawing.Point(6, 72)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(137, 13)
        Me.Label210.TabIndex = 69
        Me.Label210.Text = "Via de Transp Internacional"
        'Label209
        Me.Label209.AutoSize = True
        Me.Label209.ForeColor = System.Drawing.Color.Blue
        Me.Label209.Location = New System.Drawing.Point(6, 46)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(94, 13)
        Me.Label209.TabIndex = 67
        Me.Label209.Text = "Código Exportador"
        'TxtCódigoExportador
        Me.TxtCódigoExportador.Location = New System.Drawing.Point(151, 39)
        Me.TxtCódigoExportador.Name = "TxtCódigoExportador"
        Me.TxtCódigoExportador.Size = New System.Drawing.Size(185, 20)
        Me.TxtCódigoExportador.TabIndex = 64
        Me.TxtCódigoExportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label208
        Me.Label208.AutoSize = True
        Me.Label208.ForeColor = System.Drawing.Color.Blue
        Me.Label208.Location = New System.Drawing.Point(478, 19)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(72, 13)
        Me.Label208.TabIndex = 65
        Me.Label208.Text = "Data Registro"
        'Label207
        Me.Label207.AutoSize = True
        Me.Label207.ForeColor = System.Drawing.Color.Blue
        Me.Label207.Location = New System.Drawing.Point(6, 20)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(135, 13)
        Me.Label207.TabIndex = 63
        Me.Label207.Text = "Número DI/DSI/DA/DRI-E"
        'TxtNumDI
        Me.TxtNumDI.Location = New System.Drawing.Point(151, 13)
        Me.TxtNumDI.Name = "TxtNumDI"
        Me.TxtNumDI.Size = New System.Drawing.Size(185, 20)
        Me.TxtNumDI.TabIndex = 62
        Me.TxtNumDI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Button14
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.Location = New System.Drawing.Point(727, 202)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(75, 66)
        Me.Button14.TabIndex = 84
        Me.Button14.Text = " "
        Me.Button14.UseVisualStyleBackColor = True
        'Nfe
        Me.Nfe.BackColor = System.Drawing.Color.DarkGray
        Me.Nfe.Controls.Add(Me.Label143)
        Me.Nfe.Controls.Add(Me.Versão)
        Me.Nfe.Controls.Add(Me.Label57)
        Me.Nfe.Controls.Add(Me.DVCodNumérico)
        Me.Nfe.Controls.Add(Me.CheckCódNumérico)
        Me.Nfe.Controls.Add(Me.CódigoNumérico)
        Me.Nfe.Controls.Add(Me.Label56)
        Me.Nfe.Controls.Add(Me.Label55)
        Me.Nfe.Controls.Add(Me.série)
        Me.Nfe.Controls.Add(Me.Modêlo)
        Me.Nfe.Controls.Add(Me.Label54)
        Me.Nfe.Controls.Add(Me.FormaDaEmissão)
        Me.Nfe.Controls.Add(Me.Label53)
        Me.Nfe.Controls.Add(Me.TipoDanfe)
        Me.Nfe.Controls.Add(Me.FormaDePagamento)
        Me.Nfe.Controls.Add(Me.TipoImpressão)
        Me.Nfe.Location = New System.Drawing.Point(4, 22)
        Me.Nfe.Name = "Nfe"
        Me.Nfe.Size = New System.Drawing.Size(1122, 305)
        Me.Nfe.TabIndex = 5
        Me.Nfe.Text = "NF-e"
        'Label143
        Me.Label143.AutoSize = True
        Me.Label143.ForeColor = System.Drawing.Color.Blue
        Me.Label143.Location = New System.Drawing.Point(773, 56)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(40, 13)
        Me.Label143.TabIndex = 85
        Me.Label143.Text = "Versão"
        'Versão
        Me.Versão.Location = New System.Drawing.Point(776, 72)
        Me.Versão.Name = "Versão"
        Me.Versão.Size = New System.Drawing.Size(64, 20)
        Me.Versão.TabIndex = 84
        'Label57
        Me.Label57.AutoSize = True
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(1082, 11)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(22, 13)
        Me.Label57.TabIndex = 83
        Me.Label57.Text = "DV"
    End Sub

End Class
