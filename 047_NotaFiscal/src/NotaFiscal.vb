' Holds the class-level state of a Windows Forms form: one block of Decimal, String, Boolean and
' Integer working fields, followed by the controls the form exposes. Because every field lives on
' the form instance rather than inside a method, a value assigned in one event handler stays there
' for the next handler of the same form until something overwrites it. Any calculation that
' accumulates into these totals therefore has to reset them itself. The controls are declared
' Friend WithEvents, so handlers can attach to them through Handles clauses and code elsewhere in
' the same assembly can reach them. The imports put XML serialization, XML signing, SQL Server
' client, mail, binary serialization and the Marshal type's shared members in scope for the whole
' partial class.
Imports BllNFe.Nfe
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Security.Cryptography.Xml
Imports GerarPdfNFe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

#Region "Declarações"

    ''' <summary>
    ''' ValorRetorno and Função are Public, so code holding the form instance can set or read them.
    ''' They are plain fields rather than control state, so they can still be read through the
    ''' instance after the form has closed. Until something assigns them, ValorRetorno reads as 0
    ''' and Função as Nothing.
    ''' </summary>
    Public ValorRetorno As Decimal
    Public Função As String

    ''' <summary>
    ''' A Dim at class level is Private, so this field and the ones below are visible only inside
    ''' the class. Each open copy of the form keeps its own separate values.
    ''' </summary>
    Dim ws_rpa As Decimal
    Dim ws_descrição As String
    Dim MensagemNatur As String
    Dim ZonaFranca As String


    ''' <summary>
    ''' The tax amounts, percentages and bases are declared as Decimal, so sums and percentages are
    ''' computed in base 10 without binary floating-point drift. For example, 0.1 + 0.2 gives
    ''' exactly 0.3 as a Decimal, but 0.30000000000000004 as a Double.
    ''' </summary>
    Dim ws_PercIcms As Decimal
    Dim ws_ValIcms As Decimal
    Dim ws_BaseIcms As Decimal

    Dim ws_frete As Decimal
    Dim ws_cfop As String
    Dim ws_sitTribNfe As String
    Dim ws_BaseIpi As Decimal
    Dim ws_ValIpi As Decimal
    Dim ws_PerIpi As Decimal

    Dim DifAliquota As Decimal


    Dim ws_percPis As Decimal
    Dim ws_perCofins As Decimal
    Dim ws_ValorPis As Decimal
    Dim ws_ValorCofins As Decimal

    ''' <summary>
    ''' These settings are stored as String rather than Boolean, so each starts as Nothing. VB's =
    ''' comparison treats Nothing like an empty string. Calling an instance method such as Trim on
    ''' one of them before it is assigned throws a NullReferenceException.
    ''' </summary>
    Dim ws_CalcularIcms As String
    Dim ws_IcmsSobreIpi As String

    Dim ws_margem As Decimal
    Dim ws_rateioFrete As Decimal
    Dim ws_RateioDesconto As Decimal
    Dim ws_ValorFrete As Decimal
    Dim ws_PercIcmsSubst As Decimal
    Dim ws_baseIcmsSubst As Decimal
    Dim ws_ICMSOrigem As Decimal
    Dim ws_VrLiquidoOperação As Decimal
    Dim ws_valorIcmsSubst As Decimal
    Dim ws_ValorProdutos As Decimal
    Dim ws_percRateioFrete As Decimal

    ''' <summary>
    ''' Boolean fields start as False, so FormAlterado reads as unset until code explicitly sets it.
    ''' </summary>
    Dim FormAlterado As Boolean

    ''' <summary>
    ''' Running totals outlive any single calculation and keep whatever was last added to them. An
    ''' accumulation that does not zero them first adds onto the previous result. For example, two
    ''' passes that each add 10.00 to ws_TotalRateio leave 20.00 in it.
    ''' </summary>
    Dim ws_TotalRateio As Decimal
    Dim ws_TotalRateioDesconto As Decimal
    ''' <summary>
    ''' ws_contador starts at 0 and lasts as long as the form, just like the totals beside it. A
    ''' loop that reuses it must reset it before counting again.
    ''' </summary>
    Dim ws_contador As Integer
    Dim ws_msg As String
    Dim ws_TotalFrete As Decimal
    Dim ws_condição As Integer

    Dim ws_CompoeTotalNf As String
    Dim ws_valIcmsAprov As Decimal
    Dim ws_IcmsOPPropria As Decimal
    Dim ws_TotalPis As Decimal

    ''' <summary>
    ''' ws_CobrarPis and ws_cobrarCofins are Booleans, unlike the String flags above. They start as
    ''' False, so the logic that depends on them stays off until code assigns True.
    ''' </summary>
    Dim ws_CobrarPis As Boolean
    Dim ws_cobrarCofins As Boolean

    Dim ws_valpis As Decimal
    Dim ws_Valcofins As Decimal
    Dim ws_totalCofins As Decimal
    Dim ws_codpro As String

    Dim ws_CodOrig As String
    Dim ws_cfop2 As String
    Dim ws_total As Decimal

    Dim ws_valor As Decimal

    Dim ws_totalProd As Decimal

    Dim ws_totalnf As Decimal

    Dim ws_desconto As Decimal
    ''' <summary>
    ''' CarregarCombos starts as False on every new instance of the form. The String Obs starts as
    ''' Nothing.
    ''' </summary>
    Dim CarregarCombos As Boolean
    Dim Obs As String
    Dim ws_IcmsSubst As Decimal

    Dim ws_icmsSubstTot As Decimal
    Dim ws_icmsSubBase As Decimal
    Dim ws_ibge As String

    Dim ws_percRateiodesconto As Decimal
    Dim ws_Basepis As Decimal
    Dim ws_BaseCofins As Decimal
    Dim ws_imposto As Decimal

    Dim ws_TotalPago As Decimal
    ''' <summary>
    ''' This group mixes types. ws_EstadoComSubstituição and ws_ObsIcmsRed are Strings that start as
    ''' Nothing, ws_OperaçãoPrópria is a Boolean that starts as False, and the rest are Decimals
    ''' that start at 0.
    ''' </summary>
    Dim ws_EstadoComSubstituição As String
    Dim ws_OperaçãoPrópria As Boolean
    Dim ws_ObsIcmsRed As String
    Dim ws_freteNoPedido As Decimal
    Dim ws_DescontoNoPedido As Decimal
    Dim ws_AjusteRateio As Decimal
    Dim ws_totalIPi As Decimal
    Dim ws_totalNota As Decimal
    Dim diferençaRateio As Decimal
    ''' <summary>
    ''' lançamentos is an Integer, so it holds only whole counts, and adding past Integer.MaxValue
    ''' raises an OverflowException.
    ''' </summary>
    Dim lançamentos As Integer

    ''' <summary>
    ''' Both Booleans start as False, so neither behaviour happens until code turns it on.
    ''' </summary>
    Dim CalcularPartilhaComplementar As Boolean
    Dim GerarPartilha As Boolean

    ''' <summary>
    ''' QuantidadeItens is Public, unlike the fields around it, so code outside the form can set or
    ''' read it through the instance.
    ''' </summary>
    Public QuantidadeItens As Integer
    Dim ALertaNatureza As Boolean
    ''' <summary>
    ''' aux is a Decimal at class level, so whatever is stored in it stays there between calls.
    ''' </summary>
    Dim aux As Decimal

#End Region


#Region "Objetos"


    ''' <summary>
    ''' Although they sit under the Objetos region, both of these fields are plain Decimal values
    ''' rather than object references. They start at 0 and can never be Nothing.
    ''' </summary>
    Dim ws_TotalDoDesconto As Decimal

    Dim IndecoValor As Decimal


#End Region


#Region "IBSCBS"


#End Region

    'Os componentes necessários para o Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents turns each control field into a property. When the field is reassigned,
    ''' its setter detaches the Handles-bound handlers from the old control and attaches them to the
    ''' new one, so replacing a control at run time keeps its event wiring.
    ''' </summary>
    Friend WithEvents ComboMenu As ToolStrip
    ''' <summary>
    ''' ToolStripButton items raise Click in the same way as buttons, but they are hosted by a
    ''' ToolStrip rather than placed directly in the form's Controls collection.
    ''' </summary>
    Friend WithEvents Pedidos As ToolStripButton
    Friend WithEvents Limpar As ToolStripButton
    Friend WithEvents Localizar As ToolStripButton
    Friend WithEvents Gravar As ToolStripButton
    Friend WithEvents Sair As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Nomecli As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents NumPedido As TextBox
    ''' <summary>
    ''' Controls on TabPages that have never been shown still exist as objects, so code can read or
    ''' write their values before the user opens that tab.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TotalDaNota As TextBox
    Friend WithEvents ValorIpi As TextBox
    Friend WithEvents BaseIpi As TextBox
    Friend WithEvents Descontos As TextBox
    Friend WithEvents Despesas As TextBox
    Friend WithEvents Frete As TextBox
    Friend WithEvents ValorProdutos As TextBox
    Friend WithEvents TxtICMSUFDestino As TextBox
    Friend WithEvents ValorIcmsST As TextBox
    Friend WithEvents BaseIcmsST As TextBox
    Friend WithEvents ValorIcms As TextBox
    Friend WithEvents BaseIcms As TextBox
    ''' <summary>
    ''' Each ComboBox exposes both SelectedIndex, which is -1 when nothing is chosen, and its free
    ''' Text, so code that reads one has to decide which of the two it relies on.
    ''' </summary>
    Friend WithEvents ComboNatureza As ComboBox
    Friend WithEvents ComboCondPagto As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Excluir As ToolStripButton
    Friend WithEvents NúmeroDaNota As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents ComboTransportadora As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents TranspCódigo As TextBox
    Friend WithEvents ComboEmbalagem As ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Quantidade As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TranspPlaca As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents ComboFrete As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Marca As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents PesoBruto As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents PesoLiquido As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents NúmeroVolume As TextBox
    ''' <summary>
    ''' A DateTimePicker's Value always holds a DateTime, so DataSaída and DataEmissão never return
    ''' an empty date.
    ''' </summary>
    Friend WithEvents DataSaída As DateTimePicker
    Friend WithEvents DataEmissão As DateTimePicker
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents MensagemFisco As TextBox
    Friend WithEvents TabPage7 As TabPage
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents TabPage8 As TabPage
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    ''' <summary>
    ''' DataGridView3 holds its rows in the grid itself. Anything it shows has to be copied into the
    ''' Decimal fields before it can take part in calculations.
    ''' </summary>
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents TabPage9 As TabPage
    Friend WithEvents Label42 As Label
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents TabPage10 As TabPage
    Friend WithEvents Label46 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents TabPage11 As TabPage
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents TabPage12 As TabPage
    Friend WithEvents TextBox22 As TextBox
    ''' <summary>
    ''' ItemCompôe exposes Checked as a Boolean, which is different from the String-typed flags
    ''' declared earlier in the class.
    ''' </summary>
    Friend WithEvents ItemCompôe As CheckBox
    Friend WithEvents Label94 As Label
    Friend WithEvents ItemPedidoCompra As TextBox
    Friend WithEvents Label90 As Label
    Friend WithEvents ItemDespesa As TextBox
    Friend WithEvents Label87 As Label
    Friend WithEvents ItemFrete As TextBox
    Friend WithEvents Label88 As Label
    Friend WithEvents ItemDesconto As TextBox
    Friend WithEvents Label89 As Label
    Friend WithEvents ItemSeguro As TextBox
    Friend WithEvents Label84 As Label
    Friend WithEvents ItemVrTrib As TextBox
    Friend WithEvents Label85 As Label
    Friend WithEvents ItemQteTrib As TextBox
    Friend WithEvents Label86 As Label
    Friend WithEvents ItemUnTrib As TextBox
    Friend WithEvents Label83 As Label
    Friend WithEvents ItemVrComl As TextBox
    Friend WithEvents Label82 As Label
    Friend WithEvents ItemQteComl As TextBox
    Friend WithEvents Label81 As Label
    Friend WithEvents ItemUnComl As TextBox
    ''' <summary>
    ''' ItemCFOP is a ComboBox rather than a TextBox, so its value can come either from the list or
    ''' from typed text, depending on the control's DropDownStyle.
    ''' </summary>
    Friend WithEvents ItemCFOP As ComboBox
    Friend WithEvents Label80 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents ItemNCM As TextBox
    Friend WithEvents Label74 As Label
    Friend WithEvents ItemDescrição As TextBox
    Friend WithEvents Label73 As Label
    Friend WithEvents ItemCodPro As TextBox
    Friend WithEvents Label196 As Label
    Friend WithEvents DiferençaICMS As TextBox
    Friend WithEvents Label197 As Label
    Friend WithEvents GroupEndereçoEntrega As GroupBox
    Friend WithEvents Button11 As Button
    Friend WithEvents Label198 As Label
    Friend WithEvents DestinatárioIBGEEntrega As TextBox
    Friend WithEvents Label199 As Label
    Friend WithEvents DestinatárioTelefoneEntrega As TextBox
    Friend WithEvents Label200 As Label
    Friend WithEvents DestinatárioEstadoEntrega As TextBox
    Friend WithEvents Label201 As Label
    Friend WithEvents DestinatárioCidadeEntrega As TextBox
    Friend WithEvents Label202 As Label
    Friend WithEvents DestinatárioCepEntrega As TextBox
    Friend WithEvents Label203 As Label
    Friend WithEvents DestinatárioBairroEntrega As TextBox
    Friend WithEvents Label204 As Label
    Friend WithEvents DestinatárioComplementoEntrega As TextBox
    Friend WithEvents Label205 As Label
    Friend WithEvents DestinatárioNúmeroEntrega As TextBox
    Friend WithEvents Label206 As Label
    Friend WithEvents DestinatárioRuaEntrega As TextBox
    Friend WithEvents Mensagem As TextBox
    Friend WithEvents TxtBaseIcmsRetidoST As TextBox
    Friend WithEvents Label225 As Label
    Friend WithEvents TxtICMSUFOrigem As TextBox
    Friend WithEvents txtTotIBPT As TextBox
    Friend WithEvents Label226 As Label
    Friend WithEvents TxtFCPDest As TextBox
    Friend WithEvents Button33 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button
    ''' <summary>
    ''' ChkFixarCfop is a CheckBox whose Checked state is separate from ItemCFOP. Each control keeps
    ''' its own value.
    ''' </summary>
    Friend WithEvents ChkFixarCfop As CheckBox
    Friend WithEvents Label227 As Label
    Friend WithEvents TxtOrdemCompra As TextBox
    Friend WithEvents Label228 As Label
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents MensagemAutomatica As TextBox
    Friend WithEvents Button9 As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Label229 As Label
    Friend WithEvents Label230 As Label
    Friend WithEvents txtImpostoIBPT As TextBox
    ''' <summary>
    ''' Retorno is a ToolStripButton whose name has no connection to the ValorRetorno field; they
    ''' are unrelated members.
    ''' </summary>
    Friend WithEvents Retorno As ToolStripButton
    Friend WithEvents Label232 As Label
    Friend WithEvents Label231 As Label
    Friend WithEvents TxtVrIPIDevolvido As TextBox
    Friend WithEvents TxtPercIPIDevolvido As TextBox
    Friend WithEvents txtTOTIpiDevolvido As TextBox
    Friend WithEvents Label233 As Label
    Friend WithEvents LabelCliente As Label
    Friend WithEvents Label234 As Label
    Friend WithEvents TxtFCPRet As TextBox
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents Label235 As Label
    Friend WithEvents TxtPercIcmsRetidoST As TextBox
    Friend WithEvents Label224 As Label
    Friend WithEvents ComboIntermediário As ComboBox
    Friend WithEvents Credenciadoralbl As Label
    Friend WithEvents ComboCredenciadora As ComboBox
    Friend WithEvents Label236 As Label
    Friend WithEvents TextAutorização As TextBox
    ''' <summary>
    ''' ComboDecimal, txtValorMoeda and ComboMoedas are separate controls with no binding between
    ''' them, so any link between their values has to be kept up by code.
    ''' </summary>
    Friend WithEvents ComboDecimal As ComboBox
    Friend WithEvents txtValorMoeda As TextBox
    Friend WithEvents Label237 As Label
    Friend WithEvents ComboMoedas As ComboBox
    ''' <summary>
    ''' This TabPage has the same name as the IBSCBS region above. Regions exist only in the editor
    ''' and never clash with member names.
    ''' </summary>
    Friend WithEvents IBSCBS As TabPage
    Friend WithEvents Button41 As Button
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents GroupBox5 As GroupBox
    ''' <summary>
    ''' TextBox values are strings, so amounts typed here must be parsed before they can be combined
    ''' with the Decimal fields. For example, Decimal.Parse("1,50") gives 1.50 only under a culture
    ''' that uses a comma as its decimal separator, and Decimal.Parse on an empty box throws a
    ''' FormatException.
    ''' </summary>
    Friend WithEvents txtCBS_vCredPres As TextBox
    Friend WithEvents Label264 As Label
    Friend WithEvents txtCBS_pCredPres As TextBox
End Class
