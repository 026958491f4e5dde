' Keeps per-product service prices in a table and shows them in a grid next to each product's
' description. Each service row has three prices. MostraGrid is the shared refresh: loading,
' filtering, sorting, saving, inserting and deleting all call it afterward, and Button5 builds the
' same query to write a PDF report. Service choices come from tiposervicos. Double-clicking a row
' copies it into the edit boxes and stores its index in linha, which is used to reselect that row
' after each refresh. The methods share and reassign module-level Conexao, cmd, MyDR, MySql, da
' and ds instead of keeping their own.
Imports System.Data.OleDb
Imports System.io
Imports Root.Reports
Imports BarcodeLib
Public Class FrmServiços
    ''' <summary>
    ''' SQL fragment appended after the WHERE join condition; it is rebuilt from empty on every
    ''' query and holds only "?" placeholders, while the matching values travel separately in a
    ''' list.
    ''' </summary>
    Dim Filtro As String
    ''' <summary>
    ''' Index of the grid row last double-clicked. After an update or delete, the grid reloads and
    ''' the row at this index is reselected. If sorting or deleting shifted the rows, that can be a
    ''' different record.
    ''' </summary>
    Public linha As Integer
    ''' <summary>
    ''' Report path without extension; Button5 appends ".pdf" both when saving and when opening the
    ''' file.
    ''' </summary>
    Public Arquivo As String
    ''' <summary>
    ''' Loads the company record into empresa, which supplies the name, address and e-mail printed
    ''' in the PDF header.
    ''' </summary>
    Dim oEmpresas As New BLL.Empresa
    Dim empresa As New Model.Empresa

    Public Sub New()
        InitializeComponent()
        ' Load and Button7 are wired here rather than with Handles clauses; adding a Handles
        ' clause as well would make the handler run twice.
        AddHandler Me.Load, AddressOf Serviços_Load
        AddHandler Button7.Click, AddressOf Button7_Click
    End Sub

    ''' <summary>
    ''' The registered services (FrmTiposServiços) are the choices for a new one; the grid starts
    ''' with the product in TxtCodpro.
    ''' </summary>
    Private Sub Serviços_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears first so the combo holds only the rows read from tiposervicos, with no
        ' duplicates.
        ComboBoxServiços.Items.Clear()
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("select servico from tiposervicos order by servico", Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so MyDR.Close below also closes
            ' Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR.Read
                ComboBoxServiços.Items.Add(MyDR("servico"))
            End While
            MyDR.Close()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
        ' Fills the grid after the combo, so a product code already placed in TxtCodpro limits the
        ' first listing.
        MostraGrid()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database using TxtCodpro, the two filter boxes and the sort
    ''' combo, then applies fixed styling and the record count.
    ''' </summary>
    Public Sub MostraGrid()
        Dim valoresFiltro As New List(Of String)
        Filtro = ""
        ' OleDb binds "?" parameters by position, so values are added to valoresFiltro in the same
        ' order their placeholders join Filtro: product first, then service.
        If Trim(TxtFiltroProduto.Text) <> "" Then
            Filtro = " and  estoque_descrição like ? "
            ' Wildcards on both sides make this a contains match; for example, "ABC" becomes
            ' "%ABC%".
            valoresFiltro.Add("%" & Trim(TxtFiltroProduto.Text) & "%")
        End If
        If Trim(TxtFiltroServiço.Text) <> "" Then
            Filtro = Filtro & "  and servico like ? "
            valoresFiltro.Add("%" & Trim(TxtFiltroServiço.Text) & "%")
        End If
        ' Only these three exact texts add an ORDER BY; any other text leaves the database's
        ' default order.
        Select Case ComboClassificar.Text
            Case "Produto" : Filtro = Filtro & " order by codpro "
            Case "Descrição do Produto" : Filtro = Filtro & " order by estoque_descrição "
            Case "Serviço" : Filtro = Filtro & " order by Servico "
        End Select
        Cursor = Cursors.WaitCursor
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        If Trim(TxtCodpro.Text) = "" Then
            ' The price columns take their aliases from Label2, Label3 and Label4, so the grid
            ' headers match the labels. format(...,'0.00') returns text, so prices always show two
            ' decimals.
            MySql = "select  codpro as Código, estoque_descrição as Produto,Servico as Serviço,format(valor1,'0.00') as [" & Label2.Text & "],format(valor2,'0.00') as [" & Label3.Text & "],format(valor3,'0.00') as [" & Label4.Text & "],UltimaAlteração  from servicos,produtos where estoque_codigo=codpro " & Filtro
        Else
            ' The codpro "?" comes before Filtro's placeholders, which is why its parameter has to
            ' be added before the filter values.
            MySql = "select  codpro as Código, estoque_descrição as Produto,Servico as Serviço,format(valor1,'0.00') as [" & Label2.Text & "],format(valor2,'0.00') as [" & Label3.Text & "],format(valor3,'0.00') as [" & Label4.Text & "],UltimaAlteração  from servicos,produtos where estoque_codigo=codpro and codpro=?" & Filtro
        End If
        da = New OleDbDataAdapter(MySql, Conexao)
        ' With TxtCodpro "12" and product filter "ABC", the parameters are "12" and then "%ABC%",
        ' in that order.
        If Trim(TxtCodpro.Text) <> "" Then da.SelectCommand.Parameters.AddWithValue("codpro", Trim(TxtCodpro.Text))
        For Each valor As String In valoresFiltro
            da.SelectCommand.Parameters.AddWithValue("filtro", valor)
        Next
        ds = New DataSet
        da.Fill(ds, "Servicos")
        ' The widths and alignments below address columns by index, so they depend on the SELECT
        ' column order: code, product, service, the three prices, then UltimaAlteração.
        DataGridView1.DataSource = ds.Tables("Servicos")
        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        With DataGridView1
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .ForeColor = Color.Black
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .Columns(0).Width = 60   'codigo
            .Columns(1).Width = 430
            .Columns(2).Width = 430
            .Columns(3).Width = 80
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).Width = 80
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).Width = 80
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        ' The count reflects the rows of the result that was just bound.
        Label10.Text = DataGridView1.RowCount & " Registros."
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        Cursor = Cursors.Default
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    ''' <summary>
    ''' Copies the clicked row into the edit boxes. The prices are already formatted text from the
    ''' query, and linha keeps the row index for reselection after a save.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        TxtPreço1.Text = DataGridView1.CurrentRow.Cells(3).Value.ToString
        TxtPreço2.Text = DataGridView1.CurrentRow.Cells(4).Value.ToString
        TxtPreço3.Text = DataGridView1.CurrentRow.Cells(5).Value.ToString
        TxtProduto.Text = Trim(DataGridView1.CurrentRow.Cells(1).Value.ToString)
        TxtServiço.Text = Trim(DataGridView1.CurrentRow.Cells(2).Value.ToString)
        linha = DataGridView1.CurrentRow.Index
        TxtPreço1.Focus()

    End Sub

    ''' <summary>
    ''' Saves prices. If a service is picked in the combo and the user confirms, the new row is
    ''' inserted instead. Otherwise the three typed prices are written to every selected grid row.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TxtPreço1.Text) = "" Or Trim(TxtPreço2.Text) = "" Or Trim(TxtPreço3.Text) = "" Then
            MsgBox("Favor Informar Preços do Serviço.", MsgBoxStyle.Critical)
            TxtPreço1.Focus()
            Exit Sub
        End If
        ' A non-empty combo offers an insert first. Answering No falls through to the ordinary
        ' update of the selected rows.
        If Trim(ComboBoxServiços.Text) <> "" Then
            If MsgBox("Deseja Incluir Novo Serviço Para Este Produto?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                IncluirNovoServiço()
                Exit Sub
            End If
        End If
        ' Checking "alter all" waives the service description, because the update takes codpro and
        ' servico from each row's own cells, never from TxtServiço.
        If Trim(TxtServiço.Text) = "" And CheckAlterarTodos.Checked = False Then
            MsgBox("Favor Informar Descrição do Serviço.", MsgBoxStyle.Critical)
            TxtServiço.Focus()
            Exit Sub
        End If


        For Each dataRow As DataGridViewRow In DataGridView1.Rows
            If dataRow.Selected = True Then
                ' Rows without a product code are skipped, so only real records are updated.
                If Trim(dataRow.Cells(0).Value) <> "" Then
                    Conexao = New OleDbConnection(ConnectionString)
                    ' Placeholder order is prices 1–3, date, codpro, servico, and the parameters
                    ' below are added in exactly that order.
                    MySql = " update servicos set valor1=?,valor2=?,valor3=?,UltimaAlteração=? where  codpro=? and servico =?"
                    cmd = New OleDbCommand(MySql, Conexao)
                    Try
                        Conexao = New OleDbConnection(ConnectionString)
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("valor1", TxtPreço1.Text)
                        cmd.Parameters.AddWithValue("valor2", TxtPreço2.Text)
                        cmd.Parameters.AddWithValue("valor3", TxtPreço3.Text)
                        ' Parameter names differ from the column names here, which has no effect
                        ' because OleDb binds by position. The date is sent as short-date text.
                        cmd.Parameters.AddWithValue("UltimaAlteracao", Today.ToShortDateString)
                        cmd.Parameters.AddWithValue("codpro", Trim(dataRow.Cells(0).Value))
                        cmd.Parameters.AddWithValue("servico", Trim(dataRow.Cells(2).Value))
                        cmd.Connection.Open()
                        ' Each row has its own connection and Try block, so one failed row shows a
                        ' message and the loop continues with the next.
                        cmd.ExecuteNonQuery()
                    Catch Di As Exception
                        MsgBox("Erro Durante Atualização dos Serviços. " & Err.Description, MsgBoxStyle.Critical)
                    Finally
                        If Conexao.State = ConnectionState.Open Then Conexao.Close()
                    End Try
                End If
            End If
        Next
        ' Refreshes, then reselects linha only if it is still inside the reloaded grid.
        MostraGrid()
        DataGridView1.ClearSelection()
        If linha < DataGridView1.Rows.Count Then
            DataGridView1.Rows(linha).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(linha).Cells(0)
        End If

    End Sub


    Private Sub TxtPreço1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPreço1.KeyPress
        ' Enter (character 13) reformats the price to two decimals and moves focus on, for example
        ' "3.5" to "3.50" where the point is the decimal separator. The text must be numeric,
        ' because FormatNumber raises an exception otherwise.
        If e.KeyChar = Convert.ToChar(13) Then
            ' Marking the key handled stops the TextBox from processing Enter itself before the
            ' simulated Tab moves focus.
            e.Handled = True
            TxtPreço1.Text = FormatNumber(TxtPreço1.Text, 2)
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPreço1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPreço1.TextChanged
    End Sub

    ''' <summary>
    ''' Same Enter handling as the first price box, for the second price.
    ''' </summary>
    Private Sub TxtPreço2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPreço2.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            TxtPreço2.Text = FormatNumber(TxtPreço2.Text, 2)
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPreço2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPreço2.TextChanged

    End Sub

    ''' <summary>
    ''' Same Enter handling for the third price; the Tab it sends moves focus to the next control in
    ''' tab order.
    ''' </summary>
    Private Sub TxtPreço3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPreço3.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            TxtPreço3.Text = FormatNumber(TxtPreço3.Text, 2)
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPreço3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPreço3.TextChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        MostraGrid()
    End Sub

    ''' <summary>
    ''' Resets the filters, edit boxes and combo, but not TxtCodpro, so the refreshed grid is still
    ''' limited to the current product.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TxtFiltroProduto.Text = ""
        TxtFiltroServiço.Text = ""
        TxtServiço.Text = ""
        ComboBoxServiços.SelectedIndex = -1
        TxtPreço1.Text = ""
        TxtPreço2.Text = ""
        TxtPreço3.Text = ""
        MostraGrid()

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAlterarTodos.CheckedChanged
        ' Selecting every row makes the next Button1 update apply the typed prices to all rows
        ' currently listed.
        If CheckAlterarTodos.Checked = True Then
            DataGridView1.SelectAll()
        Else
            DataGridView1.ClearSelection()
        End If
    End Sub

    Private Sub TxtFiltroProduto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFiltroProduto.KeyPress
        ' Enter runs the search through Button3 and moves on to the service filter, so both
        ' filters can be typed in sequence.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            Button3.PerformClick()
            TxtFiltroServiço.Focus()
        End If
    End Sub

    Private Sub TxtFiltroProduto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFiltroProduto.TextChanged

    End Sub

    Private Sub TxtFiltroServiço_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFiltroServiço.KeyPress
        ' After the second filter, focus goes to the grid so the result can be browsed with the
        ' keyboard.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            Button3.PerformClick()
            DataGridView1.Focus()
        End If
    End Sub

    Private Sub TxtFiltroServiço_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFiltroServiço.TextChanged

    End Sub

    Private Sub ComboClassificar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboClassificar.SelectedIndexChanged
        MostraGrid()
    End Sub

    Private Sub ComboBoxServiços_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxServiços.KeyPress
    End Sub

    ''' <summary>
    ''' Choosing a service leads straight to price entry, the next step before saving the new row.
    ''' </summary>
    Private Sub ComboBoxServiços_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxServiços.SelectedIndexChanged
        TxtPreço1.Focus()
    End Sub
    ''' <summary>
    ''' Inserts the combo's service for the product in TxtCodpro. It first validates the prices, the
    ''' service and the product, then stops if the same (codpro, servico) pair already exists.
    ''' </summary>
    Sub IncluirNovoServiço()
        If Trim(TxtPreço1.Text) = "" Or Trim(TxtPreço2.Text) = "" Or Trim(TxtPreço3.Text) = "" Then
            MsgBox("Favor Informar Preços do Serviço.", MsgBoxStyle.Critical)
            TxtPreço1.Focus()
            Exit Sub
        End If
        If Trim(ComboBoxServiços.Text) = "" Then
            MsgBox("Favor Selecionar Serviço Para Este Produto.", MsgBoxStyle.Critical)
            ComboBoxServiços.Focus()
            Exit Sub
        End If
        If Trim(TxtCodpro.Text) = "" Then
            MsgBox("Favor Selecionar Produto.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'verifica se ja nao esta cadastrado 
        Conexao = New OleDbConnection(ConnectionString)
        ' The duplicate check matches both product code and service name, so the same service may
        ' exist for other products.
        MySql = " select * from servicos where codpro=? and servico =?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("codpro", Trim(TxtCodpro.Text))
        cmd.Parameters.AddWithValue("servico", Trim(ComboBoxServiços.Text))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Exit Sub inside the Try still runs the Finally block, so the connection is closed on
            ' this path too.
            If MyDR.Read = True Then
                MsgBox("Atenção! Este Serviço Já Existe Para Este Produto.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            ' A failed lookup stops the insert, so no row is written when it is unknown whether a
            ' duplicate exists.
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' obs is always stored as a single space; the other six values come from parameters in
        ' column order.
        MySql = " INSERT INTO servicos(codpro,Servico,Valor1,Valor2,Valor3,obs,ultimaAlteração) "
        MySql = MySql & " VALUES(?,?,?,?,?,' ',?)"

        cmd = New OleDbCommand(MySql, Conexao)
        Try
            ' The connection opened above is closed and replaced here, so only the new Conexao and
            ' cmd are used for the insert.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("codpro", TxtCodpro.Text)
            cmd.Parameters.AddWithValue("servico", Trim(ComboBoxServiços.Text))
            cmd.Parameters.AddWithValue("valor1", TxtPreço1.Text)
            cmd.Parameters.AddWithValue("valor2", TxtPreço2.Text)
            cmd.Parameters.AddWithValue("valor3", TxtPreço3.Text)
            ' The last-change date is stored as short-date text, the same as in the update path.
            cmd.Parameters.AddWithValue("ultimaAlteracao", Today.ToShortDateString)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch Di As Exception
            MsgBox("Erro Durante Atualização dos Serviços. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        ' Clearing the combo makes the next Button1 click go to the update path instead of
        ' offering another insert.
        ComboBoxServiços.SelectedIndex = -1
        MostraGrid()

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Opens the service-type form as a modal dialog; this form waits until it closes.
        FrmTiposServiços.ShowDialog()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub CheckExibir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckExibir.CheckedChanged
        ' Checked lists every product's services by clearing TxtCodpro. Unchecked takes the code
        ' again from CatalogoProdutos' txtCodigo and limits the grid to that product.
        If CheckExibir.Checked = True Then
            TxtCodpro.Text = ""
            MostraGrid()
        Else
            TxtCodpro.Text = Trim(CatalogoProdutos.txtCodigo.Text)
            MostraGrid()

        End If
    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown


        ' Delete removes only the first entry of SelectedRows, even when several rows are
        ' selected, after confirmation.
        If e.KeyCode = Keys.Delete Then

            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' The "serviço" cell is looked up by the column name that the MostraGrid alias
            ' produces; renaming that alias would break this lookup.
            If MsgBox("Excluir serviço? " & DataGridView1.SelectedRows.Item(0).Cells("serviço").Value, MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            ' Access/Jet SQL accepts "delete *", while SQL Server does not, so the statement
            ' depends on TipoBcoDados.
            If TipoBcoDados = "SQL" Then
                MySql = " delete  from servicos where codpro=? and servico =?"
            Else
                MySql = " delete * from servicos where codpro=? and servico =?"
            End If
            Try
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                ' The product code and the service name both come from the first selected row.
                cmd.Parameters.AddWithValue("codpro", Trim(Convert.ToString(DataGridView1.SelectedRows.Item(0).Cells(0).Value)))
                cmd.Parameters.AddWithValue("servico", Convert.ToString(DataGridView1.SelectedRows.Item(0).Cells("serviço").Value))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                ' A log line is written only after the delete succeeds. The user name is padded to
                ' 20 characters: "Ana" gets 17 spaces, and Math.Max stops a name longer than 20
                ' from giving Space a negative count.
                MeuLog.log(String.Format("{0}", Now & " - Serviço excluído - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Produto. " & Me.TxtCodpro.Text & " - Serviço: " & DataGridView1.SelectedRows.Item(0).Cells("serviço").Value & " " & MySql), App_Path() & "LOGWALLEG.dat")
                Conexao.Close()
            Catch da As Exception
                MsgBox("Erro ao excluir serviços. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

            ' Refreshes and reselects linha, the index from the last double-click, if it is still
            ' within the grid.
            MostraGrid()
            DataGridView1.ClearSelection()
            If linha < DataGridView1.Rows.Count Then
                DataGridView1.Rows(linha).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(linha).Cells(0)
            End If
        End If

    End Sub

    Private Sub TxtServiço_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtServiço.TextChanged

    End Sub

    Private Sub TxtServiço_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtServiço.KeyDown


    End Sub

    Private Sub TxtServiço_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtServiço.KeyPress

    End Sub

    ''' <summary>
    ''' Writes the filtered list to a PDF. It builds the same query and parameters as MostraGrid
    ''' (without UltimaAlteração), reads rows with a DataReader, and places them on pages by a
    ''' vertical position G in millimetres.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim valoresFiltro As New List(Of String)
        Filtro = ""
        If Trim(TxtFiltroProduto.Text) <> "" Then
            Filtro = " and  estoque_descrição like ? "
            valoresFiltro.Add("%" & Trim(TxtFiltroProduto.Text) & "%")
        End If
        If Trim(TxtFiltroServiço.Text) <> "" Then
            Filtro = Filtro & "  and servico like ? "
            valoresFiltro.Add("%" & Trim(TxtFiltroServiço.Text) & "%")
        End If
        ' Sorting follows the same combo as the grid, so the PDF order matches what the user sees.
        Select Case ComboClassificar.Text
            Case "Produto" : Filtro = Filtro & " order by codpro "
            Case "Descrição do Produto" : Filtro = Filtro & " order by estoque_descrição "
            Case "Serviço" : Filtro = Filtro & " order by Servico "
        End Select

        If Trim(TxtCodpro.Text) = "" Then
            MySql = "select  codpro as Código, estoque_descrição as Produto,Servico as Serviço,format(valor1,'0.00') as [" & Label2.Text & "],format(valor2,'0.00') as [" & Label3.Text & "],format(valor3,'0.00') as [" & Label4.Text & "]  from servicos,produtos where estoque_codigo=codpro " & Filtro
        Else
            MySql = "select  codpro as Código, estoque_descrição as Produto,Servico as Serviço,format(valor1,'0.00') as [" & Label2.Text & "],format(valor2,'0.00') as [" & Label3.Text & "],format(valor3,'0.00') as [" & Label4.Text & "]  from servicos,produtos where estoque_codigo=codpro and codpro=?" & Filtro
        End If

        Dim Conn As New OleDb.OleDbConnection()
        Dim Comando As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader

        Conn.ConnectionString = ConnectionString
        Comando = Conn.CreateCommand

        Conn.Open()
        Comando.CommandText = MySql
        ' As in MostraGrid, codpro is added before the filter values to match the order of the "?"
        ' placeholders.
        If Trim(TxtCodpro.Text) <> "" Then Comando.Parameters.AddWithValue("codpro", Trim(TxtCodpro.Text))
        For Each valor As String In valoresFiltro
            Comando.Parameters.AddWithValue("filtro", valor)
        Next

        Reader = Comando.ExecuteReader()
        ' The header comes from the company selected by CódigoDaEmpresa, and is read before any
        ' drawing starts.
        empresa = oEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        Cursor = Cursors.WaitCursor
        ' Instantiate Root Reports and associate it with a PDF formatter
        Dim rpt As New Root.Reports.Report(New Root.Reports.PdfFormatter)

        ' Create a new Page in Root Reports
        Dim pg As New Root.Reports.Page(rpt)

        ' Instantiate font definitions
        Dim fdef As New Root.Reports.FontDef(rpt, "Arial")
        Dim fdef_ct As New Root.Reports.FontDef(rpt, CType(3, Root.Reports.FontDef.StandardFont))

        ' Instantiate some font properties
        Dim fprop10 As New Root.Reports.FontPropMM(fdef, 2)
        Dim fprop14b As New Root.Reports.FontPropMM(fdef, 4)
        fprop14b.bBold = True
        Dim fprop14bu As New Root.Reports.FontPropMM(fdef, 2)
        fprop14bu.bBold = True
        ' Instantiate some pens
        Dim pp As New Root.Reports.PenPropMM(rpt, 0.2, Color.Black)
        Dim ppthick As New Root.Reports.PenPropMM(rpt, 0.4, Color.Black)

        Dim linha As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        ' Instantiate some font properties for the second font definition
        Dim fprop_ct14 As New Root.Reports.FontPropMM(fdef_ct, 1.4)
        Dim fprop_ct20 As New Root.Reports.FontPropMM(fdef_ct, 2.5)
        Dim fprop_ct26 As New Root.Reports.FontPropMM(fdef_ct, 3.2)

        ' Instantiate font definition for internal font
        Dim fdef_c39hrp36dlTt As New Root.Reports.FontDef(rpt, "c39hrp36dltt")

        ' Instantiate font definition and font properties for Courier internal font
        Dim fdef_courier As New Root.Reports.FontDef(rpt, Root.Reports.FontDef.StandardFont.Courier)
        Dim fprop_courier14 As New Root.Reports.FontPropMM(fdef_courier, 5)

        Dim barra As String = 10
        Dim b As New Barcode()

        Dim tipo As TYPE = TYPE.UNSPECIFIED
        Dim w As Int32
        Dim y As Int32
        Dim G As Integer = 41

        ' The logo is drawn only when Logo.jpg exists, because Dir returns an empty string for a
        ' missing file.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim Imgemp As String = App_Path() & "\Imagens\Logo.jpg"
            pg.AddCB_MM(30, 20, New RepImageMM(Imgemp, 50, 20))
        End If

        ' Layout starts at G=10 mm. Time and date are right-aligned at 10 and 15, the title at 20,
        ' the rule at 22, and G reaches 24 before the rows start.
        G = 10
        pg.AddCB_MM(5, New Root.Reports.RepString(fprop14b, empresa.Empresa))
        Dim end_emp As String
        end_emp = Trim(empresa.Endereço) & "," & Trim(empresa.Numero) & " - " & Trim(empresa.Bairro) & " - " & Trim(empresa.Cidade) & " - " & Trim(empresa.Estado) & " CEP:" & Trim(empresa.Cep)
        pg.AddCB_MM(9, New RepString(fprop10, end_emp))
        Dim Fone As String
        Fone = "Fone: " & Trim(empresa.Fone)
        ' The e-mail line is skipped when EndEntrega is DBNull.
        If Not IsDBNull(empresa.EndEntrega) Then pg.AddCB_MM(12, New RepString(fprop10, " e-mail: " & Trim(empresa.EndEntrega)))
        pg.AddLT_MM(190, G, New RepString(fprop10, TimeOfDay))
        pg.AddLT_MM(190, G + 5, New RepString(fprop10, Today))
        G = G + 10
        pg.AddCB_MM(100, G, New RepString(fprop_ct20, "Relatório filtro do serviço: " & TxtFiltroServiço.Text))
        G = G + 2
        'Desenha a linha
        pg.AddLT_MM(5, G, New RepLineMM(pp, 200, 0))
        G = G + 1
        G = G + 1
        Dim contpg As Integer = 0
        While Reader.Read
            ' G advances 3 mm before each row, so the first row sits at 27 mm.
            G = G + 3
            pg.AddLT_MM(5, G, New RepString(fprop10, Reader.Item("código")))
            pg.AddLT_MM(20, G, New RepString(fprop10, Reader.Item("produto")))
            pg.AddLT_MM(100, G, New RepString(fprop10, Reader.Item("serviço")))
            ' The price columns are read by the label texts, because the query aliased them with
            ' those same texts.
            pg.AddRT_MM(165, G, New RepString(fprop10, Reader.Item(Label2.Text)))
            pg.AddRT_MM(185, G, New RepString(fprop10, Reader.Item(Label3.Text)))
            pg.AddRT_MM(205, G, New RepString(fprop10, Reader.Item(Label4.Text)))

            ' The row is drawn before the check, so a row at G=281 stays on the current page. The
            ' footer rule then goes at 289, the page number at G+6, and the new page restarts with
            ' its title at 10, its rule at 13 and G at 16.
            If G > 280 Then
                'inserir pé página
                pg.AddLT_MM(5, 289, New RepLineMM(pp, 200, 0))
                contpg = contpg + 1
                pg.AddCB_MM(197, G + 6, New RepString(fprop10, "Página. " & contpg))
                pg = New Root.Reports.Page(rpt)
                G = 10
                pg.AddCB_MM(100, G, New RepString(fprop_ct20, "Relatório filtro do serviço: " & TxtFiltroServiço.Text))
                G = G + 3
                pg.AddLT_MM(5, G, New RepLineMM(pp, 200, 0))
                G = G + 3
            End If

        End While
        ' A closing rule follows the last row; if that pushes G past 280, a new page starts at G=6
        ' for the final rule.
        G = G + 3
        pg.AddLT_MM(5, G, New RepLineMM(pp, 200, 0))
        G = G + 3
        If Conn.State = ConnectionState.Open Then Conn.Close()
        If G > 280 Then
            'inserir pé página
            pg.AddLT_MM(5, 289, New RepLineMM(pp, 200, 0))
            contpg = contpg + 1
            pg.AddCB_MM(197, G + 6, New RepString(fprop10, "Página. " & contpg))
            pg = New Root.Reports.Page(rpt)
            G = 6
        End If
        pg.AddLT_MM(5, G + 5, New RepLineMM(pp, 200, 0))

        contpg = contpg + 1
        ' The last page number is always placed at 292 mm, whereas earlier pages place theirs at
        ' G+6.
        pg.AddCB_MM(197, 292, New RepString(fprop10, "Página. " & contpg))
        pg.AddCB_MM(18, 292, New RepString(fprop10, "Pedido: " & "ABA"))

        Try
            ' Save the document to disk
            rpt.Save(Arquivo & ".pdf")

            ' Show user the document.  This will launch the user's
            ' PDF viewer with the document loaded.
            System.Diagnostics.Process.Start(Arquivo & ".pdf")
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Cursor = Cursors.Default

    End Sub
End Class
