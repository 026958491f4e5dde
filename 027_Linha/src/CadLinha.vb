' Maintains the Linha table: a description typed into txtCadLinha is validated, checked for
' duplicates and then either inserted or written over the row whose code is in txtCodigo. Each
' save first runs a parameterized lookup on Linha_Descricao. A separate connection then executes
' the write, after which CarregaGrid refills the grid on the Linha form and this form closes.
' Connection, command, reader and SQL text live in shared variables such as Conexao, cmd and MyDR,
' which each handler reassigns before use.
Imports System.Data.OleDb

Public Class CadLinha

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Refills the grid on the Linha form's default instance, not on this form, so that listing
    ''' shows the latest insert or update. The query aliases two columns as Código and Descrição,
    ''' and the fixed widths and alignments below depend on that column order.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = " select Linha_Codigo as Código, Linha_Descricao as Descrição from Linha "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        ' Fill opens and closes the connection itself when it finds it closed, so no explicit Open
        ' is needed here.
        da.Fill(ds, "Linha")

        With My.Forms.Linha.DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        With My.Forms.Linha.DataGridView1
            .DataSource = ds.Tables("Linha")
            .GridColor = Color.Red 'cor da linha da grid
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray 'cor do fundo da grid
            .DefaultCellStyle.SelectionBackColor = Color.Green 'cor do fundo do registro atual
            .DefaultCellStyle.SelectionForeColor = Color.Yellow 'cor da fonte do registro atual
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .Columns(0).Width = 50
            .Columns(1).Width = 520
        End With

        Conexao = Nothing

        With My.Forms.Linha.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With My.Forms.Linha.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        ' Whitespace-only input counts as empty because Trim is applied before comparing.
        If Trim(txtCadLinha.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        End If
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Linha where Linha_Descricao = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
        cmd.Connection.Open()
        ' CloseConnection ties the connection's lifetime to the reader, so closing MyDR on either
        ' branch also closes Conexao.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Linha Já Cadastrada.", vbInformation, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        End If
        MyDR.Close()
        Sql = "INSERT INTO Linha(Linha_Descricao)"
        Sql = Sql & " values (?)"
        ' A fresh connection is opened for the insert because the lookup's connection was closed
        ' together with the reader.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", vbInformation, "Garmevio")
            txtCadLinha.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Linha: " & ex.Message.ToString, vbCritical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' The grid is reloaded whether or not the insert succeeded, and the form closes in both
        ' cases.
        CarregaGrid()
        Me.Close()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCadLinha.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        End If
        ' The duplicate check runs only when the description differs from ComparaLinha. Saving an
        ' unchanged description such as "Azul" would otherwise match its own row and be rejected
        ' as already registered.
        If Trim(txtCadLinha.Text) <> Trim(ComparaLinha) Then
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select * from Linha where Linha_Descricao = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                MyDR.Close()
                MsgBox("Linha Já Cadastrada.", vbInformation, "Garmevio")
                txtCadLinha.Focus()
                Exit Sub
            End If
            MyDR.Close()
        End If
        Sql = "update Linha set Linha_Descricao = ? where Linha_Codigo = ?"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb parameters bind by position, so the description must be added before the code to
        ' match the order of the placeholders in the update.
        cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
        cmd.Parameters.Add("?", OleDbType.Integer).Value = Trim(txtCodigo.Text)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", vbInformation, "Garmevio")
            txtCadLinha.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Linha: " & ex.Message.ToString, vbCritical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' As in the insert path, the grid is reloaded and the form closes even when the update
        ' failed.
        CarregaGrid()
        Me.Close()
    End Sub

    Private Sub txtCadLinha_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadLinha.KeyPress
        ' Enter (character 13) is turned into a Tab keystroke so focus moves to the next control.
        If e.KeyChar = Convert.ToChar(13) Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
End Class
