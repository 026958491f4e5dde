<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItensNota
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItensNota))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtPacote = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtUnidade = New System.Windows.Forms.TextBox()
        Me.ClassFiscalPro = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Estoque = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SitTribPro = New System.Windows.Forms.TextBox()
        Me.ValorPromoção = New System.Windows.Forms.TextBox()
        Me.ValorAvista = New System.Windows.Forms.TextBox()
        Me.ValorTabela = New System.Windows.Forms.TextBox()
        Me.AtacadoQte = New System.Windows.Forms.TextBox()
        Me.AtacadoValor = New System.Windows.Forms.TextBox()
        Me.AliqIcmsPro = New System.Windows.Forms.TextBox()
        Me.CustoAtual = New System.Windows.Forms.TextBox()
        Me.Descrição = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Codpro = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ValorIcmsSubst = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.BaseIcms = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.SitTribEntrada = New System.Windows.Forms.TextBox()
        Me.IpiSobreIcms = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CfopEntrada = New System.Windows.Forms.TextBox()
        Me.Encargos = New System.Windows.Forms.TextBox()
        Me.BaseIcmsSubst = New System.Windows.Forms.TextBox()
        Me.PercIcmsSubst = New System.Windows.Forms.TextBox()
        Me.ValorIpi = New System.Windows.Forms.TextBox()
        Me.PercIPI = New System.Windows.Forms.TextBox()
        Me.TotalItem = New System.Windows.Forms.TextBox()
        Me.Unitário = New System.Windows.Forms.TextBox()
        Me.ValIcms = New System.Windows.Forms.TextBox()
        Me.PercIcms = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Quantidade = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Limpar = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.codfor = New System.Windows.Forms.TextBox()
        Me.Notafiscal = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtDesconto = New System.Windows.Forms.TextBox()
        Me.TxtCodOrigFor = New System.Windows.Forms.TextBox()
        Me.CheckAbrirItens = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.TxtPacote)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.TxtUnidade)
        Me.GroupBox1.Controls.Add(Me.ClassFiscalPro)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Estoque)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SitTribPro)
        Me.GroupBox1.Controls.Add(Me.ValorPromoção)
        Me.GroupBox1.Controls.Add(Me.ValorAvista)
        Me.GroupBox1.Controls.Add(Me.ValorTabela)
        Me.GroupBox1.Controls.Add(Me.AtacadoQte)
        Me.GroupBox1.Controls.Add(Me.AtacadoValor)
        Me.GroupBox1.Controls.Add(Me.AliqIcmsPro)
        Me.GroupBox1.Controls.Add(Me.CustoAtual)
        Me.GroupBox1.Controls.Add(Me.Descrição)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Codpro)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(561, 122)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Produto"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(373, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 13)
        Me.Label27.TabIndex = 32
        Me.Label27.Text = "Pacote c/"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtPacote
        '
        Me.TxtPacote.Enabled = False
        Me.TxtPacote.Location = New System.Drawing.Point(456, 95)
        Me.TxtPacote.Name = "TxtPacote"
        Me.TxtPacote.Size = New System.Drawing.Size(100, 20)
        Me.TxtPacote.TabIndex = 30
        Me.TxtPacote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(188, 102)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 13)
        Me.Label26.TabIndex = 30
        Me.Label26.Text = "Unidade:"
        '
        'TxtUnidade
        '
        Me.TxtUnidade.Enabled = False
        Me.TxtUnidade.Location = New System.Drawing.Point(255, 95)
        Me.TxtUnidade.Name = "TxtUnidade"
        Me.TxtUnidade.Size = New System.Drawing.Size(100, 20)
        Me.TxtUnidade.TabIndex = 31
        Me.TxtUnidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ClassFiscalPro
        '
        Me.ClassFiscalPro.FormattingEnabled = True
        Me.ClassFiscalPro.Location = New System.Drawing.Point(71, 52)
        Me.ClassFiscalPro.Name = "ClassFiscalPro"
        Me.ClassFiscalPro.Size = New System.Drawing.Size(99, 21)
        Me.ClassFiscalPro.Sorted = True
        Me.ClassFiscalPro.TabIndex = 22
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(17, 37)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 29
        Me.Label22.Text = "Estoque "
        '
        'Estoque
        '
        Me.Estoque.Enabled = False
        Me.Estoque.Location = New System.Drawing.Point(71, 30)
        Me.Estoque.Name = "Estoque"
        Me.Estoque.Size = New System.Drawing.Size(100, 20)
        Me.Estoque.TabIndex = 19
        Me.Estoque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(2, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Custo Atual"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(188, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Qte Atacado"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(381, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Valor Atacado"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(373, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Valor Promoção"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(184, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Valor Tabela"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(-1, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Valor A Vista"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(403, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Aliq. Icms"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(182, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Sit. Tributária"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(3, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Class Fiscal"
        '
        'SitTribPro
        '
        Me.SitTribPro.Enabled = False
        Me.SitTribPro.Location = New System.Drawing.Point(255, 30)
        Me.SitTribPro.Name = "SitTribPro"
        Me.SitTribPro.Size = New System.Drawing.Size(100, 20)
        Me.SitTribPro.TabIndex = 20
        Me.SitTribPro.Text = " "
        '
        'ValorPromoção
        '
        Me.ValorPromoção.Location = New System.Drawing.Point(456, 74)
        Me.ValorPromoção.Name = "ValorPromoção"
        Me.ValorPromoção.Size = New System.Drawing.Size(100, 20)
        Me.ValorPromoção.TabIndex = 27
        Me.ValorPromoção.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorAvista
        '
        Me.ValorAvista.Location = New System.Drawing.Point(71, 74)
        Me.ValorAvista.Name = "ValorAvista"
        Me.ValorAvista.Size = New System.Drawing.Size(99, 20)
        Me.ValorAvista.TabIndex = 25
        Me.ValorAvista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorTabela
        '
        Me.ValorTabela.Location = New System.Drawing.Point(255, 74)
        Me.ValorTabela.Name = "ValorTabela"
        Me.ValorTabela.Size = New System.Drawing.Size(100, 20)
        Me.ValorTabela.TabIndex = 26
        Me.ValorTabela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AtacadoQte
        '
        Me.AtacadoQte.Enabled = False
        Me.AtacadoQte.Location = New System.Drawing.Point(255, 52)
        Me.AtacadoQte.Name = "AtacadoQte"
        Me.AtacadoQte.Size = New System.Drawing.Size(100, 20)
        Me.AtacadoQte.TabIndex = 23
        Me.AtacadoQte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AtacadoValor
        '
        Me.AtacadoValor.Enabled = False
        Me.AtacadoValor.Location = New System.Drawing.Point(456, 52)
        Me.AtacadoValor.Name = "AtacadoValor"
        Me.AtacadoValor.Size = New System.Drawing.Size(100, 20)
        Me.AtacadoValor.TabIndex = 24
        Me.AtacadoValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AliqIcmsPro
        '
        Me.AliqIcmsPro.Enabled = False
        Me.AliqIcmsPro.Location = New System.Drawing.Point(455, 30)
        Me.AliqIcmsPro.Name = "AliqIcmsPro"
        Me.AliqIcmsPro.Size = New System.Drawing.Size(100, 20)
        Me.AliqIcmsPro.TabIndex = 21
        Me.AliqIcmsPro.Text = " "
        Me.AliqIcmsPro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CustoAtual
        '
        Me.CustoAtual.Enabled = False
        Me.CustoAtual.Location = New System.Drawing.Point(71, 95)
        Me.CustoAtual.Name = "CustoAtual"
        Me.CustoAtual.Size = New System.Drawing.Size(99, 20)
        Me.CustoAtual.TabIndex = 28
        Me.CustoAtual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Descrição
        '
        Me.Descrição.Location = New System.Drawing.Point(177, 9)
        Me.Descrição.Name = "Descrição"
        Me.Descrição.Size = New System.Drawing.Size(378, 20)
        Me.Descrição.TabIndex = 9
        Me.Descrição.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Código"
        '
        'Codpro
        '
        Me.Codpro.Location = New System.Drawing.Point(71, 9)
        Me.Codpro.Name = "Codpro"
        Me.Codpro.Size = New System.Drawing.Size(100, 20)
        Me.Codpro.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.ValorIcmsSubst)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.BaseIcms)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.SitTribEntrada)
        Me.GroupBox2.Controls.Add(Me.IpiSobreIcms)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CfopEntrada)
        Me.GroupBox2.Controls.Add(Me.Encargos)
        Me.GroupBox2.Controls.Add(Me.BaseIcmsSubst)
        Me.GroupBox2.Controls.Add(Me.PercIcmsSubst)
        Me.GroupBox2.Controls.Add(Me.ValorIpi)
        Me.GroupBox2.Controls.Add(Me.PercIPI)
        Me.GroupBox2.Controls.Add(Me.TotalItem)
        Me.GroupBox2.Controls.Add(Me.Unitário)
        Me.GroupBox2.Controls.Add(Me.ValIcms)
        Me.GroupBox2.Controls.Add(Me.PercIcms)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Quantidade)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(12, 140)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(561, 146)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Entrada"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(376, 81)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 13)
        Me.Label25.TabIndex = 38
        Me.Label25.Text = "Vr Icms Subst"
        '
        'ValorIcmsSubst
        '
        Me.ValorIcmsSubst.Location = New System.Drawing.Point(455, 74)
        Me.ValorIcmsSubst.Name = "ValorIcmsSubst"
        Me.ValorIcmsSubst.Size = New System.Drawing.Size(100, 20)
        Me.ValorIcmsSubst.TabIndex = 11
        Me.ValorIcmsSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(185, 37)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 13)
        Me.Label24.TabIndex = 36
        Me.Label24.Text = "Vr Base Icms"
        '
        'BaseIcms
        '
        Me.BaseIcms.Location = New System.Drawing.Point(256, 30)
        Me.BaseIcms.Name = "BaseIcms"
        Me.BaseIcms.Size = New System.Drawing.Size(100, 20)
        Me.BaseIcms.TabIndex = 4
        Me.BaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(188, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 34
        Me.Label23.Text = "Sit Tributária"
        '
        'SitTribEntrada
        '
        Me.SitTribEntrada.Location = New System.Drawing.Point(256, 96)
        Me.SitTribEntrada.Name = "SitTribEntrada"
        Me.SitTribEntrada.Size = New System.Drawing.Size(100, 20)
        Me.SitTribEntrada.TabIndex = 13
        Me.SitTribEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'IpiSobreIcms
        '
        Me.IpiSobreIcms.AutoSize = True
        Me.IpiSobreIcms.ForeColor = System.Drawing.Color.Blue
        Me.IpiSobreIcms.Location = New System.Drawing.Point(69, 54)
        Me.IpiSobreIcms.Name = "IpiSobreIcms"
        Me.IpiSobreIcms.Size = New System.Drawing.Size(104, 17)
        Me.IpiSobreIcms.TabIndex = 6
        Me.IpiSobreIcms.Text = "IPI Sobre Icms ?"
        Me.IpiSobreIcms.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(175, 81)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 13)
        Me.Label21.TabIndex = 31
        Me.Label21.Text = "Base Icms Sub."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(1, 81)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "% Icms Sub."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(397, 103)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 13)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "Encargos"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(416, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 13)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "Vr IPI"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(219, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(31, 13)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "% IPI"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(409, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(42, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Vr Icms"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(25, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "% Icms"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(380, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Total Item R$"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(194, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Unitário R$"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(27, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "CFop "
        '
        'CfopEntrada
        '
        Me.CfopEntrada.Location = New System.Drawing.Point(69, 96)
        Me.CfopEntrada.Name = "CfopEntrada"
        Me.CfopEntrada.Size = New System.Drawing.Size(99, 20)
        Me.CfopEntrada.TabIndex = 12
        Me.CfopEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Encargos
        '
        Me.Encargos.Location = New System.Drawing.Point(455, 96)
        Me.Encargos.Name = "Encargos"
        Me.Encargos.Size = New System.Drawing.Size(100, 20)
        Me.Encargos.TabIndex = 14
        Me.Encargos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BaseIcmsSubst
        '
        Me.BaseIcmsSubst.Location = New System.Drawing.Point(256, 74)
        Me.BaseIcmsSubst.Name = "BaseIcmsSubst"
        Me.BaseIcmsSubst.Size = New System.Drawing.Size(100, 20)
        Me.BaseIcmsSubst.TabIndex = 10
        Me.BaseIcmsSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PercIcmsSubst
        '
        Me.PercIcmsSubst.Location = New System.Drawing.Point(69, 74)
        Me.PercIcmsSubst.Name = "PercIcmsSubst"
        Me.PercIcmsSubst.Size = New System.Drawing.Size(100, 20)
        Me.PercIcmsSubst.TabIndex = 9
        Me.PercIcmsSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValorIpi
        '
        Me.ValorIpi.Location = New System.Drawing.Point(455, 52)
        Me.ValorIpi.Name = "ValorIpi"
        Me.ValorIpi.Size = New System.Drawing.Size(100, 20)
        Me.ValorIpi.TabIndex = 8
        Me.ValorIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PercIPI
        '
        Me.PercIPI.Location = New System.Drawing.Point(256, 52)
        Me.PercIPI.Name = "PercIPI"
        Me.PercIPI.Size = New System.Drawing.Size(100, 20)
        Me.PercIPI.TabIndex = 7
        Me.PercIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TotalItem
        '
        Me.TotalItem.Location = New System.Drawing.Point(455, 9)
        Me.TotalItem.Name = "TotalItem"
        Me.TotalItem.Size = New System.Drawing.Size(100, 20)
        Me.TotalItem.TabIndex = 2
        Me.TotalItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Unitário
        '
        Me.Unitário.Location = New System.Drawing.Point(256, 9)
        Me.Unitário.Name = "Unitário"
        Me.Unitário.Size = New System.Drawing.Size(100, 20)
        Me.Unitário.TabIndex = 1
        Me.Unitário.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValIcms
        '
        Me.ValIcms.Location = New System.Drawing.Point(455, 30)
        Me.ValIcms.Name = "ValIcms"
        Me.ValIcms.Size = New System.Drawing.Size(100, 20)
        Me.ValIcms.TabIndex = 5
        Me.ValIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PercIcms
        '
        Me.PercIcms.Location = New System.Drawing.Point(71, 30)
        Me.PercIcms.Name = "PercIcms"
        Me.PercIcms.Size = New System.Drawing.Size(100, 20)
        Me.PercIcms.TabIndex = 3
        Me.PercIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(4, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Quantidade"
        '
        'Quantidade
        '
        Me.Quantidade.Location = New System.Drawing.Point(71, 9)
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.Size = New System.Drawing.Size(100, 20)
        Me.Quantidade.TabIndex = 0
        Me.Quantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.ImageKey = "lupa2.ico"
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(92, 289)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 60)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Locali&zar F2"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "lupa2.ico")
        Me.ImageList1.Images.SetKeyName(1, "limpar.ico")
        Me.ImageList1.Images.SetKeyName(2, "sair.ico")
        Me.ImageList1.Images.SetKeyName(3, "CHECKMRK2.ico")
        '
        'Button3
        '
        Me.Button3.ImageKey = "CHECKMRK2.ico"
        Me.Button3.ImageList = Me.ImageList1
        Me.Button3.Location = New System.Drawing.Point(11, 289)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 60)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "&Incluir F3"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Limpar
        '
        Me.Limpar.ImageKey = "limpar.ico"
        Me.Limpar.ImageList = Me.ImageList1
        Me.Limpar.Location = New System.Drawing.Point(173, 289)
        Me.Limpar.Name = "Limpar"
        Me.Limpar.Size = New System.Drawing.Size(75, 60)
        Me.Limpar.TabIndex = 17
        Me.Limpar.Text = "&Limpar F4"
        Me.Limpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Limpar.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.ImageKey = "sair.ico"
        Me.Button6.ImageList = Me.ImageList1
        Me.Button6.Location = New System.Drawing.Point(497, 292)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 60)
        Me.Button6.TabIndex = 18
        Me.Button6.Text = "&sair"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button6.UseVisualStyleBackColor = True
        '
        'codfor
        '
        Me.codfor.Location = New System.Drawing.Point(289, 329)
        Me.codfor.Name = "codfor"
        Me.codfor.Size = New System.Drawing.Size(64, 20)
        Me.codfor.TabIndex = 28
        Me.codfor.Visible = False
        '
        'Notafiscal
        '
        Me.Notafiscal.Location = New System.Drawing.Point(289, 310)
        Me.Notafiscal.Name = "Notafiscal"
        Me.Notafiscal.Size = New System.Drawing.Size(64, 20)
        Me.Notafiscal.TabIndex = 29
        Me.Notafiscal.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(24, 263)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 13)
        Me.Label28.TabIndex = 40
        Me.Label28.Text = "Desconto"
        '
        'TxtDesconto
        '
        Me.TxtDesconto.Location = New System.Drawing.Point(81, 258)
        Me.TxtDesconto.Name = "TxtDesconto"
        Me.TxtDesconto.Size = New System.Drawing.Size(99, 20)
        Me.TxtDesconto.TabIndex = 15
        Me.TxtDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCodOrigFor
        '
        Me.TxtCodOrigFor.Location = New System.Drawing.Point(375, 310)
        Me.TxtCodOrigFor.Name = "TxtCodOrigFor"
        Me.TxtCodOrigFor.Size = New System.Drawing.Size(100, 20)
        Me.TxtCodOrigFor.TabIndex = 41
        Me.TxtCodOrigFor.Visible = False
        '
        'CheckAbrirItens
        '
        Me.CheckAbrirItens.AutoSize = True
        Me.CheckAbrirItens.Checked = True
        Me.CheckAbrirItens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAbrirItens.Location = New System.Drawing.Point(13, 355)
        Me.CheckAbrirItens.Name = "CheckAbrirItens"
        Me.CheckAbrirItens.Size = New System.Drawing.Size(175, 17)
        Me.CheckAbrirItens.TabIndex = 42
        Me.CheckAbrirItens.Text = "Abrir Novamente Após Atualizar"
        Me.CheckAbrirItens.UseVisualStyleBackColor = True
        '
        'ItensNota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 372)
        Me.Controls.Add(Me.CheckAbrirItens)
        Me.Controls.Add(Me.TxtCodOrigFor)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Notafiscal)
        Me.Controls.Add(Me.TxtDesconto)
        Me.Controls.Add(Me.codfor)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Limpar)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.KeyPreview = True
        Me.Name = "ItensNota"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Itens Da Nota"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SitTribPro As System.Windows.Forms.TextBox
    Friend WithEvents ValorPromoção As System.Windows.Forms.TextBox
    Friend WithEvents ValorAvista As System.Windows.Forms.TextBox
    Friend WithEvents ValorTabela As System.Windows.Forms.TextBox
    Friend WithEvents AtacadoQte As System.Windows.Forms.TextBox
    Friend WithEvents AtacadoValor As System.Windows.Forms.TextBox
    Friend WithEvents AliqIcmsPro As System.Windows.Forms.TextBox
    Friend WithEvents CustoAtual As System.Windows.Forms.TextBox
    Friend WithEvents Descrição As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Codpro As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CfopEntrada As System.Windows.Forms.TextBox
    Friend WithEvents Encargos As System.Windows.Forms.TextBox
    Friend WithEvents BaseIcmsSubst As System.Windows.Forms.TextBox
    Friend WithEvents PercIcmsSubst As System.Windows.Forms.TextBox
    Friend WithEvents ValorIpi As System.Windows.Forms.TextBox
    Friend WithEvents PercIPI As System.Windows.Forms.TextBox
    Friend WithEvents TotalItem As System.Windows.Forms.TextBox
    Friend WithEvents Unitário As System.Windows.Forms.TextBox
    Friend WithEvents ValIcms As System.Windows.Forms.TextBox
    Friend WithEvents PercIcms As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Quantidade As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Limpar As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents IpiSobreIcms As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Estoque As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents SitTribEntrada As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents codfor As System.Windows.Forms.TextBox
    Friend WithEvents Notafiscal As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents BaseIcms As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ValorIcmsSubst As System.Windows.Forms.TextBox
    Friend WithEvents ClassFiscalPro As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtUnidade As System.Windows.Forms.TextBox
    Friend WithEvents TxtPacote As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtDesconto As System.Windows.Forms.TextBox
    Friend WithEvents TxtCodOrigFor As System.Windows.Forms.TextBox
    Friend WithEvents CheckAbrirItens As System.Windows.Forms.CheckBox
End Class
