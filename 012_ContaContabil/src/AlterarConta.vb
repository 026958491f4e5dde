' Saves an accounting-account record from a form: it inserts a new row in contacontabil, or
' updates the existing row with the same code, after checking the three-digit bank code and, for
' new rows, that the bank exists. Each database step builds a fresh OleDbConnection and reuses the
' shared Conexao, cmd, MyDR and MySql variables, so each query must finish before the next one
' reassigns them. Pressing Enter in the bank field looks up the bank name. After a save, the
' ContaContabil grid is reloaded and the form closes. A separate routine renames an entry in the
' Atividade table after a duplicate check.
Imports System.Data
Imports System.Data.OleDb

Public Class AlterarConta

    Private Sub btSair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSair.Click
        Me.Close()

    End Sub

    Private Sub btSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSalvar.Click
        ' The raw text is measured before any trim, so "001" passes while "1" or "0012" is
        ' rejected.
        If Not txtbanco.Text.Length = 3 Then
            MsgBox("Código do banco inválido.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Holds parameter values in the exact order of the ? placeholders, because OleDb binds
        ' positional parameters by order, not by name; adding or moving a column means moving its
        ' value here too.
        Dim valores As New List(Of String)

        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from contacontabil where código = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", txtcódigo.Text.Trim)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' CloseConnection makes MyDR.Close also close this connection, so the lookups need no
        ' separate Close.
        MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

        ' Only the existence of a row decides the branch: no row with this code means insert, and
        ' a row means update.
        Dim contaExiste As Boolean = MyDR.Read()
        MyDR.Close()
        If Not contaExiste Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from banco where numero = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", txtbanco.Text.Trim)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

            Dim bancoExiste As Boolean = MyDR.Read()
            MyDR.Close()
            If Not bancoExiste Then
                MsgBox("Banco não encontrado.", MsgBoxStyle.Information, "Garmevio")
                txtnomebanco.Focus()
                Exit Sub
            End If

            ' New accounts are always stored as active; the literal 1 closes the VALUES list
            ' below, so seven values fill seven placeholders.
            MySql = "INSERT INTO Contacontabil(código,descrição,data,banco,agencia,conta,saldo,ativo)"
            MySql &= " VALUES(?,?,?,?,?,?,?"
            valores.Add(txtcódigo.Text.Trim)
            valores.Add(txtnomebanco.Text.Trim)
            valores.Add(txtdata.Text)
            valores.Add(txtbanco.Text.Trim)
            valores.Add(txtcodagencia.Text)
            valores.Add(txtconta.Text.Trim)

            ' With the SQL setting, the decimal comma becomes a dot, so "1234,56" is sent as
            ' "1234.56"; other database types receive the text as typed.
            If TipoBcoDados = "SQL" Then
                valores.Add(txtsaldo.Text.Trim.Replace(",", "."))

            Else
                valores.Add(txtsaldo.Text.Trim)

            End If
            MySql &= ",1)"


        Else
            ' Placeholders run descrição, Saldo, Data, banco, Agencia, conta and finally código
            ' for the WHERE, matching the order in which values are appended.
            MySql = "Update contacontabil SET descrição =?,"
            valores.Add(txtnomebanco.Text.Trim)

            If TipoBcoDados = "SQL" Then
                MySql &= "Saldo = ?"
                valores.Add(txtsaldo.Text.Trim.Replace(",", "."))
            Else
                MySql &= "Saldo = ?"
                valores.Add(txtsaldo.Text.Trim)
            End If

            MySql &= ",Data =?"
            valores.Add(txtdata.Text.Trim)
            MySql &= ",banco=?"
            valores.Add(txtbanco.Text.Trim)
            MySql &= ",Agencia =?,conta=?"
            valores.Add(txtcodagencia.Text.Trim)
            valores.Add(txtconta.Text.Trim)
            ' ativo is written as a literal taken from the checkbox rather than as a parameter, so
            ' it adds no entry to valores.
            If CheckAtivo.Checked = True Then
                MySql &= ",ativo=1 "
            Else
                MySql &= ",ativo=0 "
            End If


            MySql &= " WHERE código=?"
            valores.Add(txtcódigo.Text.Trim)

        End If

        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        cmd = New OleDbCommand(MySql, Conexao)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        ' Errors are only reported; execution still goes on to reload the grid and close the form,
        ' so the form closes whether or not the save succeeded.
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados. " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' Reloads the list on the ContaContabil form so it shows the saved row.
        ContaContabil.CarregaGrid()
        Me.Close()

    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Trim(txtnomebanco.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtnomebanco.Focus()
            Exit Sub
        End If

        ' The duplicate check runs only when the description differs from ComparaAtividade, so
        ' saving an unchanged name is not reported as a duplicate of itself.
        If Trim(txtnomebanco.Text) <> Trim(ComparaAtividade) Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from Atividade where Atividade = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtnomebanco.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                MyDR.Close()
                MsgBox("Atividade Já Cadastrada.", MsgBoxStyle.Information, "Garmevio")
                txtnomebanco.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If

        Sql = "update atividade set atividade = ? where código = ?"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtnomebanco.Text))
        ' The record key is taken from txtcodagencia, which must hold the activity code.
        cmd.Parameters.AddWithValue("?", Trim(txtcodagencia.Text))
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            ' The fields are cleared only when the update succeeds.
            txtnomebanco.Text = ""
            txtcodagencia.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Atividade: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ContaContabil.CarregaGrid()
        Me.Close()

    End Sub

    Private Sub txtCadAtividade_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtnomebanco.KeyPress
        ' Enter moves focus to the next control, as Tab would.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub CadAtividade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An empty date defaults to today's date, formatted by the current culture when it is
        ' assigned to Text.
        If txtdata.Text.Trim = "" Then txtdata.Text = Today()

        txtnomebanco.Focus()

    End Sub

    Private Sub txtbanco_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtbanco.TextChanged

    End Sub

    Private Sub txtbanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbanco.KeyDown
        ' Only Enter triggers the lookup; other keys do nothing here.
        If e.KeyCode = Keys.Enter Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from banco where numero = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", txtbanco.Text.Trim)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

            ' On a miss the name is cleared, so the field does not keep the previous bank's name.
            If Not MyDR.Read() Then
                MyDR.Close()
                txtnomebanco.Text = ""
                MsgBox("Banco não encontrado.", MsgBoxStyle.Information, "Garmevio")

                txtnomebanco.Focus()
                Exit Sub
            End If
            ' The nome column is read before the reader is closed, because closing it also closes
            ' the connection.
            txtnomebanco.Text = MyDR.Item("nome")
            MyDR.Close()

        End If
    End Sub

    Private Sub txtbanco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbanco.KeyPress

    End Sub
End Class
