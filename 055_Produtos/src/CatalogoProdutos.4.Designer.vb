Partial Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    Friend WithEvents LbltxtDesctoMaximo As System.Windows.Forms.Label
    Friend WithEvents Etiquetas As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtPedidos As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label

End Class
