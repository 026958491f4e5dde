' Adds or renames one entry of the atividade table. Both buttons reject a blank description, call
' AtividadeCadastrada to block duplicates, run a parameterized command on a fresh connection from
' ConnectionString, then reload the Atividades grid and close. Renaming relies on txtCodigo
' holding the row's code and ComparaAtividade its old description.
Imports System.Data.OleDb

Public Class CadAtividade

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCadAtividade.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadAtividade.Focus()
            Exit Sub
        End If

        If AtividadeCadastrada() Then Exit Sub

        Sql = "INSERT INTO atividade(atividade) values (?)"
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadAtividade.Text))
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadAtividade.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Atividade: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' The grid is reloaded and the form closed even when the insert failed.
        Atividades.CarregaGrid()
        Me.Close()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCadAtividade.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadAtividade.Focus()
            Exit Sub
        End If

        ' Only a changed description is checked; otherwise the row itself would match and be
        ' reported as a duplicate.
        If Trim(txtCadAtividade.Text) <> Trim(ComparaAtividade) Then
            If AtividadeCadastrada() Then Exit Sub
        End If

        Sql = "update atividade set atividade = ? where código = ?"
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds ? placeholders by position, so the description must be added before the
        ' code.
        cmd.Parameters.AddWithValue("?", Trim(txtCadAtividade.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadAtividade.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Atividade: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        Atividades.CarregaGrid()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when any row already has the trimmed description, showing the message and
    ''' refocusing the field; the comparison follows the database's string rules.
    ''' </summary>
    Private Function AtividadeCadastrada() As Boolean
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from Atividade where Atividade = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadAtividade.Text))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Read is True only if at least one row matched; the reader is closed at once, which also
        ' closes the connection through CloseConnection.
        AtividadeCadastrada = MyDR.Read()
        MyDR.Close()
        If AtividadeCadastrada Then
            MsgBox("Atividade Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
            txtCadAtividade.Focus()
        End If
    End Function

    Private Sub txtCadAtividade_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadAtividade.KeyPress
        ' Enter sends a Tab keystroke, moving focus to the next control in tab order.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
