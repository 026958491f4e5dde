Partial Class ConfiguraçãoINI
    Inherits System.Windows.Forms.Form

End Class
