' Adds or edits rows of the [Operação] table in an Access database through OLE DB. It uses the
' connection string, command, reader, adapter and SQL fields kept in Module1. On load it fills the
' Estoque choices, sets the shared Tela flag to "Novo" and rebinds the grid on the Operação form.
' While Tela is "Novo", each change to the hidden code box queries the highest CódigoOperação and
' writes the next number back. Saving or updating runs a parameterized command, reloads the
' Operação grid, closes this form and brings Operação forward.
Imports System.Data
Imports System.Data.OleDb
Public Class CadOperação

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        txtestoque.Text = ""
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        ' Only the description is checked, so an empty Estoque choice is still sent to the insert.
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
        Else
            ' The code column is not in the insert list, so the stored code comes from the table,
            ' not from txtcodigo.
            Sql = "INSERT INTO [Operação](DescrOperação , Estoque)"

            ' OLE DB binds ? placeholders by position, not by name, so the parameters below must
            ' be added in the same order as the columns.
            Sql = Sql & " values (?, ?)"

            Conexao = New OleDbConnection(ConnectionString)

            Conexao.Open()

            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("DescrOperação", txtdescricao.Text)
            cmd.Parameters.AddWithValue("Estoque", txtestoque.Text)

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                txtdescricao.Text = ""
                ' Blanking txtcodigo raises its TextChanged handler, which, with Tela still
                ' "Novo", reads the new highest code and fills in the next number.
                txtcodigo.Text = ""
                txtdescricao.Focus()

            Catch Exc As Exception
                MsgBox("Erro ao Gravar Dados na Tabela Operação: " & Exc.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try
            ' This runs after the Try block, so the grid is reloaded whether the insert succeeded
            ' or failed.
            CarregaGrid()
            Me.Close()
            Operação.Show()
            Operação.DataGridView1.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Reads every row of [Operação] into a fresh DataSet, binds it to the grid on Operação, then
    ''' sets colours and widths. Fill opens and closes the connection itself, which is why no Open
    ''' call appears here.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select CódigoOperação, DescrOperação, Estoque from [Operação] "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        ' The table is stored in the DataSet under the bracketed name "[Operação]", so the
        ' DataSource lookup below must use that exact name.
        da.Fill(ds, "[Operação]")
        ' The row template only shapes rows created after it is set, which is why it comes before
        ' the DataSource assignment.
        With Operação.DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        Operação.DataGridView1.DataSource = ds.Tables("[Operação]")

        '                                   FORMATAÇÃO DO GRID

        With Operação.DataGridView1
            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            ' Column indexes follow the SELECT order, code then description; Estoque keeps its
            ' default width.
            .Columns(0).Width = 100
            .Columns(1).Width = 180

        End With
        Conexao = Nothing

        With Operação.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With
        With Operação.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With
    End Sub

    ''' <summary>
    ''' Enter is turned into Tab to move to the next control in tab order; this needs the form's
    ''' KeyPreview on when a child control has focus.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")

        End Select
    End Sub

    ''' <summary>
    ''' Runs on every text change, including the blanking done after a save and its own write below.
    ''' </summary>
    Private Sub txtcodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcodigo.TextChanged
        ' AO DAR CLICK NO BOTÃO NOVO VAI REALIZAR UMA QTE PARA PEGAR O PROXIMO CÓDIGO A SER ALTERADO! 


        If Tela = "Novo" Then
            Conexao = New OleDbConnection(ConnectionString)

            'Monta o Sql
            MySql = "select max(CódigoOperação) as CodigoMaior from Operação"

            'Seleciona o Comando
            cmd = New OleDbCommand(MySql, Conexao)

            Try
                'Abre conexao
                cmd.Connection.Open()

                ' CommandBehavior.CloseConnection ties the connection to the reader; the Finally
                ' also closes the connection directly if it is still open.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read = True Then
                    ' MAX gives one row, and adding 1 gives the next code: a highest code of 7
                    ' puts 8 in the box. On an empty table MAX is null, the addition throws and
                    ' the Catch message is shown. Writing the box raises this handler again, which
                    ' reads the same maximum and sets the same text, so no further change event
                    ' follows.
                    txtcodigo.Text = MyDR.Item("CodigoMaior") + 1
                End If

            Catch Exc As Exception
                MsgBox("Erro Durante Leitura da Tabela: Operação.", MsgBoxStyle.Critical, "Garmevio")

            Finally
                'Nas oções abaixo ele verifica se a conexão esta aberta e fecha
                ' ajuda a liberar a memoria 
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try


        End If

    End Sub

    Private Sub moedas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label2.Visible = False

        ' This sets the mode that makes code-box changes fetch the next code, until Atualizar
        ' switches the flag.
        Tela = "Novo"

        ' The list is cleared first so it holds just the two entries E and S.
        txtestoque.Items.Clear()

        txtcodigo.Visible = False

        txtestoque.Items.Add("E")
        txtestoque.Items.Add("S")
        CarregaGrid()


    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        ' Tela changes before the check, so later edits to txtcodigo stop triggering the next-code
        ' lookup even when the check fails.
        Tela = "Atualizar"

        If Trim(txtcodigo.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            txtcodigo.Focus()
        Else
            ' Parameters must be added in placeholder order: description, estoque, then the code
            ' matched in WHERE.
            Sql = "update Operação set DescrOperação = ?,estoque = ? where CódigoOperação = ?"
                Conexao = New OleDbConnection(ConnectionString)

                Conexao.Open()

                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("DescrOperação", txtdescricao.Text)
                cmd.Parameters.AddWithValue("estoque", txtestoque.Text)
                cmd.Parameters.AddWithValue("CódigoOperação", txtcodigo.Text)

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                txtdescricao.Text = ""
                ' With Tela now "Atualizar", blanking the code box leaves it empty instead of
                ' fetching the next code.
                txtcodigo.Text = ""
                txtestoque.Text = ""

            Catch Exc As Exception
                MsgBox("Erro ao Atualizar Dados na Tabela Moedas: " & Exc.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
            End Try
            CarregaGrid()
            Me.Close()
            Operação.Show()
            Operação.DataGridView1.Focus()
            txtcodigo.Focus()


        End If
    End Sub

    Private Sub txtestoque_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtestoque.SelectedIndexChanged

    End Sub
End Class
