''' <summary>
''' Lists purchase orders (Compras joined to Fornecedores) in the DataCompras grid, lets the user
''' search them, and passes the chosen order to the Compras form. The txtPesquisa field choice sets
''' the sort clause in OrdemCombo. Typing in txtProcurar or picking a status builds a WHERE fragment
''' in filtrar. Every query is then run through ValorPesquisaCombo, which refills and restyles the
''' grid. Each query branches on TipoBcoDados: "SQL" selects Número as is, any other value wraps it
''' in val().
''' </summary>
Public Class ExplorarCompras
    ''' <summary>
    ''' Extra WHERE condition appended after the join; it is either empty or starts with " and ",
    ''' and is reset to "" when the search field changes.
    ''' </summary>
    Public filtrar As String

    Private Sub ExplorarCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        txtPesquisa.Items.Add("Número")
        txtPesquisa.Items.Add("Razão Social")
        txtPesquisa.Items.Add("Status")
        txtPesquisa.Items.Add("Data da Compra")

        ' On a DropDownList combo this selects the matching item and raises SelectedIndexChanged,
        ' which loads the grid for the first time. OrdemCombo is shared with the other searches.
        OrdemCombo = ""
        txtPesquisa.Text = "Razão Social"

        txtProcurar.Focus()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtPesquisa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPesquisa.SelectedIndexChanged
        Dim combo As String
        ' Cases only set up the field; the query after End Select always runs and is the one left
        ' in the grid.
        combo = txtPesquisa.SelectedItem.ToString
        Select Case combo
            Case "Número"
                OrdemCombo = " order by Número  desc  "
                filtrar = ""
                txtProcurar.Visible = True : ComboStatus.Visible = False
            Case "Razão Social"
                filtrar = ""
                txtProcurar.Visible = True
                ' Setting " " raises txtProcurar_TextChanged with Razão Social already selected,
                ' so filtrar becomes " and Fornecedores.Forn_Razao like '%%'" and the grid is
                ' loaded there first.
                txtProcurar.Text = " "
                ComboStatus.Visible = False
                If TipoBcoDados = "SQL" Then
                    ValorPesquisaCombo("select (Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,Situação as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
                Else
                    ValorPesquisaCombo("select val(Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,Situação as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
                End If
                ' Assigned after the interim query, so that query sorts by the previous field's
                ' order (empty on first load), while the final query sorts by Forn_Razao.
                OrdemCombo = " order by  Forn_Razao asc"
            Case "Data da Compra"

                OrdemCombo = " order by  DataPedido desc "
                filtrar = ""

            Case "Contato"

                OrdemCombo = " order by  Contato asc "

            Case "Comprador"

                OrdemCombo = " order by  Comprador asc "
            Case "Condições"

                OrdemCombo = " order by  Condições asc "

            Case "Observações"

                OrdemCombo = " order by  OBS asc "
            Case "Status"

                txtProcurar.Visible = False
                ComboStatus.Visible = True
                ' Clearing the index can raise ComboStatus_SelectedIndexChanged and set filtrar
                ' from empty text; resetting filtrar on the next lines afterwards makes the final
                ' query show every status.
                ComboStatus.SelectedIndex = -1
                OrdemCombo = " order by  situação asc "
                filtrar = ""
                If TipoBcoDados = "SQL" Then
                    ' Maps the stored situação code to a label, e.g. '2' becomes "2 - entregue"
                    ' and any code other than '1' or '2' becomes "0 - em aberto".
                    ValorPesquisaCombo("select (Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
                Else
                    ValorPesquisaCombo("select val(Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
                End If

        End Select
        If TipoBcoDados = "SQL" Then
            ' Only this SQL query formats the date, using style 103 (dd/mm/yyyy), so the column
            ' text differs from the other queries.
            ValorPesquisaCombo("select (Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], convert(varchar,DataPedido,103) as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
        Else
            ValorPesquisaCombo("select val(Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)

        End If
        txtProcurar.Focus()

    End Sub

    Private Sub ValorPesquisaCombo(ByVal strsql As String)
        ' A new connection is created per call; the adapter's Fill opens and closes it itself,
        ' which is why it is dropped at the end without an explicit Close.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = strsql
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        ' A fresh DataSet per call replaces the grid's source, so earlier results are never merged
        ' in.
        da.Fill(ds, "Compras")
        DataCompras.DataSource = ds.Tables("Compras")
        DataCompras.GridColor = System.Drawing.Color.Red
        DataCompras.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataCompras.BackgroundColor = System.Drawing.Color.LightGray

        DataCompras.DefaultCellStyle.SelectionBackColor = Color.Green
        DataCompras.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataCompras.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataCompras.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataCompras.AllowUserToResizeColumns = False
        DataCompras.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataCompras.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths go by position in the select list: 0 Pedido, 1 Razao Social, through 8 Condições;
        ' OBS at index 9 keeps its default width, and reordering the columns in any query shifts
        ' these widths.
        DataCompras.Columns(0).Width = 50
        DataCompras.Columns(1).Width = 400
        DataCompras.Columns(2).Width = 80
        DataCompras.Columns(3).Width = 80
        DataCompras.Columns(4).Width = 80
        DataCompras.Columns(5).Width = 100
        DataCompras.Columns(6).Width = 100
        DataCompras.Columns(7).Width = 100
        DataCompras.Columns(8).Width = 500

        Conexao = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds the standard query from the current filtrar and OrdemCombo, so a text or status
    ''' filter keeps the sort chosen through txtPesquisa.
    ''' </summary>
    Private Sub Procurar(ByVal strsql As String)
        If TipoBcoDados = "SQL" Then
            ValorPesquisaCombo("select (Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
        Else
            ValorPesquisaCombo("select val(Número) as Pedido , Fornecedores.Forn_Razao as [Razao Social], DataPedido as [Data da Compra],DataPrevista,DataRecebida,iif(situação='2','2 - entregue',iif(situação='1','1 - parcial','0 - em aberto')) as Status, Contato, Comprador, Condições, OBS from Compras, Fornecedores where Fornecedores.Forn_Codigo = Compras.CodFor " & filtrar & " " & OrdemCombo)
        End If

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataCompras.DoubleClick
        ' With an empty grid there is no CurrentRow to read.
        If DataCompras.RowCount = 0 Then
            Exit Sub
        End If

        Compras.LimparTela()

        Compras.txtNumero.Enabled = True
        Compras.txtNumero.Focus()

        ' Cell 0 is the Pedido column, the order number.
        Compras.txtNumero.Text = DataCompras.CurrentRow.Cells(0).Value
        Compras.txtNumero.Focus()
        ' The key goes to the focused control, so the Compras form reacts as if the user typed the
        ' number into txtNumero and pressed Enter; the Focus call just before keeps that order.
        SendKeys.Send("{ENTER}")

        Me.Close()
    End Sub

    Private Sub txtProcurar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcurar.TextChanged

        Dim Combo As String
        ' Only Número and Razão Social build a filter here; for other fields a text change reruns
        ' the query with filtrar unchanged.
        Combo = txtPesquisa.SelectedItem.ToString
        Select Case Combo
            Case "Número"

                ' An empty box is not checked, so clearing the text while searching by Número
                ' does not show this message and the filter then matches every number.
                If txtProcurar.Text.Trim <> "" AndAlso IsNumeric(txtProcurar.Text) = False Then
                    MsgBox("Número inválido.", MsgBoxStyle.Critical)
                    txtProcurar.Text = ""
                    txtProcurar.Focus()
                    Exit Sub
                Else
                    ' Substring match on the number, e.g. "12" matches orders 12, 112 and 1203.
                    filtrar = " and número like '%" & txtProcurar.Text.Trim & "%'"
                End If

            Case "Razão Social"
                ' Doubling single quotes keeps a name such as D'Ávila inside the SQL string
                ' literal.
                filtrar = " and Fornecedores.Forn_Razao like '%" & txtProcurar.Text.Trim.Replace("'", "''") & "%'"
        End Select

        Call Procurar(Sql)
    End Sub

    Private Sub ComboStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboStatus.SelectedIndexChanged
        If txtPesquisa.Text = "Número" And IsNumeric(txtPesquisa.Text) = False Then
            MsgBox("Número inválido.", MsgBoxStyle.Critical)
            txtProcurar.Text = ""
            txtProcurar.Focus()
            Exit Sub
        Else
            ' Uses the first character of the chosen status text as the code, e.g. "1 - parcial"
            ' gives " and situação='1'".
            filtrar = " and situação='" & Mid(ComboStatus.Text, 1, 1) & "'"
        End If

        ' Reruns the query with the current sort left in OrdemCombo, which is " order by  situação
        ' asc " after choosing Status.
        Call Procurar(Sql)

    End Sub

    Private Sub DataCompras_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataCompras.CellContentClick

    End Sub
End Class
