Partial Class FrmConfiguraçãoINI
    Inherits System.Windows.Forms.Form

End Class
