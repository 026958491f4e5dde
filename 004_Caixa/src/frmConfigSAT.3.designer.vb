Partial Class frmConfigSAT
    Inherits System.Windows.Forms.Form

End Class
