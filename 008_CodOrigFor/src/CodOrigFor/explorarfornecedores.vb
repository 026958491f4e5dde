' Lets the user choose a supplier from the Fornecedores table with an incremental text search.
' CarregaGrid loads the table once into dt, and each change to the search box rebinds
' dgvFornecedor to a filtered, sorted DataView over that table. The filter is a LIKE on the column
' named by cmbFiltrarPor. Double-clicking a row copies its code and company name into
' CodOriginalFornecedor and closes the form.
Imports System.Data.OleDb
Imports System.Data
Namespace CodOrigFor
Public Class explorarfornecedores
    ''' <summary>
    ''' In-memory copy of the supplier query, and the source of every filtered view.
    ''' </summary>
    Dim dt As DataTable
    Dim dvFiltro As DataView

    Private Sub explorarfornecedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading must come first, because later text changes filter dt.
        CarregaGrid()
        cmbFiltrarPor.SelectedIndex = 0
        txtProcurarPor.Select()
        txtProcurarPor.Focus()
    End Sub
    Public Sub preencheCampos()
        ' Unlike the product form, this method does not check CurrentRow itself. It relies on the
        ' double-click handler having done so.
        If Not IsDBNull(dgvFornecedor.CurrentRow.Cells(0).Value) Then
            CodOriginalFornecedor.txtcodforn.Text = dgvFornecedor.CurrentRow.Cells(0).Value
        End If
        If Not IsDBNull(dgvFornecedor.CurrentRow.Cells(1).Value) Then
            CodOriginalFornecedor.txtfornecedor.Text = dgvFornecedor.CurrentRow.Cells(1).Value
        End If
        Me.Close()
    End Sub
    Public Function filtraGrid(ByVal strFiltro As String) As DataView
        ' Sorting and filtering both use the combo text as a column name, such as Fornecedor or
        ' CGC, so the combo items must match the SELECT aliases.
        dvFiltro = New DataView(dt, strFiltro, cmbFiltrarPor.Text + " ASC", DataViewRowState.OriginalRows)

        Return dvFiltro
    End Function

    Public Sub filtrarGrid()
        dgvFornecedor.DataSource = Nothing
        ' Rebinding regenerates the columns, so the styling call on the next line is needed to
        ' reset their widths.
        dgvFornecedor.DataSource = filtraGrid(montaFiltro())
        coloriGrid()
    End Sub

    Public Function montaFiltro() As String
        If Trim(txtProcurarPor.Text) <> vbNullString Then
            ' For the combo set to Fornecedor, this yields "Fornecedor like '%<escaped text>%'",
            ' with any single quote doubled so the literal stays closed.
            montaFiltro = cmbFiltrarPor.Text + " like '%" + Replace(escapaLike(txtProcurarPor.Text), "'", "''") + "%'"
        Else
            ' Empty input keeps every row through a bare '%' pattern.
            montaFiltro = cmbFiltrarPor.Text + " like '%'"
        End If

    End Function

    Private Sub CarregaGrid()
        Dim cnn As OleDbConnection
        Dim da As OleDbDataAdapter
        cnn = New OleDbConnection(ConnectionString)
        ' The aliases here define the column names that the filter combo and the grid columns
        ' depend on.
        MySql = "SELECT [forn_codigo] as [Codigo], [forn_razao] as [Fornecedor], [forn_fantasia] as [Fantasia], [forn_cgc] as [CGC], [forn_inscr] as [IE] FROM Fornecedores"
        da = New OleDbDataAdapter(MySql, cnn)
        dt = New DataTable()
        ' The adapter opens the connection and closes it again around Fill.
        da.Fill(dt)

        With dgvFornecedor.RowTemplate
            .Height = 30
            .MinimumHeight = 20
        End With
        dgvFornecedor.DataSource = dt
        cnn = Nothing
        coloriGrid()

    End Sub
    Public Sub coloriGrid()
        dgvFornecedor.GridColor = Color.Red
        dgvFornecedor.CellBorderStyle = DataGridViewCellBorderStyle.None
        dgvFornecedor.BackgroundColor = Color.LightGray
        dgvFornecedor.DefaultCellStyle.SelectionBackColor = Color.Green
        dgvFornecedor.DefaultCellStyle.SelectionForeColor = Color.Yellow
        dgvFornecedor.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgvFornecedor.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvFornecedor.AllowUserToResizeColumns = False
        dgvFornecedor.RowsDefaultCellStyle.BackColor = Color.Bisque
        dgvFornecedor.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Indexes columns 0 and 1, which correspond to the code and company name from the query.
        dgvFornecedor.Columns(0).Width = 70
        dgvFornecedor.Columns(1).Width = 500
        With dgvFornecedor.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With dgvFornecedor.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub

    Private Sub txtProcurarPor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcurarPor.TextChanged
        ' Each keystroke rebuilds the view from dt without touching the database.
        filtrarGrid()
    End Sub

    Private Sub dgvFornecedor_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFornecedor.CellDoubleClick
        ' Skips header double-clicks (row index -1) and the case where no row is current.
        If e.RowIndex < 0 OrElse dgvFornecedor.CurrentRow Is Nothing Then Exit Sub
        preencheCampos()
    End Sub
End Class
End Namespace
