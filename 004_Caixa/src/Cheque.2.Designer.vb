Partial Class Cheque
    Inherits System.Windows.Forms.Form

End Class
