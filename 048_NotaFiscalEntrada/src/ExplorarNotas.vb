' Typing a supplier code and pressing Enter loads that supplier's rows from entradas into the
' grid, newest entry date first, using the shared MySql, da, ds and Conexao. A double-click copies
' the invoice number and the supplier code into NotaFiscalEntrada and focuses its code field. It
' then sends an Enter keystroke so that form's own Enter handling loads the invoice, and closes
' this form.
Imports System.Data.OleDb
''' <summary>
''' Lists a supplier's incoming invoices (entradas); a double-click opens the chosen one in
''' NotaFiscalEntrada. ExplorarFornecedores fills CodFor/NomeFor here when ws_tela = "Explorar".
''' </summary>
Public Class ExplorarNotas

    Private Sub ExplorarNotas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CodFor.Focus()
    End Sub

    Private Sub CodFor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodFor.KeyPress
        ' Enter is consumed so no beep follows; other keys type normally.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            CarregaGrid()
        End If
    End Sub

    Private Sub LocalizarFor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalizarFor.Click
        ws_tela = "Explorar"
        ExplorarFornecedores.Show()
    End Sub

    Private Sub CarregaGrid()
        MySql = "select nfiscal as [Nota Fiscal], emissão as [Emissão], dataentrada as [Data Entrada], valor as [Valor], flag as [Atualizada] from entradas where codfor = ? order by dataentrada desc"
        da = New OleDbDataAdapter(MySql, Conexao)
        da.SelectCommand.Parameters.AddWithValue("?", Val(CodFor.Text))
        ds = New DataSet
        da.Fill(ds, "entradas")
        DataGridView1.DataSource = ds.Tables("entradas")
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridView1.Focus()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' Cells(0) is Nota Fiscal because that column comes first in the select.
        NotaFiscalEntrada.NotaFiscal.Text = Trim(DataGridView1.CurrentRow.Cells(0).Value.ToString)
        NotaFiscalEntrada.CodFor.Text = Val(CodFor.Text)
        ' Focus moves first because SendKeys delivers the Enter to whichever control has focus.
        NotaFiscalEntrada.CodFor.Focus()
        'Envia um ENTER para o campo Código
        System.Windows.Forms.SendKeys.Send("{ENTER}")
        Me.Close()
    End Sub

End Class
