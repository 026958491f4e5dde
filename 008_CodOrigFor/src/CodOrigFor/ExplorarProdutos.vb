' Lets the user pick a product from the whole produtos table by typing into a search box. The
' table is read once into dt and bound to dgvProdutos. Each keystroke then rebinds the grid to a
' DataView over dt, using a LIKE filter on the column chosen in cmbfiltrarpor. A double-click
' copies the row's code and description into CodOriginalFornecedor and closes this form.
Imports System.Data.OleDb
Imports System.Data
Namespace CodOrigFor
Public Class ExplorarProdutos
    ''' <summary>
    ''' Holds every row from the load query, so filtering works in memory and never queries the
    ''' database again.
    ''' </summary>
    Dim dt As DataTable
    Dim dvFiltro As DataView

    Private Sub ExplorarProdutos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before the combo and search box are touched, because filtering reads dt and needs
        ' it filled.
        CarregaGrid()
        cmbfiltrarpor.SelectedIndex = 0
        txtprocurarpor.Select()
        txtprocurarpor.Focus()
    End Sub

    Public Function filtraGrid(ByVal strFiltro As String) As DataView
        ' The combo text is used as a column name for both the filter and the sort, so it must
        ' match an alias from the SELECT in CarregaGrid.
        dvFiltro = New DataView(dt, strFiltro, cmbfiltrarpor.Text + " ASC", DataViewRowState.OriginalRows)

        Return dvFiltro
    End Function

    Public Sub filtrarGrid()
        ' Clearing the binding first makes the grid rebuild its columns, so coloriGrid must run
        ' afterwards to restore widths and alignment.
        dgvProdutos.DataSource = Nothing
        dgvProdutos.DataSource = filtraGrid(montaFiltro())
        coloriGrid()
    End Sub

    Public Function montaFiltro() As String
        If Trim(txtprocurarpor.Text) <> vbNullString Then
            ' With the combo on Descricao, this gives "Descricao like '%<escaped text>%'".
            ' Doubling single quotes keeps the typed text inside the quoted literal.
            montaFiltro = cmbfiltrarpor.Text + " like '%" + Replace(escapaLike(txtprocurarpor.Text), "'", "''") + "%'"
        Else
            ' Blank or whitespace-only input gives "Descricao like '%'", which brings back the
            ' unfiltered list.
            montaFiltro = cmbfiltrarpor.Text + " like '%'"
        End If

    End Function

    Private Sub CarregaGrid()
        Dim cnn As OleDbConnection
        Dim da As OleDbDataAdapter

        cnn = New OleDbConnection(ConnectionString)
        MySql = "SELECT [estoque_codigo] As [Codigo], " & " [estoque_descrição] as [Descricao], [estoque_referência] As " &
         " [Referencia], [estoque_CodBarras] as [CodBarras] FROM produtos"
        da = New OleDbDataAdapter(MySql, cnn)
        dt = New DataTable()


        ' Fill opens and closes the connection itself, so the connection is never opened
        ' explicitly here.
        da.Fill(dt)
        With dgvProdutos.RowTemplate
            .Height = 30
            .MinimumHeight = 20
        End With
        dgvProdutos.DataSource = dt
        cnn = Nothing
        coloriGrid()

    End Sub
    Public Sub coloriGrid()
        dgvProdutos.GridColor = Color.Red
        dgvProdutos.CellBorderStyle = DataGridViewCellBorderStyle.None
        dgvProdutos.BackgroundColor = Color.LightGray
        dgvProdutos.DefaultCellStyle.SelectionBackColor = Color.Green
        dgvProdutos.DefaultCellStyle.SelectionForeColor = Color.Yellow
        dgvProdutos.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgvProdutos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvProdutos.AllowUserToResizeColumns = False
        dgvProdutos.RowsDefaultCellStyle.BackColor = Color.Bisque
        dgvProdutos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Sets widths by index, so the grid must have at least two columns. The query supplies
        ' four.
        dgvProdutos.Columns(0).Width = 70
        dgvProdutos.Columns(1).Width = 500
        With dgvProdutos.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With dgvProdutos.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub
    Public Sub preencheCampos()
        ' The null checks let a blank code or description leave the target box unchanged.
        If dgvProdutos.CurrentRow Is Nothing Then Exit Sub
        If Not IsDBNull(dgvProdutos.CurrentRow.Cells(0).Value) Then
            CodOriginalFornecedor.txtcodproduto.Text = dgvProdutos.CurrentRow.Cells(0).Value
        End If
        If Not IsDBNull(dgvProdutos.CurrentRow.Cells(1).Value) Then
            CodOriginalFornecedor.txtproduto.Text = dgvProdutos.CurrentRow.Cells(1).Value
        End If
        Me.Close()
    End Sub

    Private Sub txtprocurarpor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtprocurarpor.TextChanged
        ' Runs on every keystroke, so the list narrows as the user types.
        filtrarGrid()
    End Sub

    Private Sub dgvProdutos_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProdutos.CellDoubleClick
        ' A double-click on the column header has row index -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        preencheCampos()
    End Sub
End Class
End Namespace
