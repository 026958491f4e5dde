''' <summary>
''' Maintains the [Tipo de Documento] table through OleDb. The grid is filled on load. The add and
''' delete buttons each open their own connection, run a parameterized command, report the outcome
''' in a message box, then refill the grid through VisualizarCentros. Conexao, cmd, Sql, MySql and
''' MyDR are shared by every handler, so each handler assigns a new connection to Conexao before
''' using it. Deleting first checks pagamento for a row using the key and stops if one exists, while
''' Button2 only closes the form.
''' </summary>
Public Class TipoDespesa

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Trimmed text is tested, so a field holding only spaces counts as empty and nothing is
        ' inserted.
        If (TxtCódigo.Text.Trim = "") Or (TxtDescrição.Text.Trim = "") Then

            MsgBox("Selecionar código e descrição.", vbCritical + vbOKOnly)
            Exit Sub


        End If

        ' The two positional placeholders fill the table's columns in order, so the código
        ' parameter must be added before the description.
        Sql = "insert into [Tipo de Documento] values(?,?)"

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        Conexao.Open()

        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(TxtCódigo.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtDescrição.Text))

        Try

            cmd.ExecuteNonQuery()

            MsgBox("Registro Incluido.", vbInformation + vbOKOnly, "Garmevio")

        Catch ex As Exception

            MsgBox("Erro ao Incluir Tipo de Documento: " & ex.Message.ToString, vbCritical + vbOKOnly, "Garmevio")


        Finally

            Conexao.Close()


        End Try

        ' The grid is reloaded whether the insert succeeded or raised an error.
        VisualizarCentros()
    End Sub

    Private Sub TipoDespesa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        VisualizarCentros()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Selecionar um registro.", vbCritical + vbOKOnly)
            Exit Sub
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' The usage check compares pagamento.TipoDespesa with the código of the grid's
        ' current row, the key deleted below; a single matching row blocks the delete.
        MySql = "select *  from pagamento where TipoDespesa = ?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(DataGridView1.CurrentRow.Cells("código").Value))

        Try

            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. Both Exit Sub
            ' statements below still pass through Finally, so the reader and connection are closed
            ' on every path.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then

                MsgBox("Existem pagamentos vinculados a este Tipo de Documento, não pode ser excluída!", vbCritical + vbOKOnly)

                Exit Sub


            End If


        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Tipo de Documento: " & Err.Description, vbCritical + vbOKOnly, "Garmevio")

            Exit Sub


        Finally

            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()

        End Try


        ' Uses the same current-row código as the usage check, read again from the grid.
        Sql = "delete * from [Tipo de Documento] where código = ?"

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        Conexao.Open()

        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(DataGridView1.CurrentRow.Cells("código").Value))

        Try

            cmd.ExecuteNonQuery()

            MsgBox("Registro Excluido.", vbInformation + vbOKOnly, "Garmevio")

        Catch ex As Exception

            MsgBox("Erro ao Excluir Tipo de Documento: " & ex.Message.ToString, vbCritical + vbOKOnly, "Garmevio")


        Finally

            Conexao.Close()


        End Try

        VisualizarCentros()

    End Sub


    Public Sub VisualizarCentros()

        ' Clearing the data source first drops the old binding before the new DataSet is attached.
        DataGridView1.DataSource = Nothing

        MySql = " select *  From [Tipo de Documento]"

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        ' Fill opens the closed connection itself and closes it again when done, so no explicit
        ' Open is needed here.
        da.Fill(ds, "Tipo de Documento")
        DataGridView1.DataSource = ds.Tables("Tipo de Documento")


        ' Configuração do DataGridView

        With DataGridView1

            .RowTemplate.Height = 20
            .RowTemplate.MinimumHeight = 20
            .GridColor = Color.Red
            .CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            ' Widths are set by position: the first column gets 65 pixels and the second 250, so
            ' the table must expose at least two columns.
            .Columns(0).Width = 65
            .Columns(1).Width = 250

            Conexao = Nothing
            Me.Cursor = Cursors.Default

        End With

    End Sub

End Class
