' A form that adds or renames a sector description in the Setor table over OleDb. Save checks that
' the trimmed description does not already exist, then inserts it. Update runs the same check and
' then rewrites the description of the row whose code is in txtCodigo. Both reuse the shared
' Conexao, cmd and MyDR variables, refresh Setor's grid, and close the form.
Imports System.Data.OleDb
Public Class CadSetor
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub
    Private Sub CadSetor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCadSetor.Focus()
    End Sub
    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCadSetor.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", 64, "Garmevio")
            txtCadSetor.Focus()
            Exit Sub
        End If

        ' The duplicate check runs only when the trimmed text differs from ComparaSetor, so the
        ' record's own unchanged description is not reported as a duplicate. For example, "Compras
        ' " and "Compras" compare equal here.
        If Trim(txtCadSetor.Text) <> Trim(ComparaSetor) Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from Setor where Setor_Descricao = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@Setor_Descricao", Trim(txtCadSetor.Text))
            cmd.Connection.Open()
            ' With CloseConnection, closing MyDR also closes this connection, so both the
            ' duplicate exit and the normal path release it.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MyDR.Close()
                MsgBox("Setor Já Cadastrado.", 64, "Garmevio")
                txtCadSetor.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

        ' OleDb binds ? placeholders by position, so the description parameter must be added
        ' before the code parameter; the parameter names are ignored.
        Sql = "update Setor set Setor_Descricao = ? where Setor_Codigo = ?"

        'Repositorio
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@Setor_Descricao", Trim(txtCadSetor.Text))
        cmd.Parameters.AddWithValue("@Setor_Codigo", Trim(txtCodigo.Text))

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", 64, "Garmevio")
            txtCadSetor.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Setor: " + ex.Message.ToString, 16, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' This runs even when the update failed, so the form closes after the error message too.
        Setor.CarregaGrid()
        Me.Close()
    End Sub
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCadSetor.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", 64, "Garmevio")
            txtCadSetor.Focus()
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from Setor where Setor_Descricao = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@Setor_Descricao", Trim(txtCadSetor.Text))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' Any existing row with the same trimmed description blocks the insert.
        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Setor Já Cadastrado.", 64, "Garmevio")
            txtCadSetor.Focus()
            Exit Sub
        End If
        MyDR.Close()

        Sql = "INSERT INTO Setor(Setor_Descricao)"
        Sql = Sql & " values (?)"

        'Repositorio
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@Setor_Descricao", Trim(txtCadSetor.Text))

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", 64, "Garmevio")
            txtCadSetor.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Setor: " + ex.Message.ToString, 16, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' As with update, the grid is refreshed and the form closed even after a failed insert.
        Setor.CarregaGrid()
        Me.Close()
    End Sub
    Private Sub txtCadSetor_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadSetor.KeyPress
        ' Pressing Enter (character 13) is turned into Tab, moving focus to the next control.
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
