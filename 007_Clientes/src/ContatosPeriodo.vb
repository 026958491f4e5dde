''' <summary>
''' Lists the contacts recorded between two chosen dates, optionally limited to the client whose
''' code is currently in CadClientes.txtCodigoCliente, and can send a selected row's client back to
''' that form. AtualizarGrid builds the query and first checks with a reader that any row matches.
''' It then runs the query again through an adapter and binds the filled DataSet to the grid. It
''' runs on load, with both dates set to today, and again from Button1. Clicking a cell shows its
''' Detalhes text, and a double-click or btAbrirCliente writes the row's hidden code into
''' CadClientes and closes this form.
''' </summary>
Public Class ContatosPeriodo

    Private Sub DataGridViewContatos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewContatos.CellContentClick
        ' Index 3 is the Detalhes column of the query. This reads the first selected row, not
        ' e.RowIndex, and relies on FullRowSelect having selected the clicked row.
        Me.TxtObs.Text = Me.DataGridViewContatos.SelectedRows.Item(0).Cells(3).Value
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.Close()
    End Sub

    Private Sub DataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataInicial.ValueChanged
    End Sub
    Private Sub AtualizarGrid()
        Me.Cursor = Cursors.WaitCursor
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' The "SQL" branch sends the dates as quoted strings in this machine's short date format,
        ' so the server must accept that format. The other branch uses #...# literals with the
        ' month first, so the ninth of February always becomes #02/09/yyyy# whatever the locale.
        If TipoBcoDados = "SQL" Then
            If CadClientes.txtCodigoCliente.Text = "" Then
                MySql = "select codcli as [Código],Data,RazaoSocial as [Cliente],Detalhes from Contatos,clientes where codcli=codigocliente  and data between '" & FormatDateTime(DataInicial.Value, DateFormat.ShortDate) & "' and '" & FormatDateTime(DataFinal.Value, DateFormat.ShortDate) & "'"
            Else
                MySql = " select codcli as [Código],Data,RazaoSocial as [Cliente],Detalhes from Contatos,clientes where codcli=codigocliente and codcli=? and data between '" & FormatDateTime(DataInicial.Value, DateFormat.ShortDate) & "' and '" & FormatDateTime(DataFinal.Value, DateFormat.ShortDate) & "'"
            End If
        Else
            If CadClientes.txtCodigoCliente.Text = "" Then
                MySql = "select codcli as [Código],Data,RazaoSocial as [Cliente],Detalhes from Contatos,clientes where codcli=codigocliente  and data between #" & Format(DataInicial.Value, "MM/dd/yyyy") & "# and #" & Format(DataFinal.Value, "MM/dd/yyyy") & "#"
            Else
                MySql = " select codcli as [Código],Data,RazaoSocial as [Cliente],Detalhes from Contatos,clientes where codcli=codigocliente and codcli=? and data between #" & Format(DataInicial.Value, "MM/dd/yyyy") & "# and #" & Format(DataFinal.Value, "MM/dd/yyyy") & "#"
            End If
        End If

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' OleDb binds parameters by position, so the name "?" does not matter. The parameter is
        ' added only when the query contains the placeholder, and the code is passed as text.
        If CadClientes.txtCodigoCliente.Text <> "" Then cmd.Parameters.AddWithValue("?", CadClientes.txtCodigoCliente.Text)
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing MyDR also closes Conexao. The adapter later finds the
            ' connection closed, so Fill opens and closes it on its own.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' With no rows the grid is emptied and the method returns here.
            If Not MyDR.Read Then
                MyDR.Close()
                Conexao = Nothing
                DataGridViewContatos.DataSource = Nothing
                MsgBox("Não encontrado contatos no período.", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        ' The query runs a second time here. The adapter gets a new command, so the client code
        ' parameter has to be added to it again.
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        If CadClientes.txtCodigoCliente.Text <> "" Then da.SelectCommand.Parameters.AddWithValue("?", CadClientes.txtCodigoCliente.Text)
        ds = New DataSet
        da.Fill(ds, "contatos")
        DataGridViewContatos.DataSource = ds.Tables("contatos")
        With DataGridViewContatos.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewContatos.GridColor = Color.Red
        DataGridViewContatos.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewContatos.BackgroundColor = Color.LightGray
        DataGridViewContatos.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewContatos.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewContatos.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewContatos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewContatos.AllowUserToResizeColumns = False
        DataGridViewContatos.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewContatos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column 0 holds Código. It is hidden from view but is still read by btAbrirCliente.
        DataGridViewContatos.Columns.Item(0).Visible = False
        DataGridViewContatos.Columns.Item(1).Width = 80
        DataGridViewContatos.Columns.Item(2).Width = 360
        DataGridViewContatos.Columns.Item(3).Width = 360
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataFinal.ValueChanged
    End Sub

    Private Sub ContatosPeriodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The first load therefore covers only today's contacts.
        Me.DataInicial.Value = Today
        Me.DataFinal.Value = Today
        AtualizarGrid()

    End Sub

    Private Sub btAbrirContatos_Click(sender As System.Object, e As System.EventArgs) Handles btAbrirContatos.Click
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        AtualizarGrid()

    End Sub

    Private Sub btAbrirCliente_Click(sender As System.Object, e As System.EventArgs) Handles btAbrirCliente.Click
        ' This only guards an empty grid. SelectedRows.Item(0) below still needs a selected row.
        If DataGridViewContatos.Rows.Count = 0 Then Exit Sub
        CadClientes.txtCodigoCliente.Enabled = True
        CadClientes.txtCodigoCliente.Text = Me.DataGridViewContatos.SelectedRows.Item(0).Cells(0).Value
        ' The code box is focused first so that the simulated Enter lands there, as if the user
        ' had typed the code and pressed Enter.
        CadClientes.txtCodigoCliente.Select()
        SendKeys.Send("{ENTER}")
        Me.Close()

    End Sub

    Private Sub DataGridViewContatos_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewContatos.CellDoubleClick
        Me.btAbrirCliente.PerformClick()
    End Sub
End Class
