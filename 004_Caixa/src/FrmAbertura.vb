''' <summary>The splash shown while the cash desk starts (Caixa_Load writes each step in txtAbertura).</summary>
Public Class FrmAbertura
End Class
