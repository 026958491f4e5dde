' Loads every client once into a DataTable, with address fields and a telephone pulled in by
' subqueries, and shows it through a DataView filtered on the text typed in Palavra. Filtering
' rebuilds only the view over this cached table, so the database is read just at load.
' Double-click or Enter on a row copies its code and name to FrmMenu and closes the form.
Imports System.Data.OleDb
Public Class ExplorarClientes
    Dim dt As DataTable

    Private Sub ExplorarClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Conexao = New OleDbConnection(ConnectionString)
        mysql = " SELECT clientes.codigoCliente as Código, clientes.RazaoSocial as Nome, clientes.Sobrenome, cgccpf as CNPJ, RG_inscr as RG_Inscr"
        ' Each address subquery orders by Enderecos.codigo and takes TOP 1, so the address columns
        ' come from the client's row with the lowest Enderecos.codigo. Clients with no address row
        ' get null in all five.
        mysql += ",(SELECT TOP 1 Enderecos.Rua FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Rua  , "
        mysql += "(SELECT TOP 1 Enderecos.Numero FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Numero,"
        mysql += "(SELECT TOP 1 Enderecos.bairro FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Bairro,"
        mysql += "(SELECT TOP 1 Enderecos.Cidade FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Cidade,"
        mysql += "(SELECT TOP 1 Enderecos.Estado FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Estado,"
        mysql += "clientes.email,clientes.situação,clientes.Anotações, "
        ' There is no ORDER BY here, so which telephone appears for a client with several is left
        ' to the database.
        mysql += "(SELECT TOP 1 telefone FROM Telefones WHERE codcli = codigoCliente ) as Telefone "
        ' A non-blank Clientes/Parametro1 entry supplies the header text for the extra columns.
        ' Otherwise they keep the literal names Parametro1 and Parametro2. The entry text is
        ' spliced in as an alias, so it must be a valid column name.
        If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
            mysql += ", parametro1 as " + Trim(Fu_le_Meuini("Clientes", "Parametro1", 50))
            mysql += " ,Parametro2 as " + Trim(Fu_le_Meuini("Clientes", "Parametro2", 50))
        Else
            mysql += ", parametro1 as " + Trim("Parametro1")
            mysql += " ,Parametro2 as " + Trim("Parametro2")

        End If
        mysql += " from Clientes"


        dt = New DataTable
        Dim da As OleDbDataAdapter

        da = New OleDbDataAdapter(mysql, Conexao)
        da.Fill(dt)
        ' Nome is the alias given to RazaoSocial above, so renaming it breaks this filter and the
        ' sort. With an empty box the pattern is '%%', which keeps every row that has a name.
        Dim strFilter As String = " Nome Like '%" & EscaparFiltro(Palavra.Text) & "%'"
        Dim dv As DataView = New DataView(dt, strFilter, " Nome ASC", DataViewRowState.OriginalRows)
        DataGridViewClientes.DataSource = dv
        DataGridViewClientes.GridColor = Color.Red
        DataGridViewClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewClientes.BackgroundColor = Color.LightGray
        DataGridViewClientes.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewClientes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewClientes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewClientes.AllowUserToResizeColumns = False
        DataGridViewClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths are set by position for columns 0 to 12 (Código through Anotações), so reordering
        ' the SELECT shifts them. Telefone and the two parameter columns keep their default width.
        DataGridViewClientes.Columns(0).Width = 50
        DataGridViewClientes.Columns(1).Width = 200
        DataGridViewClientes.Columns(2).Width = 120
        DataGridViewClientes.Columns(3).Width = 110
        DataGridViewClientes.Columns(4).Width = 100
        DataGridViewClientes.Columns(5).Width = 180
        DataGridViewClientes.Columns(6).Width = 50
        DataGridViewClientes.Columns(7).Width = 100
        DataGridViewClientes.Columns(8).Width = 100
        DataGridViewClientes.Columns(9).Width = 40
        DataGridViewClientes.Columns(10).Width = 150
        DataGridViewClientes.Columns(11).Width = 80
        DataGridViewClientes.Columns(12).Width = 250
        DataGridViewClientes.RowHeadersVisible = False


        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' This only returns focus to the search box; the filter and sort stay as built from Palavra.
    ''' </summary>
    Private Sub CmbClassificar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbClassificar.SelectedIndexChanged
        Palavra.Focus()

    End Sub

    Private Sub DataGridViewClientes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewClientes.CellDoubleClick
        If DataGridViewClientes.SelectedRows.Count = 0 Then Exit Sub
        ' Cells 0 and 1 are Código and Nome by the SELECT order. Their values are assigned
        ' straight to Text.
        FrmMenu.txtCodcli.Text = DataGridViewClientes.SelectedRows(0).Cells.Item(0).Value
        FrmMenu.txtDescriçãoCliente.Text = DataGridViewClientes.SelectedRows(0).Cells.Item(1).Value
        ' Closing a dialog only hides it, so this instance keeps dt loaded.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Only the view over the cached dt is rebuilt. For example, typing 50% filters on Nome Like
    ''' '%50[%]%'.
    ''' </summary>
    Private Sub Palavra_TextChanged(sender As Object, e As EventArgs) Handles Palavra.TextChanged
        Dim strFilter As String = " Nome Like '%" & EscaparFiltro(Palavra.Text) & "%'"
        Dim dv As DataView = New DataView(dt, strFilter, " Nome ASC", DataViewRowState.OriginalRows)
        DataGridViewClientes.DataSource = dv

    End Sub

    ''' <summary>
    ''' Makes user text literal inside a DataView LIKE pattern. [, ], * and % are wrapped in
    ''' brackets, and an apostrophe is doubled so it cannot end the quoted string. Example: O'Neil
    ''' 10% becomes O''Neil 10[%].
    ''' </summary>
    Private Function EscaparFiltro(ByVal texto As String) As String
        Dim resultado As New System.Text.StringBuilder()
        For Each c As Char In texto
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    resultado.Append("[").Append(c).Append("]")
                Case "'"c
                    resultado.Append("''")
                Case Else
                    resultado.Append(c)
            End Select
        Next
        Return resultado.ToString()
    End Function

    Private Sub DataGridViewClientes_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewClientes.CellContentClick

    End Sub

    Private Sub DataGridViewClientes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridViewClientes.KeyPress
        ' Enter (character 13) acts like a double-click, copying the same two cells and closing
        ' the form.
        If e.KeyChar = Convert.ToChar(13) Then 'Teclou o "Enter"
            If DataGridViewClientes.SelectedRows.Count = 0 Then Exit Sub
            FrmMenu.txtCodcli.Text = DataGridViewClientes.SelectedRows(0).Cells.Item(0).Value
            FrmMenu.txtDescriçãoCliente.Text = DataGridViewClientes.SelectedRows(0).Cells.Item(1).Value
            Me.Close()
        End If
    End Sub

    Private Sub TxtFiltroGeral_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFiltroGeral.KeyPress

    End Sub
End Class
