' Declares the fields of a Windows Forms form for entering a company's registration data, such as
' names, tax identifiers, address, contacts and an active or inactive status, plus several grids,
' with no methods of its own. It keeps two BLL.Empresa objects, one Model.Empresa and a list of
' Model.Empresa, and four public fields through which outside code can pass values in. The
' controls form a toolbar of buttons, a tab control with several pages, and the input boxes, combo
' boxes, masked boxes and radio buttons inside them. Every control field is WithEvents, so
' handlers in the class can attach to it with Handles clauses.
Imports Fornecedores.Model
Imports Fornecedores.BLL
Imports Fornecedores.DAL
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CadFornecedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' BLL.Empresa and Model.Empresa share a simple name and both namespaces are imported, so each
    ''' field spells out its namespace; dropping the qualifier would make Empresa ambiguous and stop
    ''' compilation.
    ''' </summary>
    Private OEmpresas As BLL.Empresa
    Private EMpresas As Model.Empresa

    'Lista
    Private oListadeEmpresas As BLL.Empresa
    ''' <summary>
    ''' Declared without New, so the list is Nothing until something assigns it; calling Add or
    ''' Count on it first would throw a NullReferenceException.
    ''' </summary>
    Private ListaDeEmpresas As System.Collections.Generic.List(Of Model.Empresa)

    ''' <summary>
    ''' Función, ws_opção2, NomedaFilial and código are plain public fields with no property or
    ''' validation, so the strings start as Nothing and código as 0 until assigned; code reading
    ''' them must handle both.
    ''' </summary>
    Public Função As String
    Public ws_opção2 As String
    Public NomedaFilial As String
    Public código As Integer

    ''' <summary>
    ''' Nothing until assigned; the designer pattern keeps non-visual components here so they can be
    ''' disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarradeMenus As System.Windows.Forms.ToolStrip
    Friend WithEvents Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Email As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabPrincipal As System.Windows.Forms.TabControl
    Friend WithEvents TabFornecedores As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSite As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtRamal1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRamal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtContato As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents txtComplemento As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtRua As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblIE As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFantasia As System.Windows.Forms.TextBox
    Friend WithEvents txtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCNPJ As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabCatalogos As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Ativo and Inativo are RadioButtons, so with the default AutoCheck, checking one clears the
    ''' other when both sit in the same container.
    ''' </summary>
    Friend WithEvents Inativo As System.Windows.Forms.RadioButton
    Friend WithEvents Ativo As System.Windows.Forms.RadioButton
    Friend WithEvents txtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the txt prefix this is a ComboBox, as are txtSaldoFicha, txtUF and txtCidade; their
    ''' value comes from Text or SelectedItem, and they also raise combo-box events such as
    ''' SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents txtSeguimento As System.Windows.Forms.ComboBox
    Friend WithEvents TabFicha As System.Windows.Forms.TabPage
    Friend WithEvents Saldolbl As System.Windows.Forms.Label
    Friend WithEvents txtSaldoFicha As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' DataFicha, DataNotaFiscal and DataGridView1 are the form's three grids; whatever rows they
    ''' show must be supplied through their DataSource or Rows.
    ''' </summary>
    Friend WithEvents DataFicha As System.Windows.Forms.DataGridView
    Friend WithEvents TabNota As System.Windows.Forms.TabPage
    Friend WithEvents DataNotaFiscal As System.Windows.Forms.DataGridView
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents LblSaldo As System.Windows.Forms.Label
    Friend WithEvents txtIE As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtUF As System.Windows.Forms.ComboBox
    Friend WithEvents txtCidade As System.Windows.Forms.ComboBox
    Friend WithEvents btInserir As System.Windows.Forms.Button
    ''' <summary>
    ''' For each MaskedTextBox here (CNPJ, CEP, phones, fax and CPF), whether Text includes mask
    ''' literals and prompt characters depends on TextMaskFormat, so code that compares or saves
    ''' these values must match that setting.
    ''' </summary>
    Friend WithEvents txtCNPJ As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtCEP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTelefone1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtCelular As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTelefone2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFax As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' txtDataCadastro is a plain TextBox rather than a date picker, so any date it holds is free
    ''' text that must be parsed before use as a date.
    ''' </summary>
    Friend WithEvents txtDataCadastro As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Although prefixed Check, these are RadioButtons, not CheckBoxes; with the default AutoCheck,
    ''' selecting CheckFisica or CheckJuridica unselects the other when both share a container.
    ''' </summary>
    Friend WithEvents CheckFisica As System.Windows.Forms.RadioButton
    Friend WithEvents CheckJuridica As System.Windows.Forms.RadioButton
    Friend WithEvents txtCPF As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ComboEmpresas As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Four ToolStripButtons meant for stepping through records; like the other toolbar buttons,
    ''' they raise Click events and hold no state of their own.
    ''' </summary>
    Friend WithEvents btnPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnPróximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnÚltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' CódigoOriginal is a ToolStripButton, not a stored code value; it raises Click events like
    ''' the other toolbar buttons.
    ''' </summary>
    Friend WithEvents CódigoOriginal As System.Windows.Forms.ToolStripButton

End Class
