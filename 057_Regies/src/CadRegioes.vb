' Adds or renames a region in Regiao from the form's description box. Both button handlers take
' the same path. They reject a blank description, look for an existing row with the same trimmed
' text, run the INSERT or UPDATE, then reload Regioes' grid and close the form. The duplicate
' check and the write use separate connections. The check's connection is closed through its
' reader because that reader was opened with CloseConnection.
Imports System.Data.OleDb

Public Class CadRegioes

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCadRegiao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadRegiao.Focus()
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from Regiao where Descricao = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadRegiao.Text))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' A match means the trimmed description already exists, so nothing is inserted. The reader
        ' is closed before leaving because Exit Sub gives no later point to close it.
        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Região Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
            txtCadRegiao.Focus()
            Exit Sub
        End If
        MyDR.Close()

        Sql = "INSERT INTO Regiao(Descricao) values (?)"
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadRegiao.Text))

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadRegiao.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Regiao: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' Reloads the region list so it shows the new description.
        Regioes.CarregaGrid()
        Me.Close()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCadRegiao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadRegiao.Focus()
            Exit Sub
        End If

        ' The check is skipped when the trimmed text equals the trimmed ComparaRegiao, because the
        ' search would otherwise find the row being edited. For example, ComparaRegiao "Sul" and
        ' text " Sul " skip it.
        If Trim(txtCadRegiao.Text) <> Trim(ComparaRegiao) Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from Regiao where Descricao = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCadRegiao.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MyDR.Close()
                MsgBox("Região Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtCadRegiao.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

        Sql = "update Regiao set Descricao = ? where Codigo = ?"
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadRegiao.Text))
        ' CInt needs txtCodigo to hold a whole number, and it runs before the Try, so its error is
        ' not handled by that Try.
        cmd.Parameters.AddWithValue("?", CInt(txtCodigo.Text))

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadRegiao.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Regiao: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        Regioes.CarregaGrid()
        Me.Close()
    End Sub

End Class
