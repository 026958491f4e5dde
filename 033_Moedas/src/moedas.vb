' Enters and edits rows of the Moedas table (Código, descrição, valor) in the database named by
' ConnectionString. Saving inserts a row and updating rewrites a row by its code. Both then close
' this form, show Cadastrodemoedas and refill its DataGridView1 through CarregaGrid. While the
' shared Tela flag is "Novo", any change to the code box replaces it with the next free code. All
' database work goes through the module's shared Conexao, cmd, Sql, MySql, da and ds fields, which
' each handler overwrites.
Imports System.Data.OleDb

Public Class moedas

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' When the database type starts with "SQL", the code column is left out of the insert, so
        ' only two placeholders are bound.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            Sql = "INSERT INTO [Moedas]( descrição , valor)"
            Sql = Sql + " values (?,?)"
        Else
            Sql = "INSERT INTO [Moedas](código , descrição , valor)"
            Sql = Sql + " values (?,?,?)"
        End If
        Conexao = New OleDbConnection(connectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb placeholders are positional, so the code must be added first here to line up with
        ' the first ? of the three-column insert; all values are passed as the textboxes' strings.
        If Mid(TipoBcoDados, 1, 3) <> "SQL" Then
            cmd.Parameters.AddWithValue("?", txtcodigo.Text)
        End If
        cmd.Parameters.AddWithValue("?", txtdescricao.Text)
        cmd.Parameters.AddWithValue("?", txtvalor.Text)

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Text = ""
            txtcodigo.Text = ""
            txtvalor.Text = ""
            txtdescricao.Focus()
        Catch Excep As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Moedas: " + Excep.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' These lines run after the Try whether or not the insert succeeded; CarregaGrid then
        ' reloads the list form's grid, not a grid on this form.
        Me.Close()
        Cadastrodemoedas.Show()
        Cadastrodemoedas.DataGridView1.Focus()
        CarregaGrid()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            txtcodigo.Focus()
            Exit Sub
        End If

        Sql = "update Moedas set descrição = ?,valor = ?  where Código = ?"
        Conexao = New OleDbConnection(connectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", txtdescricao.Text)
        cmd.Parameters.AddWithValue("?", txtvalor.Text)
        ' The parameter order matches the placeholders: the two SET values first, then the code
        ' used in WHERE.
        cmd.Parameters.AddWithValue("?", txtcodigo.Text)

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Text = ""
            txtcodigo.Text = ""
            txtvalor.Text = ""
        Catch Excep As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Moedas: " + Excep.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        CarregaGrid()
        Me.Close()
        Cadastrodemoedas.Show()
        Cadastrodemoedas.DataGridView1.Focus()
        txtdescricao.Focus()
    End Sub
    ''' <summary>
    ''' Reads every Moedas row into a new DataSet table keyed "[Moedas]", binds it to
    ''' Cadastrodemoedas.DataGridView1 and styles that grid; Fill opens and closes the closed
    ''' connection itself.
    ''' </summary>
    Private Sub CarregaGrid()
        'importar moedas
        Conexao = New OleDbConnection(connectionString)
        MySql = " select Código, descrição, valor" & _
                " from [Moedas] "
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "[Moedas]")
        Dim RowsTemplate As DataGridViewRow
        ' RowTemplate is set before the DataSource is assigned, so the rows created by binding
        ' take the 20-pixel height.
        RowsTemplate = Cadastrodemoedas.DataGridView1.RowTemplate
        RowsTemplate.Height = 20
        RowsTemplate.MinimumHeight = 20
        Cadastrodemoedas.DataGridView1.DataSource = ds.Tables("[Moedas]")
        Cadastrodemoedas.DataGridView1.GridColor = Color.Red
        Cadastrodemoedas.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        Cadastrodemoedas.DataGridView1.BackgroundColor = Color.LightGray
        Cadastrodemoedas.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        Cadastrodemoedas.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Cadastrodemoedas.DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Cadastrodemoedas.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Cadastrodemoedas.DataGridView1.AllowUserToResizeColumns = False
        Cadastrodemoedas.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Cadastrodemoedas.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = _
            Color.Beige
        ' Column indexes follow the SELECT order: 0 is Código and 2 is valor, so the 500 width
        ' goes to the value column.
        Cadastrodemoedas.DataGridView1.Columns(0).Width = 50
        Cadastrodemoedas.DataGridView1.Columns(2).Width = 500
        Conexao = Nothing

        With Cadastrodemoedas.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With Cadastrodemoedas.DataGridView1.Columns(1)

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub

    Private Sub moedas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregaGrid()
    End Sub
    Private Sub txtcodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcodigo.KeyPress
        ' Enter is turned into a Tab keystroke, so the focus moves to the next control in tab
        ' order.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Runs on every text change, so while Tela is "Novo" anything typed in this box is replaced by
    ''' the computed code.
    ''' </summary>
    Private Sub txtcodigo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcodigo.TextChanged
        If Tela = "Novo" Then

            Dim Conexao As New OleDbConnection(ConnectionString)
            MySql = "select max(código) as CodigoMaior from Moedas"

            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' max yields one row holding NULL on an empty table, which this test sends to the
                ' else branch; for example, a highest code of 7 gives 8, and no rows gives 1.
                If MyDR.Read() AndAlso Not IsDBNull(MyDR("CodigoMaior")) Then
                    ' Assigning Text raises this event again; the second query returns the same
                    ' number, and an unchanged value raises no further event, so it repeats only
                    ' once.
                    txtcodigo.Text = MyDR("CodigoMaior") + 1
                Else
                    txtcodigo.Text = 1
                End If
            Catch excep As Exception
                MsgBox("Erro Durante Leitura da Tabela: Moedas.", MsgBoxStyle.Critical, "Garmevio")

            Finally
                ' The reader is left open, so the connection is closed here rather than through
                ' CloseConnection; the state check skips Close when Open failed.
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If

            End Try
            txtcodigo.Focus()
        End If

    End Sub

    Private Sub txtdescricao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdescricao.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                SendKeys.Send("{Tab}")

        End Select
    End Sub

    Private Sub txtdescricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtdescricao.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtdescricao_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdescricao.TextChanged

    End Sub

    Private Sub txtvalor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtvalor.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
