' Holds the state of a Windows Forms form: public String, Boolean and model fields that any holder
' of the form can read or set, and Friend WithEvents references to its text boxes, labels, combo
' boxes, link labels, check boxes, buttons, picture boxes, tab pages, a grid, a toolbar with its
' buttons and an image list. Every one of these fields holds Nothing or False until something
' assigns it, so code that touches a control field before it is assigned throws
' NullReferenceException. Toolbar actions arrive through ToolBar1's ButtonClick event, which names
' the pressed button, and the ToolBarButton fields are what that event is matched against. No
' methods are declared here, so the fields set no order of calls.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports DaoNFe.Conexao
Imports ModelNFe
Imports System.Net.Http
Imports System.Net.Http.Formatting
Imports Produtos.Model
Imports Produtos.Servicos

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Public String fields start as Nothing, not "". VB's = "" comparison treats Nothing as empty,
    ''' but calling a member such as .Length or .Trim on it throws.
    ''' </summary>
    Public ws_preçoKit As String
    ''' <summary>
    ''' Identifiers with accented letters (ç, ã, ú, í) are valid VB names. The source file must be
    ''' saved in an encoding that keeps those letters, or the names will no longer match their uses.
    ''' </summary>
    Public ws_opção2 As String
    ''' <summary>
    ''' VB names are case-insensitive, so a local variable or parameter called função inside a
    ''' method of this class hides this field, and assignments in that method go to the local
    ''' instead.
    ''' </summary>
    Public Função As String
    ''' <summary>
    ''' Friend WithEvents lets Handles clauses attach to these controls. Assigning another control
    ''' to the field moves the handlers to it. Renaming the field breaks every Handles clause that
    ''' names it.
    ''' </summary>
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TextBox.Text is always a String, never Nothing from the control's side, so reading a number
    ''' from any of these boxes needs a conversion; CInt or CDec on an empty or non-numeric Text
    ''' throws InvalidCastException, while Integer.TryParse or Decimal.TryParse return False and
    ''' leave the result at zero.
    ''' </summary>
    Friend WithEvents txtBarrasCaixaQtde As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txtBarrasCaixa As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txtCstCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents txtCstPis As System.Windows.Forms.TextBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txtCSTIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtICMSCompra As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBarButton has no Click event of its own. ToolBar1.ButtonClick reports the pressed
    ''' button in ToolBarButtonClickEventArgs.Button, so these fields serve as the identity that
    ''' handler compares against.
    ''' </summary>
    Friend WithEvents Transferencia As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtCustoCompra As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtÚltimoCusto As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents EstoqueMinimo As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtSKU As System.Windows.Forms.TextBox
    Friend WithEvents Label81 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button raises Click both on a mouse press and when PerformClick is called, so any Handles
    ''' Button5.Click method also runs when code triggers the button.
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents txtDisponível As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents txtGalpão As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents txtValidade As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents txtComposição As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents txtModelo As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents txtTamanho As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents txtCor As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents txtPreçoSite As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents txtMargemPreçoSite As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including when code sets it while loading a
    ''' record, so a handler on CheckGrade runs during loading as well as on a user click; setting
    ''' Checked to its current value raises nothing.
    ''' </summary>
    Friend WithEvents CheckGrade As System.Windows.Forms.CheckBox
    Friend WithEvents Grade As System.Windows.Forms.TabPage
    ''' <summary>
    ''' When AllowUserToAddRows is True the grid keeps one extra empty row at the end; a loop over
    ''' Rows that reads cell values should skip rows whose IsNewRow is True, or it meets cells whose
    ''' Value is Nothing.
    ''' </summary>
    Friend WithEvents DataGridViewGrade As System.Windows.Forms.DataGridView
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents txtCódigoSite As System.Windows.Forms.TextBox
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Public EmpresaRemetente As String
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With nothing chosen a ComboBox reports SelectedIndex as -1 and SelectedItem as Nothing, so
    ''' code reading a selection from these boxes has to test for that before using the item; Text
    ''' may still hold typed text when the style allows editing.
    ''' </summary>
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Clicks on the link area of a LinkLabel raise LinkClicked, so handlers for these controls
    ''' attach to that event rather than Click to react to the link itself.
    ''' </summary>
    Friend WithEvents LinkLabel19 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel16 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel24 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel25 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel22 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel23 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel20 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel21 As System.Windows.Forms.LinkLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel18 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel17 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' ButtonClick passes the pressed ToolBarButton in e.Button; comparing it with the button
    ''' fields by reference (Is) works only while those fields still point at the buttons actually
    ''' placed in ToolBar1.Buttons.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' Images in an ImageList are looked up by index or key, so removing or reordering entries
    ''' changes what every control that draws from this list shows at a given index.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Limpar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolBarButton
    Friend WithEvents PrimeiroRegistro As System.Windows.Forms.ToolBarButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolBarButton
    Friend WithEvents Excluir1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Pesquisar As System.Windows.Forms.ToolBarButton
    Friend WithEvents BtnPrimeiro As System.Windows.Forms.ToolBarButton
    Friend WithEvents Custos As System.Windows.Forms.ToolBarButton
    Friend WithEvents BtnAnterior As System.Windows.Forms.ToolBarButton
    Friend WithEvents BtnPróximo As System.Windows.Forms.ToolBarButton
    Friend WithEvents BtnÚltimo As System.Windows.Forms.ToolBarButton
    Friend WithEvents VizualizarProdutos As System.Windows.Forms.ToolBarButton
    Friend WithEvents Sair As System.Windows.Forms.ToolBarButton
    Friend WithEvents DataValidade As System.Windows.Forms.ToolBarButton
    Friend WithEvents Vendas As System.Windows.Forms.TabPage
    Friend WithEvents Cadastro As System.Windows.Forms.TabPage
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Entradas As System.Windows.Forms.TabPage
    Friend WithEvents Estoque As System.Windows.Forms.TabPage
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' Disposing a Container disposes every component added to it; being Private, only code inside
    ''' this class can add to or dispose it, and it stays Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Holds Nothing until a caller assigns an Empresa; reading any member of it before that throws
    ''' NullReferenceException, so code that uses it needs the assignment to happen first.
    ''' </summary>
    Public empresa As Model.Empresa
    ''' <summary>
    ''' Starts as False. Being Public, it can be set from outside the form as well as here.
    ''' </summary>
    Public LeuProduto As Boolean
    ''' <summary>
    ''' A plain public String like the fields at the top, starting as Nothing, with its value
    ''' decided by whatever code sets it on the form.
    ''' </summary>
    Public NomeDaFilial As String

End Class
