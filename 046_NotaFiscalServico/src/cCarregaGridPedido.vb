''' <summary>
''' Loads the items of the order whose code is typed in frmGeraNFSe.txtCodPedido into that form's
''' dgvProdutos grid, using the table returned by dtPed.preencheDataTable, then styles the grid.
''' Binding comes first, because the grid builds its columns from the bound table; the per-column
''' settings after it then address those columns by position 0 to 6. The returned table must
''' therefore have at least seven columns in the expected order, or the indexed Columns calls fail.
''' </summary>
Public Class cCarregaGridPedido

    Dim ds As New DataSet()


    ''' <summary>
    ''' The query object is created once with this class and reused on every call to
    ''' ChamaDataGridPedido.
    ''' </summary>
    Dim dtPed As New cBuscaPedido_controll

    Friend Sub ChamaDataGridPedido()

        With frmGeraNFSe.dgvProdutos
            .DataSource = dtPed.preencheDataTable(frmGeraNFSe.txtCodPedido.Text)

            ' RowTemplate is the row the grid copies for its rows, so the 20-pixel height is set
            ' there instead of on each row.
            Dim linha As DataGridViewRow = .RowTemplate
            linha.Height = 20
            linha.MinimumHeight = 20

            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None

            .BackgroundColor = Color.LightGray

            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            ' With wrapping on, long text in a cell can grow the row above the 20-pixel minimum.
            .DefaultCellStyle.WrapMode() = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .AllowUserToResizeColumns = False

            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige


            ' Widths add up to 850 pixels (100 + 350 + 4 × 100). Column 1 is the widest and
            ' left-aligned, while columns 2 to 5 are right-aligned.
            .Columns(0).Width = 100
            .Columns(0).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(1).Width = 350
            .Columns(1).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Columns(1).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(2).Width = 100
            .Columns(2).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(2).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


            .Columns(3).Width = 100
            .Columns(3).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns(4).Width = 100
            .Columns(4).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns(5).Width = 100
            .Columns(5).DefaultCellStyle.Font = New Font("Tahoma", 12)
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).HeaderCell.Style.Font = New Font("Tahoma", 10, FontStyle.Bold)
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Column 6 stays in the bound data and can still be read from code, but the user does
            ' not see it.
            .Columns(6).Visible = False
        End With
    End Sub

End Class
