<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupForn As System.Windows.Forms.GroupBox
    Friend WithEvents txtCod As System.Windows.Forms.TextBox
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btProcurarForn As System.Windows.Forms.Button
    Friend WithEvents btImprimir As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btSair As System.Windows.Forms.Button
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents GroupOrdem As System.Windows.Forms.GroupBox
    Friend WithEvents CheckClienteOrdem As System.Windows.Forms.RadioButton
    Friend WithEvents CheckVencimentoOrdem As System.Windows.Forms.RadioButton
    Friend WithEvents CheckPagamentoOrdem As System.Windows.Forms.RadioButton
    Friend WithEvents GroupTitulos As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbCCusto As System.Windows.Forms.ComboBox
    Friend WithEvents cbTipoDoc As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbAgencia As System.Windows.Forms.ComboBox
    Friend WithEvents cbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbRepresentante As System.Windows.Forms.ComboBox
    Friend WithEvents cbVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbConta As System.Windows.Forms.ComboBox
    Friend WithEvents DataAtual As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckTodos As System.Windows.Forms.RadioButton
    Friend WithEvents CheckVencer As System.Windows.Forms.RadioButton
    Friend WithEvents CheckVencidos As System.Windows.Forms.RadioButton
    Friend WithEvents CheckPagos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbTipoRelatorio As System.Windows.Forms.ComboBox
    Friend WithEvents CheckEmissaoOrdem As System.Windows.Forms.RadioButton
    Friend WithEvents CheckEmissaoPeriodo As System.Windows.Forms.RadioButton
    Friend WithEvents CheckVencimentoPeriodo As System.Windows.Forms.RadioButton
    Friend WithEvents CheckPagamentoPeriodo As System.Windows.Forms.RadioButton
    Friend WithEvents DateFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupPeriodo As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumOrigem As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
