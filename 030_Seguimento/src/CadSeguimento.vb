Imports System.Data.OleDb

Public Class CadSeguimento

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub


    Private Sub CadSeguimento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCadSeguimento.Focus()
    End Sub


    ''' <summary>
    ''' Validates the name, rejects a duplicate, works out the next code, inserts the row, then
    ''' refreshes the list and closes.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Dim codigo As Integer
        'Rotina de Validação dos Dados.
        If Trim(txtCadSeguimento.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadSeguimento.Focus()
            Exit Sub
        End If

        'Conecta ao Banco de Dados.
        Conexao = New OleDbConnection(ConnectionString)

        'Cria a instrução SQL para verificar se já existe o seguimento.
        MySql = "select * from Seguimento where Seg_Descrição = ?"
        'executa o comando e fecha a conexão.
        cmd = New OleDbCommand(MySql, Conexao)
        ' The value is trimmed the same way as the one inserted, so the check compares the exact
        ' stored text.
        cmd.Parameters.AddWithValue("?", Trim(txtCadSeguimento.Text))
        'abre a conexão
        cmd.Connection.Open()

        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        'Verifica se já existe registro.
        If (MyDR.Read()) Then 'Verifica se tem conteúdo
            MsgBox("Seguimento Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
            txtCadSeguimento.Focus()
            MyDR.Close()
            Exit Sub
        End If

        'fecha o DataReader.
        MyDR.Close()

        Try
            'Consultar qual o último código no banco de dados e soma 1 para ser código do próximo registro.
            MySql = "select max(seg_codigo) as Cod from Seguimento"
            cmd = New OleDbCommand(MySql, Conexao)
            ' Closing MyDR also closed Conexao through CloseConnection, which lets the same
            ' connection open again here.
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' MAX over an empty table still returns one row holding NULL, so the first code is 1;
            ' a maximum of 7 gives 8.
            If MyDR.Read() AndAlso Not IsDBNull(MyDR.Item("Cod")) Then 'Verifica se tem conteúdo
                codigo = MyDR.Item("Cod") + 1
            Else
                codigo = 1
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Get Codigo" & ex.Message)
        End Try

        'Se o banco de dados for o SQL não usa o c[odigo, Somente o ECF e Access.
        If Mid$(TipoBcoDados, 1, 3) = "SQL" Then


        Sql = "INSERT INTO Seguimento(Seg_Descrição)"
        Sql = Sql & " values (?)"
        Else

            Sql = "INSERT INTO Seguimento(seg_codigo ,Seg_Descrição)"
            Sql = Sql & " values (?,?)"
        End If


        'Conecta ao Banco de Dados.
        Conexao = New OleDbConnection(ConnectionString)
        'Abre a Conexão com o Banco.
        Conexao.Open()
        'Executa a Tarefa SQL de Insert.
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds "?" placeholders by position, so the code must be added before the
        ' description, and only when the same prefix test chose the two-placeholder INSERT.
        If Mid$(TipoBcoDados, 1, 3) <> "SQL" Then
            cmd.Parameters.AddWithValue("?", codigo)
        End If
        cmd.Parameters.AddWithValue("?", Trim$(txtCadSeguimento.Text))
        Try
            'Exetura deixa sem retorno porque não existe select.
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadSeguimento.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Seguimento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' This runs after the Finally block, so the list reloads and the form closes whether the
        ' insert succeeded or not.
        Seguimento.CarregaGrid()
        Me.Close()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        'Rotina de Validação dos Dados.
        If Trim(txtCadSeguimento.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadSeguimento.Focus()
            Exit Sub
        End If

        ' The duplicate check runs only when the trimmed name differs from ComparaSeguimentos, so
        ' saving an unchanged name does not match its own row.
        If Trim(txtCadSeguimento.Text) <> Trim(ComparaSeguimentos) Then
            'Conecta ao Banco de Dados.
            Conexao = New OleDbConnection(ConnectionString)

            'Cria a instrução SQL para verificar se já existe o seguimento.
            MySql = "select * from Seguimento where Seg_Descrição = ?"
            'executa o comando e fecha a conexão.
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtCadSeguimento.Text))
            'abre a conexão
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            'Verifica se já existe registro.
            If (MyDR.Read()) Then 'Verifica se tem conteúdo
                MsgBox("Seguimento Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                txtCadSeguimento.Focus()
                MyDR.Close()
                Exit Sub
            End If
            MyDR.Close()


        End If


        Sql = "update Seguimento set Seg_Descrição = ? where Seg_Codigo = ?"

        'Conecta ao Banco de Dados.
        Conexao = New OleDbConnection(ConnectionString)
        'Abre a Conexão com o Banco.
        Conexao.Open()
        'Executa a Tarefa SQL de Update.
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim$(txtCadSeguimento.Text))
        ' This binds to Seg_Codigo, the second placeholder, taken as text from the hidden code
        ' box.
        cmd.Parameters.AddWithValue("?", Trim$(txtCodigo.Text))

        Try
            'Executa deixa sem retorno porque não existe select.
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtCadSeguimento.Text = ""
            txtCodigo.Text = ""
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Seguimento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        Seguimento.CarregaGrid()
        Me.Close()

    End Sub

    Private Sub txtCadSeguimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadSeguimento.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            ' Enter moves focus to the next control as Tab does.
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
