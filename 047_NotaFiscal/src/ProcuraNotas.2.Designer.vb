Partial Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    Friend WithEvents Justificativas As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Assinar As System.Windows.Forms.Button
    Friend WithEvents Transmitir As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboModeloNFe As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Abrir As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Envia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEnviarEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopiarChave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirPedido As System.Windows.Forms.ToolStripMenuItem
End Class
