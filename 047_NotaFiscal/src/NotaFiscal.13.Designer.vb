Partial Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtTribRegular_pAliqEfetRegIBSUF As TextBox
    Friend WithEvents Label274 As Label
    Friend WithEvents Label275 As Label
    Friend WithEvents Label276 As Label
    Friend WithEvents Label267 As Label
    Friend WithEvents ComboTipoNfCrédito As ComboBox
End Class
