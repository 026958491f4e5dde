' Keeps the list of payment-method descriptions in the FormaPagto table through a grid and a
' single text box. On load, and again after every save or delete, the grid is rebuilt from the
' table. Double-clicking a row copies its description into the text box and remembers it in
' DescriçãoSelecionada. The save button then renames that row, otherwise it inserts a new one. All
' handlers share the Conexao, Sql and cmd variables.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb

Public Class FrmFormaPagto

    ''' <summary>
    ''' Description of the row loaded by double-click, or empty when none is chosen; save uses it as
    ''' the WHERE key so a row can be renamed, and Limpar clears it.
    ''' </summary>
    Private DescriçãoSelecionada As String = ""

    Private Sub CentroCusto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call VisualizarCentros()

    End Sub
    ''' <summary>
    ''' Rebinds the grid to a freshly filled DataSet; the alias Descrição is the column name the
    ''' delete and double-click handlers read via Cells("descrição").
    ''' </summary>
    Sub VisualizarCentros()

        DataGridView1.DataSource = Nothing

        MySql = " select DescriçãoPagto as Descrição  From FormaPagto order by DescriçãoPagto "

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        ' Fill opens and closes the connection itself, which is why no Open call precedes it.
        da.Fill(ds, "FormaPagto")

        DataGridView1.DataSource = ds.Tables("FormaPagto")

        Dim rowTemplate As DataGridViewRow = DataGridView1.RowTemplate
        rowTemplate.Height = 20 'really sets height for all rows
        rowTemplate.MinimumHeight = 20

        DataGridView1.GridColor = Color.Red 'the grid will be a bit more visible as well
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column 0 is the only column the query returns.
        DataGridView1.Columns(0).Width = 150


        Conexao = Nothing
        Cursor = Cursors.Default


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim valores As New List(Of String)

        ' A row chosen by double-click, or an existing description, takes the update path; anything else is inserted as a new row.
        If DescriçãoSelecionada <> "" OrElse VerificarSeExisteRegistro("FormaPagto", "DescriçãoPagto", TxtDescrição.Text) = True Then

            Sql = "Update FormaPagto set DescriçãoPagto=?"
            Sql = Sql + " where DescriçãoPagto =?"
            valores.Add(TxtDescrição.Text)
            ' Example: double-click "Boleto", type "Boleto Bancário", and the parameters become
            ' "Boleto Bancário" then "Boleto", renaming that row; with no selection the typed text
            ' is both value and key.
            valores.Add(If(DescriçãoSelecionada <> "", DescriçãoSelecionada, TxtDescrição.Text))

        Else

            ' New code is the last code plus one, e.g. 7 gives 8; if the converted result is an
            ' empty string, Val yields 0 and the code becomes 1.
            ws_opção = Val(Convert.ToString(VerificarUltimoRegistro("códigoPagto", "FormaPagto"))) + 1

            Sql = "insert into FormaPagto(códigoPagto,DescriçãoPagto,valor,cupom,Tipo,InsereRecebimento,ReceberPago,Documento) "
            ' Only code and description are parameters; the description is bound twice, filling
            ' both DescriçãoPagto and Documento, and the other columns get fixed literals.
            Sql = Sql + " values(?,?,'0',' ',' ','0','0',?)"
            valores.Add(ws_opção)
            valores.Add(Trim(TxtDescrição.Text))
            valores.Add(Trim(TxtDescrição.Text))

        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        ' OleDb binds parameters by position, so the order of valores must match the order of the
        ' ? marks.
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Dim appException As Exception
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Operação Concluída.", MsgBoxStyle.Information, "Fabrikam")
        Catch appException
            MsgBox("Erro: " & appException.Message.ToString, MsgBoxStyle.Critical, "Fabrikam")
        Finally
            Conexao.Close()
        End Try

        ' The form is cleared and the grid reloaded whether the command succeeded or failed.
        Call Limpar()

        Call VisualizarCentros()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Without a current row there is no description to delete.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub

        Sql = "delete * from formapagto where DescriçãoPagto =?"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        ' Every row whose description equals the trimmed grid value is deleted, not only one.
        cmd.Parameters.AddWithValue("?", Trim(DataGridView1.CurrentRow.Cells("descrição").Value))
        Dim appException As Exception
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Excluido.", MsgBoxStyle.Information, "Fabrikam")
        Catch appException
            MsgBox("Erro ao Excluir : " & appException.Message.ToString, MsgBoxStyle.Critical, "Fabrikam")
        Finally
            Conexao.Close()
        End Try

        Call Limpar()
        Call VisualizarCentros()

    End Sub

    Private Sub Limpar()

        Me.TxtDescrição.Text = ""
        DescriçãoSelecionada = ""
        Me.TxtDescrição.Focus()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick


        Call Limpar()

        ' A nonzero row count converts to True; CurrentRow is then the row just double-clicked.
        If Me.DataGridView1.Rows.Count Then
            TxtDescrição.Text = Trim(Me.DataGridView1.CurrentRow.Cells("descrição").Value)
            DescriçãoSelecionada = TxtDescrição.Text

        End If

    End Sub


End Class
