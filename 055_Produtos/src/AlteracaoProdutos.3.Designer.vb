Partial Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

End Class
