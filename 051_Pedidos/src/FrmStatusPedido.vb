''' <summary>
''' Shows the occurrence history for the invoice number in ComboNotaFiscal, read from the
''' pedidoslatam.mdb Access file in PastaSistema. Loading the form and each selection change in the
''' combo both run ConsultarNotaFiscal, which queries newest entries first, rebinds the grid and
''' restyles it. Button2 closes the form.
''' </summary>
Public Class FrmStatusPedido

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub FrmStatusPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call ConsultarNotaFiscal()
    End Sub
    Private Sub ConsultarNotaFiscal()
        ConnectionStringPedidosWelranex = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\pedidoslatam.mdb;User Id=admin;Password=;"
        ' OleDb binds parameters by position, so the single ? takes the one value added below
        ' whatever its name. Frete comes back as text with two decimals, e.g. 12.5 becomes 12.50.
        Sql = "Select Data,Hora,NotaFiscal,CodOcorrência as Ocorr,DescriçãoOcorrência as Descrição,Observação,format(Frete,'0.00') AS Frete,Rastreio from ocorrências where  notafiscal=? order by  data desc,hora desc  "
        ConexaoPedidosWelranex = New OleDb.OleDbConnection(ConnectionStringPedidosWelranex)
        If ConexaoPedidosWelranex.State = ConnectionState.Closed Then
            ConexaoPedidosWelranex.Open()
        End If
        ' Unbinding first drops the previous invoice's rows before the new table is attached.
        DataGridView1.DataSource = Nothing
        da = New OleDb.OleDbDataAdapter(Sql, ConexaoPedidosWelranex)
        ' The combo's Text is used, so a typed value works too; when nothing matches, an empty
        ' table is bound and the styling below still runs.
        da.SelectCommand.Parameters.AddWithValue("notafiscal", ComboNotaFiscal.Text)
        ds = New DataSet
        da.Fill(ds, "ocorrências")
        ConexaoPedidosWelranex.Close()
        DataGridView1.DataSource = ds.Tables("ocorrências")

        With DataGridView1.RowTemplate
            .Height = 50
            .MinimumHeight = 30
        End With
        With DataGridView1
            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            ' These column names must match the query's field names and aliases (Ocorr,
            ' Descrição), or the lookup fails.
            .Columns("Data").Width = 70
            .Columns("Hora").Width = 70
            .Columns("Ocorr").Width = 50
            .Columns("Descrição").Width = 100
            .Columns("Observação").Width = 140
            .Columns("Frete").Width = 80
            .Columns("Frete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Rastreio").Width = 140
        End With
    End Sub

    Private Sub ComboNotaFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboNotaFiscal.SelectedIndexChanged
        Call ConsultarNotaFiscal()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    End Sub
End Class
