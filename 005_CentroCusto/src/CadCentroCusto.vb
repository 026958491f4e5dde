''' <summary>
''' Windows form that adds or edits one row of the [Centro de Custo] table, which holds a code and a
''' description. Both the save and update handlers first require both fields to be filled. They then
''' query the table for the same code and then the same description, and stop with a message if
''' either already exists. After the write, each handler reloads the grid on CentroCusto and closes
''' the form. Every step reassigns the shared Conexao, cmd, MyDR, MySql and Sql variables. Pressing
''' Enter in either text box moves focus as Tab would.
''' </summary>
Public Class CadCentroCusto

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ComparaCodigo and ComparaCentroCusto hold the values the row had when editing began. The
    ''' update is matched by ComparaCodigo, so the code itself can be changed. For example, if
    ''' ComparaCodigo is "10" and only the description is edited, the code lookup is skipped and
    ''' only the new description is checked.
    ''' </summary>
    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCodigo.Text) = "" Or Trim(txtCadCentroCusto.Text) = "" Then
            MsgBox("Todos os Campos Devem Ser Preenchidos.", MsgBoxStyle.Information, "Garmevio")
            txtCodigo.Focus()
            Exit Sub
        End If

        ' The lookup runs only when the code differs from its starting value, otherwise the row
        ' being edited would find itself and be reported as a duplicate.
        If Trim(txtCodigo.Text) <> Trim(ComparaCodigo) Then
            If Trim(txtCodigo.Text) <> "" Then
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                MySql = "select * from [Centro de Custo] where Código = ?"

                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
                cmd.Connection.Open()

                ' With CloseConnection, closing the reader also closes its connection, so each
                ' MyDR.Close on both branches releases the connection opened above.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read = True Then
                    MyDR.Close()
                    MsgBox("Código Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                    txtCadCentroCusto.Focus()
                    Exit Sub
                End If
                MyDR.Close()
            End If
        End If

        ' Same reasoning as the code check: an unchanged description is not looked up, so the row
        ' does not clash with itself.
        If Trim(txtCadCentroCusto.Text) <> Trim(ComparaCentroCusto) Then
            If Trim(txtCadCentroCusto.Text) <> "" Then
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                MySql = "select * from [Centro de Custo] where descrição = ?"

                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtCadCentroCusto.Text))
                cmd.Connection.Open()

                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read = True Then
                    MyDR.Close()
                    MsgBox("Centro de Custo Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                    txtCadCentroCusto.Focus()
                    Exit Sub
                End If
                MyDR.Close()
            End If
        End If


        ' OLE DB binds "?" parameters by position, not by name, so the new code, the description
        ' and the original code must be added in that order to match this statement.
        Sql = "update [Centro de Custo] set código = ?, descrição = ? where código = ?"

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' The connection is opened before the Try, so the Catch below covers only ExecuteNonQuery.
        Conexao.Open()

        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtCadCentroCusto.Text))
        cmd.Parameters.AddWithValue("?", Trim(ComparaCodigo))

        Try
            cmd.ExecuteNonQuery()

            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadCentroCusto.Text = ""
            txtCodigo.Text = ""
            txtCadCentroCusto.Focus()
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Centro de Custo: " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' This runs after the Try block whether the update succeeded or the Catch showed an error,
        ' so the form closes in both cases.
        CentroCusto.CarregaGrid()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unlike the update, there are no starting values to compare against, so both the code and the
    ''' description must be absent from the table.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCodigo.Text) = "" Or Trim(txtCadCentroCusto.Text) = "" Then
            MsgBox("Todos os Campos Devem Ser Preenchidos.", MsgBoxStyle.Information, "Garmevio")
            txtCodigo.Focus()
            Exit Sub
        End If

        If Trim(txtCodigo.Text) <> "" Then
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select * from [Centro de Custo] where Código = ?"

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                MyDR.Close()
                MsgBox("Código Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                txtCadCentroCusto.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

      
        If Trim(txtCadCentroCusto.Text) <> "" Then
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select * from [Centro de Custo] where descrição = ?"

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCadCentroCusto.Text))
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                MyDR.Close()
                MsgBox("Centro de Custo Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                txtCadCentroCusto.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

        ' Parameters are bound by position, so the code must be added before the description to
        ' match the column list.
        Sql = "INSERT INTO [Centro de Custo](Código, descrição)"
        Sql = Sql & " values (?,?)"

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()

        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtCadCentroCusto.Text))

        Try
            cmd.ExecuteNonQuery()

            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadCentroCusto.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Centro de Custo: " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' The reload and close follow the Try block, so they happen even when the insert failed.
        CentroCusto.CarregaGrid()

        Me.Close()
    End Sub

    ''' <summary>
    ''' The Enter key is turned into a Tab keystroke, so focus moves on to the next control instead
    ''' of staying in the box.
    ''' </summary>
    Private Sub txtCadCentroCusto_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadCentroCusto.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCodigo_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
