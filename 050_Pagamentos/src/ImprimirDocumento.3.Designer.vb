Partial Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

End Class
