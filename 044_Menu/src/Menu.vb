' Defines the main Windows Forms window of the application and the program's entry point. Shared
' Main starts a message loop on the project's default Menu instance, and the constructor calls
' InitializeComponent. The form also holds the menu, status strip and button fields that event
' handlers in the same class reach through WithEvents. Two Empresa objects, one from the BLL
' namespace and one from the Model namespace, are created along with every instance of the form.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Menu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run after the base Form constructor and before the body of New, so this
    ''' object already exists when InitializeComponent runs.
    ''' </summary>
    Dim Oempresas As New Global.Menu.BLL.Empresa
    ''' <summary>
    ''' Created per form instance like the field above. Because the default instance is the one
    ''' passed to Application.Run, that is the copy the running window uses.
    ''' </summary>
    Dim empresas As New Global.Menu.Model.Empresa

    ''' <summary>
    ''' Every path that builds a Menu goes through this constructor, including the lazy creation
    ''' behind My.Forms.Menu, so each instance calls InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

''' <summary>
''' Windows Forms needs a single-threaded COM apartment on the UI thread; dialogs, the clipboard and
''' drag-and-drop depend on it.
''' </summary>
<STAThread()>
    Public Shared Sub Main()
        ' My.Forms.Menu creates the default instance on first access. Application.Run shows it and
        ' blocks until it closes, and then Main returns. A Menu made with New elsewhere would be a
        ' separate object from this running window.
        Application.Run(My.Forms.Menu)

    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' A container for non-visual components; it stays Nothing until something is added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Sub declarations in this class attach to these controls' events with Handles
    ''' clauses. Friend gives other code in the same assembly access to the controls.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Status As System.Windows.Forms.StatusStrip
    Friend WithEvents RelatóriosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FerramentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArquivoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VendedoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExplorarPastaGarmevioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarCadastroDeProdutosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportarDadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LimparBancoDeDadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpçõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjudaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConexãoRemotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SobreOGarmevioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SairToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CatalogoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfissõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreçoPorClienteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegiõesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeguimentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SituaçãoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CódigoOriginalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmpresasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocaisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnidadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoedasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MensagemPorProdutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinhasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarcasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GerarCódigoDeBarrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NaturezaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents CondiçõesDePagamentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovimentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A drop-down button, not a plain menu item, so its entries open from the button itself.
    ''' </summary>
    Friend WithEvents Contas As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TransportadorasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A plain button. Its click fires directly, with no submenu in between.
    ''' </summary>
    Friend WithEvents Usuários As System.Windows.Forms.ToolStripButton
    Friend WithEvents MatériaPrimaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Receber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Recebimentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Remessa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Retorno As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Pagamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PersonalizadoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotaServiço As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExecutarScriptsSQLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ordinary ComboBox control placed among the tool strip items. It is declared the same way,
    ''' so its events are wired the same way.
    ''' </summary>
    Friend WithEvents cboInstanciasSQL As System.Windows.Forms.ComboBox
    Friend WithEvents BancosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GNREToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContaCorrenteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContaContábilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A status-strip label, so code can update its Text property to show messages.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AtualizarSistemaToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlanilhasExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BotãoAcesso As System.Windows.Forms.ToolStripButton
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The type name here has no namespace, and the only Imports at the top of the file is
    ''' System.ComponentModel. It therefore compiles only if System.Windows.Forms is imported at the
    ''' project level, and the two declarations below depend on the same import.
    ''' </summary>
    Friend WithEvents TiposDeDespesaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UtilizarSistemaOFFLineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CompactarBancoDeDadosToolStripMenuItem As ToolStripMenuItem
#End Region


End Class
