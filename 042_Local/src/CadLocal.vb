' Lets the user add a new location description, or rename an existing one, in the localização
' table through OLE DB. It then refreshes the grid on the Local form and closes. Both save and
' update trim the text box, reject an empty value, and look for a row with the same description
' before writing. Connections, commands, readers and SQL text are held in shared variables such as
' Conexao, cmd, MyDR and Sql, which each handler reassigns before use.
Imports System.Data.OleDb

Public Class CadLocal

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Rebinds Local.DataGridView1 to a fresh DataSet. Fill opens and closes the connection by
    ''' itself, so no explicit Open is needed here.
    ''' </summary>
    Private Sub CarregaGrid()
        '-- CONECÇÂO E COMANDO DE SELEÇÃO DE INFORMAÇÕES PARAO CARREGAMENTO DO DATA GRID
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código, descrição  from localização "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "localização")


        '-- REABRE O FORMULÁRIO COM O DATADRID ATUALIZADO 
        With Local.DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        Local.DataGridView1.DataSource = ds.Tables("localização")
        Local.DataGridView1.GridColor = Color.Red
        Local.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        Local.DataGridView1.BackgroundColor = Color.LightGray
        Local.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        Local.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Local.DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Local.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Local.DataGridView1.AllowUserToResizeColumns = False
        Local.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Local.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indexes follow the SELECT order, so index 0 is Código and index 1 is descrição.
        ' Reordering the query would swap these widths and alignments. Setting the DataSource
        ' first is what creates these columns.
        Local.DataGridView1.Columns(0).Width = 50
        Local.DataGridView1.Columns(1).Width = 520
        Conexao = Nothing

        With Local.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With Local.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With


    End Sub



    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtCadLinha.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        End If


        '-- CONFIRMA PROBLEMA COM TABELA 
        Conexao = New OleDbConnection(ConnectionString)
        ' The lookup uses the trimmed text, so typing " Sala " is checked as "Sala" and matches a
        ' stored "Sala".
        MySql = "select * from localização where descrição = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
        cmd.Connection.Open()
        ' CloseConnection makes MyDR.Close also close Conexao. That is why neither the duplicate
        ' branch nor the normal path closes the connection separately.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Local Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        End If
        MyDR.Close()


        '-- EFETUA A GRAVAÇÃO DOS DADOS NA TABELA 
        Sql = "INSERT INTO localização(descrição)"
        Sql = Sql & " values (?)"
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open() 'abre a conexao
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))

        ' Whether ExecuteNonQuery succeeds or throws, Finally closes the connection. Execution
        ' then goes on to CarregaGrid and Me.Close, so the form closes even after the error
        ' message.
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Me.txtCadLinha.Text = ""


        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Local: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try


        CarregaGrid()
        Me.Close()


    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtCadLinha.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Descrição).", MsgBoxStyle.Information, "Garmevio")
            txtCadLinha.Focus()
            Exit Sub
        Else
            ' The trimmed text is compared with the trimmed ComparaLinha. When they are equal, the
            ' duplicate lookup is skipped, so saving an unchanged name does not find its own row
            ' and report it as already registered.
            If Trim(txtCadLinha.Text) <> Trim(ComparaLinha) Then
                Conexao = New OleDbConnection(ConnectionString)
                MySql = "select * from localização where descrição = ?"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    MyDR.Close()
                    MsgBox("Local Já Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                    txtCadLinha.Focus()
                    Exit Sub
                End If
                MyDR.Close()
            End If


            '-- EFETUA A ATUALIZAÇÃO DOS DADOS NA TABELA 
            Sql = "update localização set descrição = ? where código = ?"
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)
            ' OLE DB binds ? placeholders by position, not by name. The description must therefore
            ' be added before the código, matching the order of the SET and WHERE clauses.
            cmd.Parameters.AddWithValue("?", Trim(txtCadLinha.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtcódigo.Text))

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                Me.txtCadLinha.Text = ""
                Me.txtcódigo.Text = ""

            Catch ex As Exception
                MsgBox("Erro ao Atualizar Dados na Tabela Localização: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try

            ' The grid reload and close run after the Try block whether or not the update
            ' succeeded.
            CarregaGrid()
            Me.Close()
        End If

    End Sub

    Private Sub txtCadLinha_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCadLinha.KeyPress
        '-- AVANÇA O TABULADOR
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub CadLocal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
