' Builds a data-import window: check boxes pick which data groups to bring in (stock movements,
' accounts, products, customers, suppliers, price updates, finished products, cash), two radio
' buttons choose between all records and the day's records, and text boxes take an order or
' requisition number. A date picker, a file-type and pattern pair of combo boxes, a file-name box
' with a browse button, and Processar and Sair buttons complete the layout. A hidden progress bar
' and a message list sit above the buttons. The class-level fields below are only declared here.
Imports Conexao.Conexao
Imports CNab240
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows
Imports Tulpep.NotificationWindow

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Dados
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form instance; each Double starts at 0
    ''' when the form is created.
    ''' </summary>
    Dim comissao As Double
    Dim movimentos As Double
    Dim caixa As Double
    Dim NovoContas As Double
    Dim NovoCli As Double
    Dim NovPro As Double
    Dim ws_preço As Double
    ''' <summary>
    ''' String fields start as Nothing until something assigns them.
    ''' </summary>
    Dim Tabela As String
    Dim grava As String
    ''' <summary>
    ''' This reader is not in components, so Dispose does not close it; whatever opens it must close
    ''' it.
    ''' </summary>
    Dim fluxoTexto As IO.StreamReader
    Dim linhaTexto As String
    Dim NomeArquivo As String
    Dim NovoPro As Double

    ''' <summary>
    ''' Being Double rather than Integer, these counters start at 0 and can also hold fractional
    ''' values.
    ''' </summary>
    Dim contador As Double
    Dim contador2 As Double

	''' <summary>
	''' Every control field stays Nothing until InitializeComponent runs, so nothing may use them
	''' before this call.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	'Descartar substituições de formulário para limpar a lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' The Finally makes the base Dispose run even when disposing the components throws, so the
		' form's window handle is still released.
		Try
			' When disposing is False, the call comes from the finalizer and managed objects must
			' not be touched; components stays Nothing if the designer added nothing to it.
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Exigido pelo Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
	'Pode ser modificado usando o Windows Form Designer.  
	'Não o modifique usando o editor de códigos.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dados))
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.ChkCaixa = New System.Windows.Forms.CheckBox()
		Me.ProdudosAcabados = New System.Windows.Forms.CheckBox()
		Me.DoDia = New System.Windows.Forms.RadioButton()
		Me.Todos = New System.Windows.Forms.RadioButton()
		Me.Fornecedores = New System.Windows.Forms.CheckBox()
		Me.AtualizarPreços = New System.Windows.Forms.CheckBox()
		Me.Clientes = New System.Windows.Forms.CheckBox()
		Me.Produtos = New System.Windows.Forms.CheckBox()
		Me.Contas = New System.Windows.Forms.CheckBox()
		Me.MovimentoEntradas = New System.Windows.Forms.CheckBox()
		Me.MovimentoSaídas = New System.Windows.Forms.CheckBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.NumRequisição = New System.Windows.Forms.TextBox()
		Me.PedNúmero = New System.Windows.Forms.TextBox()
		Me.Pedidos = New System.Windows.Forms.CheckBox()
		Me.Requisição = New System.Windows.Forms.CheckBox()
		Me.DataMovto = New System.Windows.Forms.DateTimePicker()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.ComboPadrão = New System.Windows.Forms.ComboBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.ComboTipoArquivo = New System.Windows.Forms.ComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Button1 = New System.Windows.Forms.Button()
		Me.NomeDoArquivo = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Button3 = New System.Windows.Forms.Button()
		Me.Button2 = New System.Windows.Forms.Button()
		Me.Barra = New System.Windows.Forms.ProgressBar()
		Me.mensagens = New System.Windows.Forms.ListBox()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.ChkCaixa)
		Me.GroupBox1.Controls.Add(Me.ProdudosAcabados)
		Me.GroupBox1.Controls.Add(Me.DoDia)
		Me.GroupBox1.Controls.Add(Me.Todos)
		Me.GroupBox1.Controls.Add(Me.Fornecedores)
		Me.GroupBox1.Controls.Add(Me.AtualizarPreços)
		Me.GroupBox1.Controls.Add(Me.Clientes)
		Me.GroupBox1.Controls.Add(Me.Produtos)
		Me.GroupBox1.Controls.Add(Me.Contas)
		Me.GroupBox1.Controls.Add(Me.MovimentoEntradas)
		Me.GroupBox1.Controls.Add(Me.MovimentoSaídas)
		Me.GroupBox1.Location = New System.Drawing.Point(7, 35)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(463, 172)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		'
		'ChkCaixa
		'
		Me.ChkCaixa.AutoSize = True
		Me.ChkCaixa.Enabled = False
		Me.ChkCaixa.Location = New System.Drawing.Point(11, 152)
		Me.ChkCaixa.Name = "ChkCaixa"
		Me.ChkCaixa.Size = New System.Drawing.Size(52, 17)
		Me.ChkCaixa.TabIndex = 12
		Me.ChkCaixa.Text = "Caixa"
		Me.ChkCaixa.UseVisualStyleBackColor = True
		'
		'ProdudosAcabados
		'
		Me.ProdudosAcabados.AutoSize = True
		Me.ProdudosAcabados.Location = New System.Drawing.Point(102, 88)
		Me.ProdudosAcabados.Name = "ProdudosAcabados"
		Me.ProdudosAcabados.Size = New System.Drawing.Size(119, 17)
		Me.ProdudosAcabados.TabIndex = 11
		Me.ProdudosAcabados.Text = "Produtos Acabados"
		Me.ProdudosAcabados.UseVisualStyleBackColor = True
		'
		'DoDia
		'
		Me.DoDia.AutoSize = True
		Me.DoDia.Location = New System.Drawing.Point(183, 0)
		Me.DoDia.Name = "DoDia"
		Me.DoDia.Size = New System.Drawing.Size(58, 17)
		Me.DoDia.TabIndex = 10
		Me.DoDia.TabStop = True
		Me.DoDia.Text = "Do Dia"
		Me.DoDia.UseVisualStyleBackColor = True
		'
		'Todos
		'
		Me.Todos.AutoSize = True
		Me.Todos.Location = New System.Drawing.Point(122, 0)
		Me.Todos.Name = "Todos"
		Me.Todos.Size = New System.Drawing.Size(55, 17)
		Me.Todos.TabIndex = 9
		Me.Todos.TabStop = True
		Me.Todos.Text = "Todos"
		Me.Todos.UseVisualStyleBackColor = True
		'
		'Fornecedores
		'
		Me.Fornecedores.AutoSize = True
		Me.Fornecedores.Enabled = False
		Me.Fornecedores.Location = New System.Drawing.Point(11, 134)
		Me.Fornecedores.Name = "Fornecedores"
		Me.Fornecedores.Size = New System.Drawing.Size(91, 17)
		Me.Fornecedores.TabIndex = 8
		Me.Fornecedores.Text = "Fornecedores"
		Me.Fornecedores.UseVisualStyleBackColor = True
		'
		'AtualizarPreços
		'
		Me.AtualizarPreços.AutoSize = True
		Me.AtualizarPreços.Enabled = False
		Me.AtualizarPreços.Location = New System.Drawing.Point(227, 88)
		Me.AtualizarPreços.Name = "AtualizarPreços"
		Me.AtualizarPreços.Size = New System.Drawing.Size(102, 17)
		Me.AtualizarPreços.TabIndex = 7
		Me.AtualizarPreços.Text = "Atualizar Preços"
		Me.AtualizarPreços.UseVisualStyleBackColor = True
		'
		'Clientes
		'
		Me.Clientes.AutoSize = True
		Me.Clientes.Location = New System.Drawing.Point(11, 111)
		Me.Clientes.Name = "Clientes"
		Me.Clientes.Size = New System.Drawing.Size(63, 17)
		Me.Clientes.TabIndex = 6
		Me.Clientes.Text = "Clientes"
		Me.Clientes.UseVisualStyleBackColor = True
		'
		'Produtos
		'
		Me.Produtos.AutoSize = True
		Me.Produtos.Location = New System.Drawing.Point(11, 88)
		Me.Produtos.Name = "Produtos"
		Me.Produtos.Size = New System.Drawing.Size(68, 17)
		Me.Produtos.TabIndex = 3
		Me.Produtos.Text = "Produtos"
		Me.Produtos.UseVisualStyleBackColor = True
		'
		'Contas
		'
		Me.Contas.AutoSize = True
		Me.Contas.Enabled = False
		Me.Contas.Location = New System.Drawing.Point(11, 65)
		Me.Contas.Name = "Contas"
		Me.Contas.Size = New System.Drawing.Size(152, 17)
		Me.Contas.TabIndex = 2
		Me.Contas.Text = "Contas a Pagar e Receber"
		Me.Contas.UseVisualStyleBackColor = True
		'
		'MovimentoEntradas
		'
		Me.MovimentoEntradas.AutoSize = True
		Me.MovimentoEntradas.Location = New System.Drawing.Point(11, 42)
		Me.MovimentoEntradas.Name = "MovimentoEntradas"
		Me.MovimentoEntradas.Size = New System.Drawing.Size(204, 17)
		Me.MovimentoEntradas.TabIndex = 1
		Me.MovimentoEntradas.Text = "Movimentação de Estoque - Entradas"
		Me.MovimentoEntradas.UseVisualStyleBackColor = True
		'
		'MovimentoSaídas
		'
		Me.MovimentoSaídas.AutoSize = True
		Me.MovimentoSaídas.Location = New System.Drawing.Point(11, 19)
		Me.MovimentoSaídas.Name = "MovimentoSaídas"
		Me.MovimentoSaídas.Size = New System.Drawing.Size(196, 17)
		Me.MovimentoSaídas.TabIndex = 0
		Me.MovimentoSaídas.Text = "Movimentação de Estoque - Saídas"
		Me.MovimentoSaídas.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.NumRequisição)
		Me.GroupBox2.Controls.Add(Me.PedNúmero)
		Me.GroupBox2.Controls.Add(Me.Pedidos)
		Me.GroupBox2.Controls.Add(Me.Requisição)
		Me.GroupBox2.Location = New System.Drawing.Point(7, 213)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(463, 73)
		Me.GroupBox2.TabIndex = 1
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = " Pedidos "
		'
		'NumRequisição
		'
		Me.NumRequisição.Location = New System.Drawing.Point(102, 39)
		Me.NumRequisição.Name = "NumRequisição"
		Me.NumRequisição.Size = New System.Drawing.Size(105, 20)
		Me.NumRequisição.TabIndex = 3
		'
		'PedNúmero
		'
		Me.PedNúmero.Location = New System.Drawing.Point(102, 16)
		Me.PedNúmero.Name = "PedNúmero"
		Me.PedNúmero.Size = New System.Drawing.Size(105, 20)
		Me.PedNúmero.TabIndex = 2
		'
		'Pedidos
		'
		Me.Pedidos.AutoSize = True
		Me.Pedidos.Location = New System.Drawing.Point(8, 19)
		Me.Pedidos.Name = "Pedidos"
		Me.Pedidos.Size = New System.Drawing.Size(74, 17)
		Me.Pedidos.TabIndex = 1
		Me.Pedidos.Text = "Pedido Nº"
		Me.Pedidos.UseVisualStyleBackColor = True
		'
		'Requisição
		'
		Me.Requisição.AutoSize = True
		Me.Requisição.Location = New System.Drawing.Point(8, 42)
		Me.Requisição.Name = "Requisição"
		Me.Requisição.Size = New System.Drawing.Size(94, 17)
		Me.Requisição.TabIndex = 0
		Me.Requisição.Text = "Requisição Nº"
		Me.Requisição.UseVisualStyleBackColor = True
		'
		'DataMovto
		'
		Me.DataMovto.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.DataMovto.Location = New System.Drawing.Point(47, 9)
		Me.DataMovto.Name = "DataMovto"
		Me.DataMovto.Size = New System.Drawing.Size(100, 20)
		Me.DataMovto.TabIndex = 6
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(11, 13)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(30, 13)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "Data"
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.ComboPadrão)
		Me.GroupBox3.Controls.Add(Me.Label4)
		Me.GroupBox3.Controls.Add(Me.ComboTipoArquivo)
		Me.GroupBox3.Controls.Add(Me.Label3)
		Me.GroupBox3.Controls.Add(Me.Button1)
		Me.GroupBox3.Controls.Add(Me.NomeDoArquivo)
		Me.GroupBox3.Controls.Add(Me.Label2)
		Me.GroupBox3.Location = New System.Drawing.Point(7, 292)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(463, 87)
		Me.GroupBox3.TabIndex = 15
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = " Arquivo "
		'
		'ComboPadrão
		'
		Me.ComboPadrão.FormattingEnabled = True
		Me.ComboPadrão.Location = New System.Drawing.Point(260, 21)
		Me.ComboPadrão.Name = "ComboPadrão"
		Me.ComboPadrão.Size = New System.Drawing.Size(153, 21)
		Me.ComboPadrão.Sorted = True
		Me.ComboPadrão.TabIndex = 21
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(213, 28)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(41, 13)
		Me.Label4.TabIndex = 20
		Me.Label4.Text = "Padrão"
		'
		'ComboTipoArquivo
		'
		Me.ComboTipoArquivo.FormattingEnabled = True
		Me.ComboTipoArquivo.Location = New System.Drawing.Point(42, 21)
		Me.ComboTipoArquivo.Name = "ComboTipoArquivo"
		Me.ComboTipoArquivo.Size = New System.Drawing.Size(116, 21)
		Me.ComboTipoArquivo.Sorted = True
		Me.ComboTipoArquivo.TabIndex = 19
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(-1, 29)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(28, 13)
		Me.Label3.TabIndex = 18
		Me.Label3.Text = "Tipo"
		'
		'Button1
		'
		Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
		Me.Button1.Location = New System.Drawing.Point(419, 39)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(33, 25)
		Me.Button1.TabIndex = 17
		Me.Button1.UseVisualStyleBackColor = True
		'
		'NomeDoArquivo
		'
		Me.NomeDoArquivo.Location = New System.Drawing.Point(43, 44)
		Me.NomeDoArquivo.Name = "NomeDoArquivo"
		Me.NomeDoArquivo.Size = New System.Drawing.Size(370, 20)
		Me.NomeDoArquivo.TabIndex = 16
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(-1, 51)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(35, 13)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Nome"
		'
		'Button3
		'
		Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
		Me.Button3.Location = New System.Drawing.Point(396, 486)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(73, 62)
		Me.Button3.TabIndex = 12
		Me.Button3.Text = " Sair"
		Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Button3.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
		Me.Button2.Location = New System.Drawing.Point(7, 486)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(75, 62)
		Me.Button2.TabIndex = 11
		Me.Button2.Text = "Processar"
		Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Button2.UseVisualStyleBackColor = True
		'
		'Barra
		'
		Me.Barra.Location = New System.Drawing.Point(9, 382)
		Me.Barra.Name = "Barra"
		Me.Barra.Size = New System.Drawing.Size(460, 18)
		Me.Barra.TabIndex = 16
		Me.Barra.Visible = False
		'
		'mensagens
		'
		Me.mensagens.FormattingEnabled = True
		Me.mensagens.Location = New System.Drawing.Point(8, 407)
		Me.mensagens.Name = "mensagens"
		Me.mensagens.Size = New System.Drawing.Size(460, 69)
		Me.mensagens.TabIndex = 17
		'
		'Dados
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(476, 551)
		Me.Controls.Add(Me.mensagens)
		Me.Controls.Add(Me.Barra)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.DataMovto)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Name = "ImportarDados"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "ImportarDados"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	''' <summary>
	''' WithEvents lets Handles clauses bind to these controls; assigning a new control moves the
	''' handlers to it.
	''' </summary>
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents DataMovto As System.Windows.Forms.DateTimePicker
	Friend WithEvents Produtos As System.Windows.Forms.CheckBox
	Friend WithEvents Contas As System.Windows.Forms.CheckBox
	Friend WithEvents MovimentoEntradas As System.Windows.Forms.CheckBox
	Friend WithEvents MovimentoSaídas As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents AtualizarPreços As System.Windows.Forms.CheckBox
	Friend WithEvents Clientes As System.Windows.Forms.CheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Fornecedores As System.Windows.Forms.CheckBox
	Friend WithEvents Requisição As System.Windows.Forms.CheckBox
	''' <summary>
	''' Both boxes accept any text, since no mask or length limit is set.
	''' </summary>
	Friend WithEvents NumRequisição As System.Windows.Forms.TextBox
	Friend WithEvents PedNúmero As System.Windows.Forms.TextBox
	Friend WithEvents Pedidos As System.Windows.Forms.CheckBox
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	''' <summary>
	''' ComboTipoArquivo and ComboPadrão are Sorted, so items show in alphabetical order whatever
	''' order they are added. Nothing is added here, so both start empty, and their default
	''' drop-down style lets the user type a value not in the list.
	''' </summary>
	Friend WithEvents ComboTipoArquivo As System.Windows.Forms.ComboBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents NomeDoArquivo As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents DoDia As System.Windows.Forms.RadioButton
	Friend WithEvents Todos As System.Windows.Forms.RadioButton
	Friend WithEvents ComboPadrão As System.Windows.Forms.ComboBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	''' <summary>
	''' Barra is created with Visible False, so it shows nothing until code makes it visible.
	''' </summary>
	Friend WithEvents Barra As System.Windows.Forms.ProgressBar
	Friend WithEvents mensagens As System.Windows.Forms.ListBox
	Friend WithEvents ProdudosAcabados As System.Windows.Forms.CheckBox
	''' <summary>
	''' ChkCaixa, like Contas, AtualizarPreços and Fornecedores, is created with Enabled False, so
	''' the user cannot tick it until code enables it.
	''' </summary>
	Friend WithEvents ChkCaixa As System.Windows.Forms.CheckBox
End Class
