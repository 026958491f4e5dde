' Fills a grid with suppliers whose company name contains the typed text, refreshing it on load
' and on every keystroke. A double-click sends the chosen row's code to the print screen when Tela
' asks for it, then closes the picker.
Imports System.Data.OleDb

''' <summary>
''' Supplier picker of the printed payables list: a double-click hands the supplier's code back to
''' the screen named by Tela.
''' </summary>
Public Class ExplorarFornecedores

    Private Sub ExplorarFornecedores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Procurar()
    End Sub

    Private Sub txtProcurar_TextChanged(sender As Object, e As EventArgs) Handles txtProcurar.TextChanged
        Procurar()
    End Sub

    Private Sub Procurar()
        da = New OleDbDataAdapter("select Forn_Codigo as Código, Forn_Razao as [Razão Social], Forn_Fantasia as Fantasia, Forn_CGC as CNPJ from Fornecedores where Forn_Razao like ? order by Forn_Razao", New OleDbConnection(ConnectionString))
        ' The text is wrapped in %, so "SIL" matches any name containing SIL, and an empty box
        ' lists every supplier.
        da.SelectCommand.Parameters.AddWithValue("?", "%" & txtProcurar.Text.Trim & "%")
        ds = New DataSet
        da.Fill(ds, "Fornecedores")
        DataGridView1.DataSource = ds.Tables("Fornecedores")
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.RowCount = 0 Then Exit Sub
        If Tela = "ImprimirExplorar" Then
            ImprimirDocumento.txtCod.Enabled = True
            ImprimirDocumento.txtCod.Focus()
            ImprimirDocumento.txtCod.Text = DataGridView1.CurrentRow.Cells(0).Value
            ' txtCod gets focus before the code is set, so the Enter sent by SendKeys reaches that
            ' box as if the user had typed it.
            SendKeys.Send("{ENTER}")
        End If
        Me.Close()
    End Sub
End Class
