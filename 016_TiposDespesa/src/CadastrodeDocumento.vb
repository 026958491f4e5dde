' Adds or edits one row of the [Tipo de Documento] table: a code of at most two characters and a
' description. Save inserts a row, and Update rewrites the description of an existing code. Both
' work through the shared Module1 variables Sql, Conexao and cmd. Afterwards both close this form,
' show Documento and call CarregaGrid, which refills the shared DataSet ds and rebinds and styles
' Documento.DataGridView1.
Imports TiposDespesa.Model
Imports System.Data.OleDb
Public Class CadastrodeDocumento

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click

        ' Trim makes a code made only of spaces count as empty.
        If (Trim(txtcodigo.Text) = "") Then
            MsgBox("Informe código da despesa (Máximo 2 caracteres.)", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' The limit applies after trimming, so " AB " passes as two characters while "ABC" is
        ' rejected.
        If txtcodigo.Text.Trim.Length > 2 Then
            MsgBox("Tamanho máximo permitido 2 caracteres.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls below
        ' must follow the column order Código, Descrição.
        Sql = "INSERT INTO [Tipo de Documento](Código , Descrição )"

        Sql = Sql & " values (?, ?)"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@Código", Mid(txtcodigo.Text.Trim, 1, 2))
        cmd.Parameters.AddWithValue("@Descrição", txtdescricao.Text)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtcodigo.Text = ""
            txtdescricao.Text = ""
            txtcodigo.Focus()
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela Tipo de Documento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' These steps run after success and failure alike: this form closes, and the list form is
        ' brought back with its grid reloaded.
        Me.Close()
        Documento.Show()
        Documento.DataGridView1.Focus()
        CarregaGrid()
    End Sub
    ''' <summary>
    ''' Fill opens and closes the still-closed connection itself. The table name "[Tipo de
    ''' Documento]", brackets included, is the key that the DataSource lookup below must repeat
    ''' exactly.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código, Descrição from [Tipo de Documento] "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "[Tipo de Documento]")
        Dim CustomDataGrid As DataGridViewRow = Documento.DataGridView1.RowTemplate
        CustomDataGrid.Height = 20
        CustomDataGrid.MinimumHeight = 20
        Documento.DataGridView1.DataSource = ds.Tables("[Tipo de Documento]")
        Documento.DataGridView1.GridColor = Color.Red
        Documento.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        Documento.DataGridView1.BackgroundColor = Color.LightGray
        Documento.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        Documento.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Documento.DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Documento.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Documento.DataGridView1.AllowUserToResizeColumns = False
        Documento.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Documento.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        'Adicionando Largura as Colunas do Grid
        Documento.DataGridView1.Columns(0).Width = 40
        ' Column indexes follow the SELECT order, so 0 is Código at 40 wide and 1 is Descrição at
        ' 332 wide.
        Documento.DataGridView1.Columns(1).Width = 332
        Conexao = Nothing
        'Alinha as Colunas
        With Documento.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With Documento.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click

        ' Only the description is required here. If no row has the typed code, ExecuteNonQuery
        ' changes zero rows without throwing, and the success message still appears.
        If (Trim(txtdescricao.Text) = "") Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        ' Parameter order is Descrição then Código, matching the two ? marks in SET and WHERE.
        Sql = "update [Tipo de Documento] set Descrição = ? where Código = ?"

        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@Descrição", txtdescricao.Text)
        ' The code goes in as typed, without the trim used on insert, so leading or trailing
        ' spaces take part in the match.
        cmd.Parameters.AddWithValue("@Código", txtcodigo.Text)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            txtdescricao.Text = ""
            txtcodigo.Text = ""
            txtdescricao.Focus()
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Centro de Custo: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
        Me.Close()
        Documento.Show()
        Documento.DataGridView1.Focus()
        CarregaGrid()
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select

    End Sub

    Private Sub CadastrodeDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mAtiva As Boolean
        mAtiva = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1
        ' The returned list includes this process, so an upper bound above 0 means two or more
        ' instances are running. With two, the bounds are 0 to 1 and End runs.
        mAtiva = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
        If mAtiva Then End

    End Sub
End Class
