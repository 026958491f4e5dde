' Holds the state and the WithEvents control fields of a Windows Forms window, and refuses every
' close request. The Public fields can be set from outside the form: a company code, database
' name, e-mail and key, plus pairs of business-layer and model objects created with each form
' instance. The constructor builds the controls, and the FormClosing handler keeps the window
' open.
Imports NfeDireto.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These strings have no initial value, so they stay Nothing until something assigns them.
    ''' </summary>
    Public email As String
    Public chaveNfe As String

    ''' <summary>
    ''' Each form instance creates its own business-layer object and model object here, before the
    ''' constructor body runs, so they are not shared between two open windows.
    ''' </summary>
    Public OFatura As New BLL.Fatura
    Public Fatura As New Model.Fatura
    ''' <summary>
    ''' Like email and chaveNfe, the company code and database name start as Nothing.
    ''' </summary>
    Public CódigoDaEmpresa As String
    Public BancoDeDados As String
    Public OEmpresas As New BLL.Empresa
    Public Empresas As New Model.Empresa

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a different control to
    ''' one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ArqTxt As System.Windows.Forms.TextBox
    Friend WithEvents Obs As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Justificativas As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Enviar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Consultar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Danfe As System.Windows.Forms.ToolStripButton
    Friend WithEvents EnviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents Correção As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnStatus As System.Windows.Forms.ToolStripButton
    Friend WithEvents Inutilizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents LimparChave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents NotaInicial As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents LblNotaFinal As System.Windows.Forms.ToolStripLabel
    Friend WithEvents NotaFinal As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComboFiltro As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Filtrar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents GeraPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Validar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Assinar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Transmitir As System.Windows.Forms.ToolStripButton
    Friend WithEvents VisualDanfe As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents LimparFiltro As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EnviarDpec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ComboTipoFiltro As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckSeleção As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportarTxt As System.Windows.Forms.ToolStripButton
    Friend WithEvents Importação As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs for every close request, whatever its source.
    ''' </summary>
    Private Sub NfeDireto_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' evento acionado quando o formulario sera fechado
        MsgBox("Utilizar Botão Sair", MsgBoxStyle.Critical)
        ' e.CloseReason is never checked, so a title-bar close, Alt+F4 and a Close call all get
        ' the same message and the window stays open.
        e.Cancel = True
    End Sub
End Class
