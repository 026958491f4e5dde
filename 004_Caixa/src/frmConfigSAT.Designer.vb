<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigSAT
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

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tbAtivarSAT As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents tabConfigRede As System.Windows.Forms.TabPage
    Friend WithEvents tabcontrolConfigSAT As System.Windows.Forms.TabControl
    Friend WithEvents gbBloquearDesbloquear As System.Windows.Forms.GroupBox
    Friend WithEvents rtxtRetornoGeral As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdStatusSat As System.Windows.Forms.Button
    Friend WithEvents cmdStatusOperacional As System.Windows.Forms.Button
    Friend WithEvents cmdConsultarSessao As System.Windows.Forms.Button
    Friend WithEvents txtNumSessao As System.Windows.Forms.TextBox
    Friend WithEvents cmdExportarLogs As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdBloquear As System.Windows.Forms.Button
    Friend WithEvents cmdDesbloquear As System.Windows.Forms.Button
    Friend WithEvents cmdExtrairLogs As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAtivarSAT As System.Windows.Forms.Button
    Friend WithEvents cboxTipoCerti As System.Windows.Forms.ComboBox
    Friend WithEvents cboxUF As System.Windows.Forms.ComboBox
    Friend WithEvents txtCNPJAtivacao As System.Windows.Forms.TextBox
    Friend WithEvents txtCodAtivacao As System.Windows.Forms.TextBox
    Friend WithEvents rtxtRetornoAtivacao As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCNPJSoftwareHouse As System.Windows.Forms.TextBox
    Friend WithEvents txtCNPJEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents cmdGeraAssinatura As System.Windows.Forms.Button
    Friend WithEvents rtxtRetornoAssinatura As System.Windows.Forms.RichTextBox
    Friend WithEvents rtxtChaveGerada As System.Windows.Forms.RichTextBox
    Friend WithEvents labelTotalChars As System.Windows.Forms.Label
    Friend WithEvents erroTotalCharsOK As System.Windows.Forms.ErrorProvider
    Friend WithEvents erroTotalCharsDif As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdEnviarAssinatura As System.Windows.Forms.Button
    Friend WithEvents cmdTesteFimAFim As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents wbFimAFim As System.Windows.Forms.WebBrowser
    Friend WithEvents rtxtRetornoFimAFim As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rtxtRetornoCertificadoICP As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdComunicarCertICP As System.Windows.Forms.Button
    Friend WithEvents rtxtCertificadoICP As System.Windows.Forms.RichTextBox

    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAplicarConfigRede As System.Windows.Forms.Button
    Friend WithEvents cmdGerarXMLRede As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents mtxtPortaProxy As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents mtxtEnderecoIPProxy As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtSenhaProxy As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtUsuarioProxy As System.Windows.Forms.TextBox
    Friend WithEvents cboxProxySelect As System.Windows.Forms.ComboBox
    Friend WithEvents rdbIPManual As System.Windows.Forms.RadioButton
    Friend WithEvents checkboxRedeSemFio As System.Windows.Forms.CheckBox
    Friend WithEvents gpIPManual As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents mtxtDNS2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtxtDNS1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtxtGateway As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mtxtMascaraRede As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mtxtEnderecoIP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rdbIPAutomatico As System.Windows.Forms.RadioButton
    Friend WithEvents gpIPAutomatico As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSenhaIPAuto As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUsuarioIPAuto As System.Windows.Forms.TextBox
    Friend WithEvents gpRedeSemFio As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSenhaRedeSemFio As System.Windows.Forms.TextBox
    Friend WithEvents cboxTipoSegurancaRede As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNomeRedeSemFio As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents rtxtRetornoREDE As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAlterarSenha As System.Windows.Forms.Button
    Friend WithEvents txtConfirmaSenha As System.Windows.Forms.TextBox
    Friend WithEvents txtNovaSenha As System.Windows.Forms.TextBox
    Friend WithEvents txtSenhaAtual As System.Windows.Forms.TextBox
    Friend WithEvents rtxtRetornoOutros As System.Windows.Forms.RichTextBox
    Friend WithEvents erroSenhaAtual As System.Windows.Forms.ErrorProvider
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAtualizaFirmware As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSalvaLogo As System.Windows.Forms.Button
    Friend WithEvents txtCaminhoLogo As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cmdProcuraLogo As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents rdioHomologacaoSAT As System.Windows.Forms.RadioButton
    Friend WithEvents rdioProducaoSAT As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents rtxtAssinaturaAC As System.Windows.Forms.RichTextBox
    Friend WithEvents txtSerialSAT As System.Windows.Forms.TextBox
    Friend WithEvents txtIMContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents label As System.Windows.Forms.Label
    Friend WithEvents txtIECrontribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCNPJContribuinte As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmdSalvaDadosContribuinte As System.Windows.Forms.Button

End Class
