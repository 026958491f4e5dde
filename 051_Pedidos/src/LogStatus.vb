''' <summary>
''' Shows the status history of the order selected in frmProcurarPedido's grid. On load it takes the
''' "Pedido" cell of that grid's current row and picks the query text for the database type. It then
''' fills a DataSet through an OleDb adapter, with that order number as the only parameter, and
''' binds and styles DataGridView1. The connection, query text, adapter and dataset are the shared
''' Conexao, Sql, da and ds, so the grid loader relies on Load setting Sql and pedidoSelecionado
''' first. Button2 only closes the form.
''' </summary>
Public Class LogStatus

    ''' <summary>
    ''' Order number read from the selected row in Load and bound as the query parameter; kept as
    ''' Object so the cell value goes through unconverted.
    ''' </summary>
    Private pedidoSelecionado As Object

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub LogStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty column set or a missing current row is caught; the form then opens with an
        ' empty grid and no query runs.
        If frmProcurarPedido.DataGridProcuraPed.Columns.Count = 0 OrElse frmProcurarPedido.DataGridProcuraPed.CurrentRow Is Nothing Then
            MsgBox("Selecionar Pedido.", MsgBoxStyle.OkOnly, Nothing)
            Exit Sub
        End If

        ' A new connection is built only when the shared one is closed, yet Load closes it at the
        ' end whatever state it was in before.
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Conexao.Open()
        End If
        Cursor = Cursors.WaitCursor
        pedidoSelecionado = frmProcurarPedido.DataGridProcuraPed.CurrentRow.Cells("Pedido").Value
        ' The SQL Server text formats datastatus with CONVERT style 103 (dd/mm/yyyy) on the
        ' server, while the other text returns the raw date; both alias the same six columns,
        ' because the loader sets widths by those names.
        If TipoBcoDados = "SQL" Then
            Sql = "select convert(varchar,datastatus,103) as Data ,Codigo,status,recebidopor as Usuário,documento as hora,Obs from pedidosstatus where número = ? order by datastatus,documento desc"

        Else
            Sql = "select datastatus as Data ,Codigo,status,recebidopor as Usuário,documento as hora,Obs from pedidosstatus where número = ?  order by datastatus,documento desc"
        End If
        CarregaDataGridviewPedido()
        Cursor = Cursors.Default
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
    End Sub
    ''' <summary>
    ''' Needs Sql and pedidoSelecionado set beforehand; OleDb parameters are positional, so the
    ''' single "?" in the text must match the single parameter added here.
    ''' </summary>
    Private Sub CarregaDataGridviewPedido()
        ' Unbinding first drops the previous table's columns before the new DataSet is attached.
        DataGridView1.DataSource = Nothing
        da = New OleDb.OleDbDataAdapter(Sql, Conexao)
        da.SelectCommand.Parameters.AddWithValue("?", pedidoSelecionado)
        ds = New DataSet()
        da.Fill(ds, "Pedidosstatus")
        DataGridView1.DataSource = ds.Tables("Pedidosstatus")
        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths are looked up by the aliases from the query, so renaming an alias in either SQL
        ' text makes these lines throw.
        DataGridView1.Columns("Data").Width = 70
        DataGridView1.Columns("Codigo").Width = 50
        DataGridView1.Columns("status").Width = 100
        DataGridView1.Columns("Usuário").Width = 80
        DataGridView1.Columns("hora").Width = 80
        DataGridView1.Columns("Obs").Width = 300
    End Sub
End Class
