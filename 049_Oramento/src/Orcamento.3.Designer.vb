Partial Class Orcamento
    Inherits System.Windows.Forms.Form

End Class
