' Lets the user pick a client for the order screen from a grid that is loaded once from the
' Clientes table. The load handler fills a DataTable with one row per client. Every later search
' re-filters that in-memory table through a new DataView instead of querying the database again.
' The combo box stores in the shared ws_ordem the column that the search box filters and sorts by,
' and Palavra_TextChanged reads it. A double-click or Enter on a row copies its code and name into
' frmTelaPedidos, asks that form to load the client, and closes this one.
Imports System.Data.OleDb
Imports System.Math

Public Class ExplorarClientes


   Private Sub ExplorarClientes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then 'Ao Pressionar a Tecla Esc(ESCAPE) Sai da Tela Corrente.

            Me.Close()
        End If

    End Sub

   Private Sub ExplorarClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The connection is only created here and is not opened, because Fill opens a closed
        ' connection itself and closes it again afterwards.
        Conexao = New OleDbConnection((ConnectionString))

        ' Each sub-select takes TOP 1, so a client with several addresses or phones still gives
        ' one row; the same ORDER BY makes every address column come from the same address.
        MySql = " SELECT clientes.codigoCliente as Código, clientes.RazaoSocial as Nome, clientes.Sobrenome, cgccpf as CNPJ, RG_inscr as RG_Inscr, "
        MySql = MySql & "(SELECT TOP 1 Enderecos.Rua FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Rua  , "
        MySql = MySql & "(SELECT TOP 1 Enderecos.Numero FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Numero,"
        MySql = MySql & "(SELECT TOP 1 Enderecos.Cidade FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Cidade,"
        MySql = MySql & "(SELECT TOP 1 Enderecos.Estado FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Estado,"
        MySql = MySql & "clientes.email,clientes.situação,clientes.Anotações, "
        MySql = MySql & "(SELECT TOP 1 telefone FROM Telefones WHERE codcli = codigoCliente ) as Telefone "
        MySql = MySql & " from Clientes"

        dt = New DataTable()

        da = New OleDbDataAdapter(MySql, (Conexao))

        da.Fill(dt)

        ' Single quotes are doubled so that a typed name such as D'Ávila stays inside the
        ' RowFilter string literal instead of ending it early.
        Dim filtro = "Nome like '%" & Palavra.Text.Replace("'", "''") & "%'"

        ' OriginalRows shows the rows as they were filled. Nothing in this form edits the table,
        ' so that means every row matching the filter, sorted by name.
        Dim dv = New DataView(dt, filtro, " Nome ASC", DataViewRowState.OriginalRows)

        DataGridViewClientes.DataSource = dv
        DataGridViewClientes.GridColor = System.Drawing.Color.Red
        DataGridViewClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewClientes.BackgroundColor = System.Drawing.Color.LightGray

        With DataGridViewClientes.DefaultCellStyle
            .SelectionBackColor = Color.Green
            .SelectionForeColor = Color.Yellow
            .WrapMode = DataGridViewTriState.True
        End With

        DataGridViewClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewClientes.AllowUserToResizeColumns = False
        DataGridViewClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths are set by position, so they follow the SELECT column order: 0 is Código, 5 is
        ' Rua and 11 is Anotações. The thirteenth column, Telefone, keeps its default width.
        ' Reordering the query shifts all of these.
        DataGridViewClientes.Columns(0).Width = 50
        DataGridViewClientes.Columns(1).Width = 200
        DataGridViewClientes.Columns(2).Width = 120
        DataGridViewClientes.Columns(3).Width = 110
        DataGridViewClientes.Columns(4).Width = 100
        DataGridViewClientes.Columns(5).Width = 180
        DataGridViewClientes.Columns(6).Width = 50
        DataGridViewClientes.Columns(7).Width = 100
        DataGridViewClientes.Columns(8).Width = 30

        DataGridViewClientes.Columns(9).Width = 150
        DataGridViewClientes.Columns(10).Width = 80
        DataGridViewClientes.Columns(11).Width = 250

        DataGridViewClientes.RowHeadersVisible = False
        Me.Cursor = Cursors.Default
        CmbClassificar.Items.Add("CNPJ/CPF")
        CmbClassificar.Items.Add("e-mail")
        CmbClassificar.Items.Add("Empresa/Nome")
        CmbClassificar.Items.Add("Endereço")
        CmbClassificar.Items.Add("Fantasia/Sobrenome")
        CmbClassificar.Items.Add("I.E./RG")
        CmbClassificar.Items.Add("Palavra")
        CmbClassificar.Items.Add("Telefone")
        CmbClassificar.Items.Add("Observações")
        ' Empresa/Nome matches the initial filter on Nome set above.
        CmbClassificar.Text = "Empresa/Nome"

    End Sub

    Private Sub CmbClassificar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClassificar.SelectedIndexChanged

        Dim ws_Escolha_ordem As String

        ws_Escolha_ordem = CmbClassificar.SelectedItem.ToString()

        ' Each label maps to a column alias of the query, and both Empresa/Nome and Palavra search
        ' the Nome column. A label that is not listed leaves ws_ordem unchanged.
        Select Case ws_Escolha_ordem
            Case "CNPJ/CPF"
                ws_ordem = "CNPJ"
            Case "e-mail"
                ws_ordem = "email"
            Case "Empresa/Nome"
                ws_ordem = "Nome"
            Case "Endereço"
                ws_ordem = "Rua"
            Case "Fantasia/Sobrenome"
                ws_ordem = "Sobrenome"
            Case "I.E./RG"
                ws_ordem = "RG_Inscr"
            Case "Palavra"
                ws_ordem = "Nome"
            Case "Telefone"
                ws_ordem = "telefone"
            Case "Observações"
                ws_ordem = "Anotações"
        End Select


    End Sub

    ''' <summary>
    ''' Cells(0) and Cells(1) are Código and Nome because of the query order. The code box is
    ''' enabled before Focus, since a disabled control cannot take focus. CarregarCliente runs only
    ''' after both text boxes are filled.
    ''' </summary>
    Private Sub DataGridViewClientes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewClientes.CellDoubleClick

        frmTelaPedidos.txtCodClienteTB1.Enabled = True
        frmTelaPedidos.txtNomeCliTB1.Text = DataGridViewClientes.SelectedRows(0).Cells(1).Value
        frmTelaPedidos.txtCodClienteTB1.Text = DataGridViewClientes.SelectedRows(0).Cells(0).Value
        frmTelaPedidos.txtCodClienteTB1.Focus()

        frmTelaPedidos.CarregarCliente()

        Me.Close()
    End Sub

    Private Sub Palavra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Palavra.TextChanged

        ' Filter and sort both use the column chosen in the combo. For example, with Endereço
        ' selected, typing Rua keeps the rows whose Rua contains that text, ordered by Rua. Each
        ' keystroke builds a fresh view over the same DataTable.
        Dim filtro = "" & ws_ordem & " like '%" & Palavra.Text.Replace("'", "''") & "%'"

        Dim dv = New DataView(dt, filtro, "" & ws_ordem & " ASC", DataViewRowState.OriginalRows)

        DataGridViewClientes.DataSource = dv

    End Sub

    Private Sub DataGridViewClientes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewClientes.CellContentClick

    End Sub

    Private Sub DataGridViewClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridViewClientes.KeyPress

    End Sub

    Private Sub DataGridViewClientes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewClientes.KeyDown
        ' This is the same hand-off as the double-click, for keyboard users.
        If e.KeyCode = Keys.Enter Then 'Teclou Enter
            frmTelaPedidos.txtCodClienteTB1.Enabled = True
            frmTelaPedidos.txtNomeCliTB1.Text = DataGridViewClientes.SelectedRows(0).Cells(1).Value
            frmTelaPedidos.txtCodClienteTB1.Text = DataGridViewClientes.SelectedRows(0).Cells(0).Value
            frmTelaPedidos.txtCodClienteTB1.Focus()

            frmTelaPedidos.CarregarCliente()

            Me.Close()
        End If
    End Sub


End Class
