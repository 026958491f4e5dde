''' <summary>
''' Maintains the condições table of payment terms, each a description with twelve prazo values.
''' VisualizarCentros loads the table into the grid, and a double-click on a row copies it into the
''' text boxes. Button1 then saves the boxes: it updates the row if the description already exists
''' and inserts a new one otherwise. Button3 deletes the row selected in the grid. Each write opens
''' its own OleDb connection, runs one SQL statement built as text in the shared Sql variable, shows
''' the result in a message box, and then calls Limpar and VisualizarCentros so the form and grid
''' reflect the table again.
''' </summary>
Public Class FrmCondições
    Private Sub CentroCusto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is filled as soon as the form loads, so double-click and delete have rows to
        ' work on.
        VisualizarCentros()

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from a fresh DataSet on every call. The DataSource is cleared first so the
    ''' old table is detached before the new one is bound. Fill opens and closes the connection
    ''' itself, so nothing here calls Open.
    ''' </summary>
    Public Sub VisualizarCentros() 'visualizar o GRID
        DataGridView1.DataSource = Nothing
        MySql = " select Descrição,Prazo1,Prazo2,Prazo3,Prazo4,Prazo5,Prazo6,Prazo7,Prazo8,Prazo9,Prazo10,Prazo11,Prazo12  From  condições order by descrição "

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "condições")
        DataGridView1.DataSource = ds.Tables("condições")
        With (DataGridView1.RowTemplate)
            .Height = 20
            .MinimumHeight = 20
        End With

        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect  'marcar a linha inteira
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indexes follow the order of the SELECT list: 0 is Descrição at 150 pixels and 1
        ' to 6 are Prazo1 to Prazo6 at 50 each. Prazo7 to Prazo12 keep the grid's default width.
        DataGridView1.Columns(0).Width = 150
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(3).Width = 50
        DataGridView1.Columns(4).Width = 50
        DataGridView1.Columns(5).Width = 50
        DataGridView1.Columns(6).Width = 50
        ' Fill has already closed the connection, so this only drops the reference.
        Conexao = Nothing
        Cursor = Cursors.Default
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()


    End Sub

    ''' <summary>
    ''' Doubles every single quote so a value stays inside its quoted SQL literal; for example
    ''' D'Ávila becomes D''Ávila. Every text value concatenated into Sql passes through here.
    ''' </summary>
    Private Function SqlTexto(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The description is the key. If it already exists, only the twelve prazo columns are
        ' rewritten and the description itself is left unchanged.
        If VerificarSeExisteRegistro("condições", "descrição", TxtDescrição.Text) = True Then
            'se existir o registro então faz a alteração
            Sql = "Update condições set "
            Sql = Sql & " prazo1='" & SqlTexto(TxtPrazo1.Text) & "',"
            Sql = Sql & "prazo2='" & SqlTexto(TxtPrazo2.Text) & "',"
            Sql = Sql & "prazo3='" & SqlTexto(TxtPrazo3.Text) & "',"
            Sql = Sql & "prazo4='" & SqlTexto(TxtPrazo4.Text) & "',"
            Sql = Sql & "prazo5='" & SqlTexto(TxtPrazo5.Text) & "',"
            Sql = Sql & "prazo6='" & SqlTexto(TxtPrazo6.Text) & "',"
            Sql = Sql & "prazo7='" & SqlTexto(TxtPrazo7.Text) & "',"
            Sql = Sql & "prazo8='" & SqlTexto(TxtPrazo8.Text) & "',"
            Sql = Sql & "prazo9='" & SqlTexto(TxtPrazo9.Text) & "',"
            Sql = Sql & "prazo10='" & SqlTexto(TxtPrazo10.Text) & "',"
            Sql = Sql & "prazo11='" & SqlTexto(TxtPrazo11.Text) & "',"
            Sql = Sql & "prazo12='" & SqlTexto(TxtPrazo12.Text) & "'"
            ' Every row whose descrição equals the typed text receives the new prazo values.
            Sql = Sql & " where descrição ='" & SqlTexto(TxtDescrição.Text) & "'"
        Else
            'então faz a inclusão
            ws_opção = Val(Convert.ToString(VerificarUltimoRegistro("código", "condições"))) + 1
            ' ws_opção is one more than the value VerificarUltimoRegistro returns for código. Val
            ' turns an empty result into 0, so the first code is 1. When the setting read through
            ' Fu_le_Meuini is S after trimming and uppercasing, that code is written explicitly;
            ' otherwise código is left out of the column list.
            If Fu_le_Meuini("CondicoesPagamento", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
                Sql = "insert into condições(código,descrição,prazo1,prazo2,prazo3,prazo4,prazo5,prazo6,prazo7,prazo8,prazo9,prazo10,prazo11,prazo12) "
                ' ws_opção is written inside quotes like the other values; if the last code was 7,
                ' the statement begins values('8','…
                Sql = Sql & " values('" & ws_opção & "','" & SqlTexto(Trim(TxtDescrição.Text)) & "','"
                Sql = Sql & SqlTexto(TxtPrazo1.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo2.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo3.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo4.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo5.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo6.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo7.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo8.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo9.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo10.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo11.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo12.Text) & "')"
            Else
                ' In this branch the insert omits código, so whatever the table supplies for that
                ' column is used.
                Sql = "insert into condições(descrição,prazo1,prazo2,prazo3,prazo4,prazo5,prazo6,prazo7,prazo8,prazo9,prazo10,prazo11,prazo12) "
                Sql = Sql & " values('" & SqlTexto(Trim(TxtDescrição.Text)) & "','"
                Sql = Sql & SqlTexto(TxtPrazo1.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo2.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo3.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo4.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo5.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo6.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo7.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo8.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo9.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo10.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo11.Text) & "','"
                Sql = Sql & SqlTexto(TxtPrazo12.Text) & "')"
            End If

        End If

        ' Only ExecuteNonQuery is inside the Try, and Finally closes the connection whether the
        ' statement succeeds or raises an error.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Operação Concluída.", vbInformation, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro: " + ex.Message.ToString, vbCritical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        ' Runs after both success and failure, so the text boxes are cleared even when the save
        ' reported an error.
        Limpar()
        VisualizarCentros()

    End Sub

    ''' <summary>
    ''' Deletes by the description of the grid's current row, not by the text box, and removes every
    ''' row with that description. The guard covers an empty grid or no current row.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Sql = "delete * from condições where descrição ='" & SqlTexto(Trim(DataGridView1.CurrentRow.Cells("descrição").Value)) & "'"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Excluido.", vbInformation, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir : " + ex.Message.ToString, vbCritical, "Garmevio")
        Finally
            Conexao.Close()
        End Try

        Limpar()
        VisualizarCentros()

    End Sub

    ''' <summary>
    ''' Empties the description box and all twelve prazo boxes, then returns focus to the
    ''' description box for the next entry.
    ''' </summary>
    Private Sub Limpar()
        TxtDescrição.Text = ""
        TxtPrazo1.Text = ""
        TxtPrazo2.Text = ""
        TxtPrazo3.Text = ""
        TxtPrazo4.Text = ""
        TxtPrazo5.Text = ""
        TxtPrazo6.Text = ""
        TxtPrazo7.Text = ""
        TxtPrazo8.Text = ""
        TxtPrazo9.Text = ""
        TxtPrazo10.Text = ""
        TxtPrazo11.Text = ""
        TxtPrazo12.Text = ""
        TxtDescrição.Focus()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Limpar runs first so a prazo box whose cell is DBNull stays empty instead of keeping the
    ''' previous row's value. Only the prazo cells are checked for DBNull; the description cell is
    ''' trimmed and copied directly.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Limpar()
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        TxtDescrição.Text = Trim((DataGridView1.CurrentRow.Cells("descrição").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo1").Value) = False Then TxtPrazo1.Text = Trim((DataGridView1.CurrentRow.Cells("prazo1").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo2").Value) = False Then TxtPrazo2.Text = Trim((DataGridView1.CurrentRow.Cells("prazo2").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo3").Value) = False Then TxtPrazo3.Text = Trim((DataGridView1.CurrentRow.Cells("prazo3").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo4").Value) = False Then TxtPrazo4.Text = Trim((DataGridView1.CurrentRow.Cells("prazo4").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo5").Value) = False Then TxtPrazo5.Text = Trim((DataGridView1.CurrentRow.Cells("prazo5").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo6").Value) = False Then TxtPrazo6.Text = Trim((DataGridView1.CurrentRow.Cells("prazo6").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo7").Value) = False Then TxtPrazo7.Text = Trim((DataGridView1.CurrentRow.Cells("prazo7").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo8").Value) = False Then TxtPrazo8.Text = Trim((DataGridView1.CurrentRow.Cells("prazo8").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo9").Value) = False Then TxtPrazo9.Text = Trim((DataGridView1.CurrentRow.Cells("prazo9").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo10").Value) = False Then TxtPrazo10.Text = Trim((DataGridView1.CurrentRow.Cells("prazo10").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo11").Value) = False Then TxtPrazo11.Text = Trim((DataGridView1.CurrentRow.Cells("prazo11").Value))
        If IsDBNull(DataGridView1.CurrentRow.Cells("prazo12").Value) = False Then TxtPrazo12.Text = Trim((DataGridView1.CurrentRow.Cells("prazo12").Value))
    End Sub
End Class
