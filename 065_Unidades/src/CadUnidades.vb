' Creates or renames a row in the Unidade table from the single description text box. Save and
' update both trim the text and reject it when empty. They then look for an existing row with the
' same description before running a parameterized INSERT or UPDATE on a fresh connection. Both
' reuse the shared Conexao, cmd and MyDR variables and finish by calling Unidades.CarregaGrid and
' closing the form. Update reads the row code from txtCodigo and the prior description from
' ComparaUnidade, so these must be set before it runs.
Imports System.Data.OleDb

Public Class CadUnidades

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click

        If Trim(txtCadUnidades.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadUnidades.Focus()

            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Unidade" _
       & " where Unidade_Descricao = ?"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadUnidades.Text))
        cmd.Connection.Open()
        ' CloseConnection ties the connection to the reader, so each MyDR.Close below also closes
        ' Conexao, including the one on the early duplicate exit.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read = True Then
            MyDR.Close()
            MsgBox("Unidade Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
            txtCadUnidades.Focus()
            Exit Sub
        End If
        MyDR.Close()

        Sql = "INSERT INTO Unidade(Unidade_Descricao)"
        Sql = Sql & " values (?)"

        ' A new connection is opened for the insert because the lookup connection was already
        ' closed along with the reader.
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadUnidades.Text))

        Try
            cmd.ExecuteNonQuery()

            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadUnidades.Text = ""

        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Unidade: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")

        Finally
            Conexao.Close()
        End Try

        ' This runs after the Try whether the insert succeeded or failed, so the dialog reloads
        ' the list and closes in both cases.
        Unidades.CarregaGrid()

        Me.Close()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click

        If Trim(txtCadUnidades.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadUnidades.Focus()

            Exit Sub
        End If

        ' The duplicate check is skipped when the trimmed text equals the stored description, e.g.
        ' ComparaUnidade "KG" and text " KG ", so an unchanged name does not match its own row.
        If Trim(txtCadUnidades.Text) <> Trim(ComparaUnidade) Then
            Conexao = New OleDbConnection(ConnectionString)

            MySql = "select * from Unidade" _
           & " where Unidade_Descricao = ?"

            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCadUnidades.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                MyDR.Close()
                MsgBox("Unidade Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtCadUnidades.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If


        Sql = "update Unidade set Unidade_Descricao = ?" _
        & " where Unidade_Codigo = ?"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds ? placeholders by position, so the description must be added before the code
        ' to match the SET-then-WHERE order of the statement.
        cmd.Parameters.AddWithValue("?", Trim(txtCadUnidades.Text))
        cmd.Parameters.Add("?", OleDbType.Integer).Value = txtCodigo.Text

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadUnidades.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Unidade: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        Unidades.CarregaGrid()
        Me.Close()
    End Sub

    Private Sub CadUnidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCadUnidades.Focus()
    End Sub

    Private Sub txtCadUnidades_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadUnidades.KeyPress
        ' Enter is turned into a Tab key press, so it moves focus to the next control instead of
        ' staying in the box.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


End Class
