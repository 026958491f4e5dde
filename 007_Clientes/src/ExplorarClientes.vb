' Lets the user find a client in a grid and open it in CadClientes, or delete several clients at
' once. Load runs one query, with the first address and one phone per client, into the shared dt
' table and fills the search-mode combo. Choosing a mode sets ws_ordem and enables either Palavra,
' which filters as the user types, or TxtFiltroGeral, which filters only on Enter. Phone and state
' searches query the database again and replace dt, and the other modes filter whatever dt holds
' in memory. Double-click or Enter sends the selected code to CadClientes, and Delete removes the
' selected clients with their addresses and phones.
Imports System.Data.OleDb
Public Class ExplorarClientes
    Private Sub ExplorarClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Conexao = New Data.OleDb.OleDbConnection(ConnectionString)
        MySql = " SELECT clientes.codigoCliente as Código, clientes.RazaoSocial as Nome, clientes.Sobrenome, cgccpf as CNPJ, RG_inscr as RG_Inscr"
        ' Each address column is a scalar subquery taking the Enderecos row with the lowest
        ' codigo, so a client with several addresses still gives one grid row, and a client with
        ' none shows nulls there.
        MySql = MySql & ",(SELECT TOP 1 Enderecos.Rua FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Rua  , "
        MySql = MySql & "(SELECT TOP 1 Enderecos.Numero FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Numero,"
        MySql = MySql & "(SELECT TOP 1 Enderecos.bairro FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Bairro,"
        MySql = MySql & "(SELECT TOP 1 Enderecos.Cidade FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Cidade,"
        MySql = MySql & "(SELECT TOP 1 Enderecos.Estado FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Estado,"
        MySql = MySql & "clientes.email,clientes.situação,clientes.Anotações, "
        ' This subquery has no ORDER BY, so when a client has several phones the database decides
        ' which one is shown.
        MySql = MySql & "(SELECT TOP 1 telefone FROM Telefones WHERE codcli = codigoCliente ) as Telefone "
        ' Only Parametro1 is tested; when it is non-blank both aliases come from Fu_le_Meuini,
        ' otherwise the literal names Parametro1 and Parametro2 are used. The same names become
        ' combo items 11 and 12 below, and ws_ordem later uses them as column names, so both
        ' places must produce identical text.
        If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
            MySql = MySql & ", parametro1 as " & Trim(Fu_le_Meuini("Clientes", "Parametro1", 50))
            MySql = MySql & " ,Parametro2 as " & Trim(Fu_le_Meuini("Clientes", "Parametro2", 50))
        Else
            MySql = MySql & ", parametro1 as " & Trim("Parametro1")
            MySql = MySql & " ,Parametro2 as " & Trim("Parametro2")
        End If
        MySql = MySql & " from Clientes "
        ' The value is read with length 3, then trimmed and upper-cased, so "s" or " S " also
        ' restricts the list to rows whose situação equals CodAtivo.
        If Fu_le_Meuini("clientes", "ListarSomenteAtivos", 3).Trim.ToUpper = "S" Then
            MySql = MySql & " where situação = " & CodAtivo
        End If
        dt = New DataTable
        da = New OleDbDataAdapter(MySql, Conexao)
        ' Fill opens the closed connection for the read and closes it again afterwards.
        da.Fill(dt)

        ' With Palavra empty the pattern is '%%', so no name is filtered out at start.
        Dim Filtro As String = "Nome Like '%" & Palavra.Text & "%'"

        ' dt was just filled and has no pending changes, so OriginalRows shows every loaded row,
        ' sorted by name.
        Dim dw As New DataView(dt, Filtro, " Nome ASC", DataViewRowState.OriginalRows)

        DataGridViewClientes.DataSource = dw
        DataGridViewClientes.GridColor = Color.Red
        DataGridViewClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewClientes.BackgroundColor = Color.LightGray
        DataGridViewClientes.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewClientes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewClientes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect ' para selecionar a linha toda
        DataGridViewClientes.AllowUserToResizeColumns = False
        DataGridViewClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths go by position and follow the SELECT order: Código, Nome, Sobrenome, CNPJ,
        ' RG_Inscr, Rua, Numero, Bairro, Cidade, Estado, email, situação, Anotações. Telefone and
        ' the two parameter columns keep default widths, and reordering the SELECT shifts all of
        ' these.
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
        Cursor = Cursors.Default

        ' The eleven fixed items take indices 0 to 10, which puts the parameter items at 11 and
        ' 12. SelectedIndexChanged and Palavra_TextChanged test those exact indices, so new items
        ' must go after them or the tests must change.
        Me.CmbClassificar.Items.Add("CNPJ/CPF")
        Me.CmbClassificar.Items.Add("e-mail")
        Me.CmbClassificar.Items.Add("Empresa/Nome")
        Me.CmbClassificar.Items.Add("Endereço")
        Me.CmbClassificar.Items.Add("Cidade")
        Me.CmbClassificar.Items.Add("Estado")
        Me.CmbClassificar.Items.Add("Fantasia/Sobrenome")
        Me.CmbClassificar.Items.Add("I.E./RG")
        Me.CmbClassificar.Items.Add("Palavra")
        Me.CmbClassificar.Items.Add("Telefone")
        Me.CmbClassificar.Items.Add("Observações")
        If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
            Me.CmbClassificar.Items.Add(Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)))
            Me.CmbClassificar.Items.Add(Trim(Fu_le_Meuini("Clientes", "Parametro2", 50)))
        Else
            Me.CmbClassificar.Items.Add("Parametro1")
            Me.CmbClassificar.Items.Add("Parametro2")
        End If

        ' Because the text matches an item, this selects it and fires
        ' CmbClassificar_SelectedIndexChanged, which sets ws_ordem to Nome and puts focus in
        ' Palavra.
        Me.CmbClassificar.Text = "Palavra"
    End Sub

    Private Sub CmbClassificar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClassificar.SelectedIndexChanged
        ' Clearing Palavra fires Palavra_TextChanged while ws_ordem still holds the previous mode.
        ' Leaving telefone or Estado with text in the box therefore runs that database query once
        ' more, with pattern '%%'.
        Me.Palavra.Text = ""
        Me.TxtFiltroGeral.Text = ""
        Dim ws_titulo As String = Me.CmbClassificar.SelectedItem.ToString
        Select Case ws_titulo

            ' CNPJ/CPF, e-mail and I.E./RG search through TxtFiltroGeral on Enter. Empresa/Nome
            ' enables both boxes, and every other mode uses only Palavra.
            Case "CNPJ/CPF"
                ws_ordem = "CNPJ"
                Me.TxtFiltroGeral.Enabled = True
                Me.TxtFiltroGeral.Focus()
                Me.Palavra.Enabled = False

            Case "e-mail"
                ws_ordem = "email"
                Me.TxtFiltroGeral.Enabled = True
                Me.TxtFiltroGeral.Focus()
                Me.Palavra.Enabled = False
            Case "Empresa/Nome"
                ws_ordem = "Nome"
                Me.TxtFiltroGeral.Enabled = True
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Endereço"
                ws_ordem = "Rua"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Cidade"
                ws_ordem = "Cidade"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Estado"
                ws_ordem = "Estado"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Fantasia/Sobrenome"
                ws_ordem = "Sobrenome"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "I.E./RG"
                ws_ordem = "RG_Inscr"
                Me.TxtFiltroGeral.Enabled = True
                Me.TxtFiltroGeral.Focus()
                Me.Palavra.Enabled = False
            Case "Palavra"
                ws_ordem = "Nome"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Telefone"
                ws_ordem = "telefone"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case "Observações"
                ws_ordem = "Anotações"
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            ' The last two items are the parameter columns, named by the ini or Parametro1/2.
            Case Me.CmbClassificar.Items(11)
                ' ws_ordem takes the item text itself, which equals the alias given to the column
                ' in Load, so it works directly as filter and sort column.
                ws_ordem = ws_titulo
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
            Case Me.CmbClassificar.Items(12)
                ws_ordem = ws_titulo
                Me.TxtFiltroGeral.Enabled = False
                Me.Palavra.Enabled = True
                Me.Palavra.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' With FullRowSelect the double-clicked row is the selected row, and its first column (Código)
    ''' goes to CadClientes. The box is selected before SendKeys queues Enter so the keystroke
    ''' reaches it and runs its own Enter handling; the explorer then closes.
    ''' </summary>
    Private Sub DataGridViewClientes_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewClientes.CellDoubleClick
        CadClientes.txtCodigoCliente.Enabled = True
        CadClientes.txtCodigoCliente.Text = DataGridViewClientes.SelectedRows(0).Cells(0).Value
        CadClientes.txtCodigoCliente.Select()
        SendKeys.Send("{ENTER}")
        Me.Close()
    End Sub

    Private Sub Palavra_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Palavra.TextChanged
        ' Phone search asks the database instead of filtering dt, joining every phone row. A
        ' client with two matching phones therefore appears twice. The OleDb '?' placeholder
        ' receives the text wrapped in % for a substring match, so "99" finds any number
        ' containing 99.
        If ws_ordem = "telefone" Then
            MySql = " SELECT clientes.codigoCliente as Código, clientes.RazaoSocial as Nome, clientes.Sobrenome, cgccpf as CNPJ, RG_inscr as RG_Inscr"
            MySql = MySql & ",(SELECT TOP 1 Enderecos.Rua FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Rua  , "
            MySql = MySql & "(SELECT TOP 1 Enderecos.Numero FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Numero,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.bairro FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Bairro,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.Cidade FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Cidade,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.Estado FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Estado,"
            MySql = MySql & "clientes.email,clientes.situação,clientes.Anotações, telefones.Telefone "
            If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
                MySql = MySql & ", parametro1 as " & Trim(Fu_le_Meuini("Clientes", "Parametro1", 50))
                MySql = MySql & " ,Parametro2 as " & Trim(Fu_le_Meuini("Clientes", "Parametro2", 50))
            Else
                MySql = MySql & ", parametro1 as " & Trim("Parametro1")
                MySql = MySql & " ,Parametro2 as " & Trim("Parametro2")
            End If
            MySql = MySql & " from Clientes,telefones "
            MySql = MySql & "  WHERE EXISTS(SELECT telefones.telefone From Telefones  Where Telefones.codcli = Clientes.codigoCliente ) "
            MySql = MySql & " And telefones.codcli = clientes.codigoCliente "
            MySql = MySql & " and telefones.telefone Like ?"
            ' dt is replaced by this narrower result. Later in-memory filters, in any mode, work
            ' on these rows until the form is loaded again.
            dt = New DataTable
            da = New OleDbDataAdapter(MySql, Conexao)
            da.SelectCommand.Parameters.AddWithValue("?", "%" & Palavra.Text & "%")
            da.Fill(dt)
            Dim Filtro As String = ""
            ' An empty filter keeps every fetched row, and only the sort applies.
            Dim dw As New DataView(dt, Filtro, " telefone ASC", DataViewRowState.OriginalRows)

            DataGridViewClientes.DataSource = dw
        ElseIf ws_ordem = "Estado" Then

            ' State search joins every address row, so each matching address gives one grid row.
            ' This result has no Telefone column.
            MySql = " SELECT clientes.codigoCliente as Código, clientes.RazaoSocial as Nome, clientes.Sobrenome, cgccpf as CNPJ, RG_inscr as RG_Inscr"
            MySql = MySql & ",(SELECT TOP 1 Enderecos.Rua FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Rua  , "
            MySql = MySql & "(SELECT TOP 1 Enderecos.Numero FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Numero,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.bairro FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Bairro,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.Cidade FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Cidade,"
            MySql = MySql & "(SELECT TOP 1 Enderecos.Estado FROM Enderecos WHERE codcli = codigoCliente ORDER BY Enderecos.codigo) as Estado,"
            MySql = MySql & "clientes.email,clientes.situação,clientes.Anotações "
            If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
                MySql = MySql & ", parametro1 as " & Trim(Fu_le_Meuini("Clientes", "Parametro1", 50))
                MySql = MySql & " ,Parametro2 as " & Trim(Fu_le_Meuini("Clientes", "Parametro2", 50))
            Else
                MySql = MySql & ", parametro1 as " & Trim("Parametro1")
                MySql = MySql & " ,Parametro2 as " & Trim("Parametro2")
            End If
            MySql = MySql & " from Clientes,enderecos "
            MySql = MySql & " WHERE EXISTS (SELECT enderecos.estado From enderecos Where enderecos.codcli = Clientes.codigoCliente ) "
            MySql = MySql & " And enderecos.codcli = clientes.codigoCliente "
            MySql = MySql & " and enderecos.estado like ?"
            dt = New DataTable
            da = New OleDbDataAdapter(MySql, Conexao)
            ' Typing "SP" binds "%SP%", so any state value containing SP matches.
            da.SelectCommand.Parameters.AddWithValue("?", "%" & Palavra.Text & "%")
            da.Fill(dt)
            Dim Filtro As String = ""
            Dim dw As New DataView(dt, Filtro, " estado ASC", DataViewRowState.OriginalRows)
            DataGridViewClientes.DataSource = dw
        Else
            ' Remaining modes filter dt in memory with ws_ordem as both column and sort key.
            ' Example: mode Cidade and text "Rio" give filter "Cidade like '%Rio%'" and sort
            ' "Cidade ASC".
            If Me.CmbClassificar.Text = "Palavra" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Estado" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Cidade" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Endereço" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Fantasia/Sobrenome" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Telefone" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.Text = "Observações" Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.SelectedIndex = 11 Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            ElseIf Me.CmbClassificar.SelectedIndex = 12 Then
                Dim Filtro As String = ws_ordem & " like '%" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            Else
                ' Only Empresa/Nome ends up here, and it matches from the start of the name. "Ab"
                ' keeps names beginning with Ab, while Palavra mode keeps names containing Ab
                ' anywhere.
                Dim Filtro As String = "Nome like '" & Palavra.Text & "%'"
                Dim dw As New DataView(dt, Filtro, " Nome ASC", DataViewRowState.OriginalRows)
                DataGridViewClientes.DataSource = dw
            End If
        End If
    End Sub
    ''' <summary>
    ''' Left empty, so single clicks only move the selection.
    ''' </summary>
    Private Sub DataGridViewClientes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewClientes.CellContentClick

    End Sub

    Private Sub DataGridViewClientes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridViewClientes.KeyPress

    End Sub

    Private Sub TxtFiltroGeral_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFiltroGeral.KeyPress
        ' Runs only on Enter, and the branches are tried in order. CNPJ/CPF mode always wins;
        ' otherwise a blank box shows every name, text with "@" searches email, 14 characters are
        ' treated as a bare CNPJ passed through FormataCNPJ, and 18 characters match the
        ' punctuated form as typed. Only after those does the combo's e-mail or I.E./RG mode
        ' decide, and anything left searches Nome.
        If (e.KeyChar = Convert.ToChar(Keys.Return)) Then
            Dim Filtro As String
            If CmbClassificar.Text = "CNPJ/CPF" Then
                ws_ordem = " CNPJ "
                Filtro = " CNPJ  like '%" & FormataCNPJBusca(TxtFiltroGeral.Text) & "%'"
            ElseIf Trim(TxtFiltroGeral.Text) = "" Then
                ws_ordem = " nome "
                Filtro = "Nome like '%" & TxtFiltroGeral.Text & "%'"
            ElseIf InStr(TxtFiltroGeral.Text, "@") Then
                ws_ordem = " email "
                Filtro = " email  like '%" & TxtFiltroGeral.Text & "%'"
            ElseIf Len(TxtFiltroGeral.Text) = 14 Then
                ws_ordem = " CNPJ "
                Filtro = " CNPJ  like '%" & FormataCNPJ(TxtFiltroGeral.Text) & "%'"
            ElseIf Len(TxtFiltroGeral.Text) = 18 Then
                ws_ordem = " CNPJ "
                Filtro = " CNPJ  like '%" & TxtFiltroGeral.Text & "%'"
            ElseIf ws_ordem = "email" Then
                Filtro = " email  like '%" & TxtFiltroGeral.Text & "%'"
            ElseIf CmbClassificar.Text = "e-mail" Then
                ws_ordem = " email "
                Filtro = " email  like '%" & TxtFiltroGeral.Text & "%'"
            ElseIf CmbClassificar.Text = "I.E./RG" Then
                ws_ordem = " rg_inscr"
                Filtro = "rg_inscr like '%" & TxtFiltroGeral.Text & "%'"
            Else
                ws_ordem = " Nome "
                Filtro = " Nome  like '%" & TxtFiltroGeral.Text & "%'"
            End If
            ' dt may already be a phone or state result from Palavra_TextChanged, and this filter
            ' applies only to those rows.
            Dim dw As New DataView(dt, Filtro, ws_ordem & " ASC", DataViewRowState.OriginalRows)
            DataGridViewClientes.DataSource = dw
        End If

    End Sub

    ''' <summary>
    ''' Typing alone filters nothing here; TxtFiltroGeral searches only on Enter in
    ''' TxtFiltroGeral_KeyPress.
    ''' </summary>
    Private Sub TxtFiltroGeral_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFiltroGeral.TextChanged

    End Sub

    Private Sub DataGridViewClientes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewClientes.KeyDown
        Dim row As Object
        If e.KeyCode = Keys.Delete Then
            ' 4 + 32 is a Yes/No box with the question icon, and 7 is the No answer, which cancels
            ' before anything is deleted.
            If MsgBox("Atenção! confirma exclusão dos clientes selecionados ?", 4 + 32) = 7 Then Exit Sub
            row = New Object
            Dim col As New List(Of String)
            Dim ws_cont As Integer = 0 ' contagem de registros excluídos
            ' ExcluirCliente runs its commands on Conexao, so it must be open before the loop
            ' starts.
            Conexao = New Data.OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()

            End If

            ' Every grid row is checked, and each selected row's first column (the client code) is
            ' passed on, converted to the Double parameter.
            For Each row In DataGridViewClientes.Rows
                If row.selected = True Then
                    ExcluirCliente(DataGridViewClientes.Rows(row.index).Cells(0).Value.ToString)
                    ws_cont = ws_cont + 1

                End If
            Next
            ' 64 shows the information icon; the count is taken once for each row handed to
            ' ExcluirCliente.
            MsgBox("Foram excluídos " & ws_cont & " registro(s)", 64)
        End If
        ' Enter follows the same path as a double-click, giving keyboard users a way to open the
        ' selected client.
        If e.KeyCode = Keys.Enter Then

            CadClientes.txtCodigoCliente.Enabled = True
            CadClientes.txtCodigoCliente.Text = DataGridViewClientes.SelectedRows(0).Cells(0).Value
            CadClientes.txtCodigoCliente.Select()
            SendKeys.Send("{ENTER}")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each delete statement uses standard DELETE when TipoBcoDados is "SQL", and the Access form
    ''' DELETE * otherwise. The client row is deleted first. If that fails, the routine shows the
    ''' error and returns, so the addresses, phones and log line for that code are left alone.
    ''' </summary>
    Private Sub ExcluirCliente(ByVal codcli As Double)
        If TipoBcoDados = "SQL" Then
            ' The code is concatenated as a number, so codcli 15 gives "delete from clientes where
            ' codigocliente=15".
            MySql = " delete  from clientes where codigocliente=" & codcli
        Else
            MySql = " delete * from clientes where codigocliente=" & codcli
        End If

        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("erro ao excluir cadastro: " & codcli & " " & Err.Description, vbExclamation)
            Exit Sub
        End Try
        If TipoBcoDados = "SQL" Then
            MySql = " delete  from enderecos where codcli=" & codcli
        Else
            MySql = " delete * from enderecos where codcli=" & codcli
        End If

        ' An address failure is only reported; the phone delete and the log line still run.
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("erro ao excluir endereço: " & codcli & " " & Err.Description, vbExclamation)
        End Try
        If TipoBcoDados = "SQL" Then
            MySql = " delete  from telefones where codcli=" & codcli
        Else
            MySql = " delete * from telefones where codcli=" & codcli
        End If

        ' A phone failure is likewise only reported before the log line is written.
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("erro ao excluir telefone: " & codcli & " " & Err.Description, vbExclamation)

        End Try

        ' Each line holds the current time, the user code and the user name padded to 20
        ' characters with Space, then the deleted code, in LOGWALLEG.dat under App_Path().
        MeuLog.log(String.Format(Now() & " - Clientes         - " &
                          CódigoDoUsuário & " " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) &
                          " - Excluindo Cliente em lote. " & codcli), App_Path() & "LOGWALLEG.dat")
    End Sub

    Private Sub Palavra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Palavra.KeyPress

    End Sub

    Private Sub Palavra_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Palavra.KeyDown

    End Sub
End Class
