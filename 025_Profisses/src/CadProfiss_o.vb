' Lets the user add a profession or change its description in the Access table [profissão], then
' refreshes the list on the Profissões form and closes itself. Save and update both check the
' description, then open a new connection in the shared Conexao and run a command with positional
' parameters through the shared cmd. Each reports its outcome in a message box. CarregaGrid
' refills the shared ds and binds it to Profissões.DataGridView1, so that form shows the stored
' rows after every save or update and when this form loads.
Imports System.Data.OleDb
Public Class CadProfissões

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click

        Close()

    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        ' Trim makes a whitespace-only entry count as empty, so "   " stops the insert just as ""
        ' does.
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' Only descrição is given a value, so the row's código is not set by this form.
        Sql = "INSERT INTO [profissão](descrição )"
        Sql = Sql & " values (?)"


        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        ' OleDb binds parameters by position and ignores their names, so each "?" takes the values
        ' in the order they are added.
        cmd.Parameters.AddWithValue("?", txtdescricao.Text)

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Text = ""
            txtcodigo.Visible = False
            txtdescricao.Focus()

        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela profissão: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Finally closes the connection whether the insert succeeded or threw.
            Conexao.Close()
        End Try
        ' The grid is reloaded even after a failed insert, so the list always shows the table as
        ' stored.
        CarregaGrid()
        Me.Close()
        Profissões.Show()
        Profissões.DataGridView1.Focus()
 
    End Sub

    Private Sub CarregaGrid()
        'na variavel sql esta a sentença select para retornar todos os dados do objeto que esta na variavel mysql
        'luego abaixo estamos fazendo o fill no DataSet 
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select código, descrição from [profissão] "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet

        ' The table is registered under the bracketed name "[profissão]", and the lookup in the
        ' binding below must use exactly that key.
        da.Fill(ds, "[profissão]")

        ' The row template is set before the DataSource is assigned so the rows created by binding
        ' get the 20-pixel height.
        With Profissões.DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        Profissões.DataGridView1.DataSource = ds.Tables("[profissão]")

        With Profissões.DataGridView1
            .GridColor = Color.Red 'cor do grid
            .CellBorderStyle = DataGridViewCellBorderStyle.None 'borda lateral invisível
            .BackgroundColor = Color.LightGray 'cor do fundo, podemos defini-la como desejarmos
            .DefaultCellStyle.SelectionBackColor = Color.Green  'cor de fundo ao selecionar
            .DefaultCellStyle.SelectionForeColor = Color.Yellow 'da cor do texto ao selecionar
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True  'quebra de linha no texto
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect 'podemos selecionar a linha inteira
            .AllowUserToResizeColumns = False 'não podemos redimensionar as colunas
            .RowsDefaultCellStyle.BackColor = Color.Bisque  'cor das linhas impares
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige    'cor das linhas pares

            ' Column 0 is código and column 1 is descrição, following the order of the select list
            ' above.
            .Columns(0).Width = 50
            .Columns(1).Width = 332

            Conexao = Nothing
        End With

        'alinhando as colunas
        With Profissões.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
        End With

        With Profissões.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = (DataGridViewContentAlignment.MiddleLeft)
            .HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleLeft)
        End With
    End Sub


    ''' <summary>
    ''' Fills the list as soon as the form opens.
    ''' </summary>
    Private Sub moedas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregaGrid()

    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click

        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Focus()
            Exit Sub
        End If

        ' The description placeholder comes first and the code second, matching the order of the
        ' two AddWithValue calls below; swapping them would bind the code text to descrição.
        Sql = "update profissão set descrição = ? where Código = ?"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", txtdescricao.Text)
        cmd.Parameters.AddWithValue("?", txtcodigo.Text)

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Text = ""
            txtcodigo.Text = False
            txtdescricao.Text = ""
            Label2.Text = False
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela PRofissão: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        ' Same close-and-refresh sequence as after a save, so the list form regains focus showing
        ' the updated rows.
        CarregaGrid()
        Me.Close()
        Profissões.Show()
        Profissões.DataGridView1.Focus()
        txtdescricao.Focus()
  
    End Sub
End Class
