Partial Class FrmMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ComboMarca As ComboBox
    Friend WithEvents ComboSetor As ComboBox
    Friend WithEvents Combolinha As ComboBox
    Friend WithEvents CheckSintético As CheckBox
    Friend WithEvents CheckMarca As CheckBox
    Friend WithEvents CheckSetor As CheckBox
    Friend WithEvents CheckLinha As CheckBox
    Friend WithEvents txtCodpro As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCodcli As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents txtDescriçãoProduto As TextBox
    Friend WithEvents txtDescriçãoCliente As TextBox
    Friend WithEvents Button5 As Button
    Friend WithEvents txtNomeFor As TextBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txtCodFor As TextBox
    Friend WithEvents txtPedidoFinal As TextBox
    Friend WithEvents txtPedidoInicial As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ButtonExcel As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents CheckCCusto As CheckBox
    Friend WithEvents ComboCCusto As ComboBox
    Friend WithEvents CheckDespesa As CheckBox
    Friend WithEvents ComboDespesa As ComboBox
    Friend WithEvents CheckDocumentos As CheckBox
    Friend WithEvents ComboDocumento As ComboBox
    Friend WithEvents LabelTipoRelatório As Label
    Friend WithEvents ComboTipoRelatório As ComboBox
    Friend WithEvents txtContendoDescrição As TextBox
    Friend WithEvents LabelContendoDescrição As Label
End Class
