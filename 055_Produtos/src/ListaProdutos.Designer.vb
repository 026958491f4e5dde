<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaProdutos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListaProdutos))
        Me.Imprimir = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OrdemDescrição = New System.Windows.Forms.RadioButton()
        Me.OrdemReferência = New System.Windows.Forms.RadioButton()
        Me.OrdemCódigo = New System.Windows.Forms.RadioButton()
        Me.GrupoLinha = New System.Windows.Forms.GroupBox()
        Me.AgruparTodos = New System.Windows.Forms.RadioButton()
        Me.AgruparMarca = New System.Windows.Forms.RadioButton()
        Me.AgruparSetor = New System.Windows.Forms.RadioButton()
        Me.AgruparLinha = New System.Windows.Forms.RadioButton()
        Me.agrupar = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FiltrarCódigo = New System.Windows.Forms.RadioButton()
        Me.FiltrarReferência = New System.Windows.Forms.RadioButton()
        Me.CódigoInicial = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CódigoFinal = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SitTributária = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ClassFiscal = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Moedas = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Tipos = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Localização = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Unidades = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Marcas = New System.Windows.Forms.ComboBox()
        Me.Setores = New System.Windows.Forms.ComboBox()
        Me.Linhas = New System.Windows.Forms.ComboBox()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog = New System.Windows.Forms.PrintPreviewDialog()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GrupoLinha.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Imprimir
        '
        Me.Imprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Imprimir.ImageIndex = 0
        Me.Imprimir.ImageList = Me.ImageList1
        Me.Imprimir.Location = New System.Drawing.Point(517, 498)
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.Size = New System.Drawing.Size(75, 60)
        Me.Imprimir.TabIndex = 23
        Me.Imprimir.Text = "&Imprimir"
        Me.Imprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Imprimir.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Impressora.ico")
        Me.ImageList1.Images.SetKeyName(1, "sair.ico")
        Me.ImageList1.Images.SetKeyName(2, "limpar.ico")
        '
        'Button2
        '
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.ImageIndex = 1
        Me.Button2.ImageList = Me.ImageList1
        Me.Button2.Location = New System.Drawing.Point(598, 499)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 58)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "&Sair"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OrdemDescrição)
        Me.GroupBox2.Controls.Add(Me.OrdemReferência)
        Me.GroupBox2.Controls.Add(Me.OrdemCódigo)
        Me.GroupBox2.Location = New System.Drawing.Point(419, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(101, 129)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'OrdemDescrição
        '
        Me.OrdemDescrição.AutoSize = True
        Me.OrdemDescrição.ForeColor = System.Drawing.Color.Red
        Me.OrdemDescrição.Location = New System.Drawing.Point(5, 57)
        Me.OrdemDescrição.Name = "OrdemDescrição"
        Me.OrdemDescrição.Size = New System.Drawing.Size(73, 17)
        Me.OrdemDescrição.TabIndex = 20
        Me.OrdemDescrição.TabStop = True
        Me.OrdemDescrição.Text = "Descrição"
        Me.OrdemDescrição.UseVisualStyleBackColor = True
        '
        'OrdemReferência
        '
        Me.OrdemReferência.AutoSize = True
        Me.OrdemReferência.ForeColor = System.Drawing.Color.Red
        Me.OrdemReferência.Location = New System.Drawing.Point(5, 34)
        Me.OrdemReferência.Name = "OrdemReferência"
        Me.OrdemReferência.Size = New System.Drawing.Size(77, 17)
        Me.OrdemReferência.TabIndex = 19
        Me.OrdemReferência.TabStop = True
        Me.OrdemReferência.Text = "Referência"
        Me.OrdemReferência.UseVisualStyleBackColor = True
        '
        'OrdemCódigo
        '
        Me.OrdemCódigo.AutoSize = True
        Me.OrdemCódigo.ForeColor = System.Drawing.Color.Red
        Me.OrdemCódigo.Location = New System.Drawing.Point(6, 11)
        Me.OrdemCódigo.Name = "OrdemCódigo"
        Me.OrdemCódigo.Size = New System.Drawing.Size(58, 17)
        Me.OrdemCódigo.TabIndex = 18
        Me.OrdemCódigo.TabStop = True
        Me.OrdemCódigo.Text = "Código"
        Me.OrdemCódigo.UseVisualStyleBackColor = True
        '
        'GrupoLinha
        '
        Me.GrupoLinha.Controls.Add(Me.AgruparTodos)
        Me.GrupoLinha.Controls.Add(Me.AgruparMarca)
        Me.GrupoLinha.Controls.Add(Me.AgruparSetor)
        Me.GrupoLinha.Controls.Add(Me.AgruparLinha)
        Me.GrupoLinha.Enabled = False
        Me.GrupoLinha.Location = New System.Drawing.Point(323, 32)
        Me.GrupoLinha.Name = "GrupoLinha"
        Me.GrupoLinha.Size = New System.Drawing.Size(90, 129)
        Me.GrupoLinha.TabIndex = 9
        Me.GrupoLinha.TabStop = False
        '
        'AgruparTodos
        '
        Me.AgruparTodos.AutoSize = True
        Me.AgruparTodos.ForeColor = System.Drawing.Color.Red
        Me.AgruparTodos.Location = New System.Drawing.Point(5, 80)
        Me.AgruparTodos.Name = "AgruparTodos"
        Me.AgruparTodos.Size = New System.Drawing.Size(55, 17)
        Me.AgruparTodos.TabIndex = 17
        Me.AgruparTodos.TabStop = True
        Me.AgruparTodos.Text = "Todos"
        Me.AgruparTodos.UseVisualStyleBackColor = True
        '
        'AgruparMarca
        '
        Me.AgruparMarca.AutoSize = True
        Me.AgruparMarca.ForeColor = System.Drawing.Color.Red
        Me.AgruparMarca.Location = New System.Drawing.Point(5, 57)
        Me.AgruparMarca.Name = "AgruparMarca"
        Me.AgruparMarca.Size = New System.Drawing.Size(55, 17)
        Me.AgruparMarca.TabIndex = 16
        Me.AgruparMarca.TabStop = True
        Me.AgruparMarca.Text = "Marca"
        Me.AgruparMarca.UseVisualStyleBackColor = True
        '
        'AgruparSetor
        '
        Me.AgruparSetor.AutoSize = True
        Me.AgruparSetor.ForeColor = System.Drawing.Color.Red
        Me.AgruparSetor.Location = New System.Drawing.Point(5, 34)
        Me.AgruparSetor.Name = "AgruparSetor"
        Me.AgruparSetor.Size = New System.Drawing.Size(50, 17)
        Me.AgruparSetor.TabIndex = 15
        Me.AgruparSetor.TabStop = True
        Me.AgruparSetor.Text = "Setor"
        Me.AgruparSetor.UseVisualStyleBackColor = True
        '
        'AgruparLinha
        '
        Me.AgruparLinha.AutoSize = True
        Me.AgruparLinha.ForeColor = System.Drawing.Color.Red
        Me.AgruparLinha.Location = New System.Drawing.Point(6, 11)
        Me.AgruparLinha.Name = "AgruparLinha"
        Me.AgruparLinha.Size = New System.Drawing.Size(51, 17)
        Me.AgruparLinha.TabIndex = 14
        Me.AgruparLinha.TabStop = True
        Me.AgruparLinha.Text = "Linha"
        Me.AgruparLinha.UseVisualStyleBackColor = True
        '
        'agrupar
        '
        Me.agrupar.AutoSize = True
        Me.agrupar.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.agrupar.Location = New System.Drawing.Point(323, 20)
        Me.agrupar.Name = "agrupar"
        Me.agrupar.Size = New System.Drawing.Size(82, 17)
        Me.agrupar.TabIndex = 13
        Me.agrupar.Text = "Agrupar Por"
        Me.agrupar.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.SitTributária)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.ClassFiscal)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Moedas)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Tipos)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Localização)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Unidades)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.Marcas)
        Me.GroupBox4.Controls.Add(Me.Setores)
        Me.GroupBox4.Controls.Add(Me.Linhas)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(305, 480)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Filtrar "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FiltrarCódigo)
        Me.GroupBox1.Controls.Add(Me.FiltrarReferência)
        Me.GroupBox1.Controls.Add(Me.CódigoInicial)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CódigoFinal)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(287, 77)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'FiltrarCódigo
        '
        Me.FiltrarCódigo.AutoSize = True
        Me.FiltrarCódigo.ForeColor = System.Drawing.Color.Red
        Me.FiltrarCódigo.Location = New System.Drawing.Point(15, 11)
        Me.FiltrarCódigo.Name = "FiltrarCódigo"
        Me.FiltrarCódigo.Size = New System.Drawing.Size(58, 17)
        Me.FiltrarCódigo.TabIndex = 0
        Me.FiltrarCódigo.TabStop = True
        Me.FiltrarCódigo.Text = "Código"
        Me.FiltrarCódigo.UseVisualStyleBackColor = True
        '
        'FiltrarReferência
        '
        Me.FiltrarReferência.AutoSize = True
        Me.FiltrarReferência.ForeColor = System.Drawing.Color.Red
        Me.FiltrarReferência.Location = New System.Drawing.Point(155, 11)
        Me.FiltrarReferência.Name = "FiltrarReferência"
        Me.FiltrarReferência.Size = New System.Drawing.Size(77, 17)
        Me.FiltrarReferência.TabIndex = 1
        Me.FiltrarReferência.TabStop = True
        Me.FiltrarReferência.Text = "Referência"
        Me.FiltrarReferência.UseVisualStyleBackColor = True
        '
        'CódigoInicial
        '
        Me.CódigoInicial.Location = New System.Drawing.Point(15, 47)
        Me.CódigoInicial.Name = "CódigoInicial"
        Me.CódigoInicial.Size = New System.Drawing.Size(117, 20)
        Me.CódigoInicial.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(12, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Inicial"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(152, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Final"
        '
        'CódigoFinal
        '
        Me.CódigoFinal.Location = New System.Drawing.Point(152, 47)
        Me.CódigoFinal.Name = "CódigoFinal"
        Me.CódigoFinal.Size = New System.Drawing.Size(117, 20)
        Me.CódigoFinal.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label11.Location = New System.Drawing.Point(3, 417)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Situação Tributária"
        '
        'SitTributária
        '
        Me.SitTributária.FormattingEnabled = True
        Me.SitTributária.Location = New System.Drawing.Point(6, 434)
        Me.SitTributária.Name = "SitTributária"
        Me.SitTributária.Size = New System.Drawing.Size(287, 21)
        Me.SitTributária.Sorted = True
        Me.SitTributária.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label10.Location = New System.Drawing.Point(3, 378)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Classificação Fiscal"
        '
        'ClassFiscal
        '
        Me.ClassFiscal.FormattingEnabled = True
        Me.ClassFiscal.Location = New System.Drawing.Point(6, 394)
        Me.ClassFiscal.Name = "ClassFiscal"
        Me.ClassFiscal.Size = New System.Drawing.Size(287, 21)
        Me.ClassFiscal.Sorted = True
        Me.ClassFiscal.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(3, 337)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Moeda"
        '
        'Moedas
        '
        Me.Moedas.FormattingEnabled = True
        Me.Moedas.Location = New System.Drawing.Point(6, 354)
        Me.Moedas.Name = "Moedas"
        Me.Moedas.Size = New System.Drawing.Size(287, 21)
        Me.Moedas.Sorted = True
        Me.Moedas.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(4, 297)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Tipo"
        '
        'Tipos
        '
        Me.Tipos.FormattingEnabled = True
        Me.Tipos.Location = New System.Drawing.Point(7, 314)
        Me.Tipos.Name = "Tipos"
        Me.Tipos.Size = New System.Drawing.Size(287, 21)
        Me.Tipos.Sorted = True
        Me.Tipos.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(4, 257)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Localização"
        '
        'Localização
        '
        Me.Localização.FormattingEnabled = True
        Me.Localização.Location = New System.Drawing.Point(7, 274)
        Me.Localização.Name = "Localização"
        Me.Localização.Size = New System.Drawing.Size(287, 21)
        Me.Localização.Sorted = True
        Me.Localização.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6.Location = New System.Drawing.Point(3, 220)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Unidade"
        '
        'Unidades
        '
        Me.Unidades.FormattingEnabled = True
        Me.Unidades.Location = New System.Drawing.Point(6, 237)
        Me.Unidades.Name = "Unidades"
        Me.Unidades.Size = New System.Drawing.Size(287, 21)
        Me.Unidades.Sorted = True
        Me.Unidades.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(4, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Marca"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label4.Location = New System.Drawing.Point(4, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Setor"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(3, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Linha"
        '
        'Marcas
        '
        Me.Marcas.FormattingEnabled = True
        Me.Marcas.Location = New System.Drawing.Point(7, 196)
        Me.Marcas.Name = "Marcas"
        Me.Marcas.Size = New System.Drawing.Size(287, 21)
        Me.Marcas.Sorted = True
        Me.Marcas.TabIndex = 6
        '
        'Setores
        '
        Me.Setores.FormattingEnabled = True
        Me.Setores.Location = New System.Drawing.Point(7, 156)
        Me.Setores.Name = "Setores"
        Me.Setores.Size = New System.Drawing.Size(287, 21)
        Me.Setores.Sorted = True
        Me.Setores.TabIndex = 5
        '
        'Linhas
        '
        Me.Linhas.FormattingEnabled = True
        Me.Linhas.Location = New System.Drawing.Point(6, 116)
        Me.Linhas.Name = "Linhas"
        Me.Linhas.Size = New System.Drawing.Size(287, 21)
        Me.Linhas.Sorted = True
        Me.Linhas.TabIndex = 4
        '
        'PrintDialog
        '
        Me.PrintDialog.Document = Me.PrintDocument
        Me.PrintDialog.UseEXDialog = True
        '
        'PrintDocument
        '
        '
        'PrintPreviewDialog
        '
        Me.PrintPreviewDialog.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog.Enabled = True
        Me.PrintPreviewDialog.Icon = CType(resources.GetObject("PrintPreviewDialog.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog.Name = "PrintPreviewDialog"
        Me.PrintPreviewDialog.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 20
        Me.ListBox1.Location = New System.Drawing.Point(323, 188)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(350, 304)
        Me.ListBox1.TabIndex = 21
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(320, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(195, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Selecione Relatório e Clique em Imprimir"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label13.Location = New System.Drawing.Point(416, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = " Ordenar Por "
        '
        'Button1
        '
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.ImageKey = "limpar.ico"
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Location = New System.Drawing.Point(435, 498)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 59)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Limpar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListaProdutos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 569)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.agrupar)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GrupoLinha)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Imprimir)
        Me.Name = "ListaProdutos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório de Produtos"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GrupoLinha.ResumeLayout(False)
        Me.GrupoLinha.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Imprimir As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OrdemDescrição As System.Windows.Forms.RadioButton
    Friend WithEvents OrdemReferência As System.Windows.Forms.RadioButton
    Friend WithEvents OrdemCódigo As System.Windows.Forms.RadioButton
    Friend WithEvents GrupoLinha As System.Windows.Forms.GroupBox
    Friend WithEvents AgruparTodos As System.Windows.Forms.RadioButton
    Friend WithEvents agrupar As System.Windows.Forms.CheckBox
    Friend WithEvents AgruparMarca As System.Windows.Forms.RadioButton
    Friend WithEvents AgruparSetor As System.Windows.Forms.RadioButton
    Friend WithEvents AgruparLinha As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Marcas As System.Windows.Forms.ComboBox
    Friend WithEvents Setores As System.Windows.Forms.ComboBox
    Friend WithEvents Linhas As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SitTributária As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ClassFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Moedas As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Tipos As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Localização As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Unidades As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FiltrarCódigo As System.Windows.Forms.RadioButton
    Friend WithEvents FiltrarReferência As System.Windows.Forms.RadioButton
    Friend WithEvents CódigoInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CódigoFinal As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
