Partial Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ExcluirEventoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label11 As Label
    Friend WithEvents txtcaracteres As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents RecriarTXT As ToolStripButton
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents RelatórioPDF As ToolStripButton
    Friend WithEvents RelatórioNfeExcel As ToolStripButton
    Friend WithEvents Button9 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents ComboCertificados As ComboBox
    Friend WithEvents CancelarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CartaDeCorreçãoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImprimirBoletoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AbrirBoletoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ProcurarPor As ComboBox
    Friend WithEvents Filtro1 As TextBox
    Friend WithEvents DataGridViewProcuraProduto As DataGridView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents Data2 As DateTimePicker
    Friend WithEvents Data1 As DateTimePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Validar As ToolStrip
    Friend WithEvents Enviar As ToolStripButton
    Friend WithEvents Consultar As ToolStripButton
    Friend WithEvents BtnStatus As ToolStripButton
    Friend WithEvents BtnBoleto As ToolStripButton
    Friend WithEvents EtiqEndereço As ToolStripButton
    Friend WithEvents ToolStripButton12 As ToolStripButton
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Filtrar As ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents NotaInicial As ToolStripTextBox
    Friend WithEvents NotaFinal As ToolStripTextBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btLimpar As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btProcurar As ToolStripButton
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents Obs As TextBox
End Class
