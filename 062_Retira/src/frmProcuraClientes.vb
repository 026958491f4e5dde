' Lets the user find a client for the Retira form. The chosen search field selects a database
' column, and a query whose joins depend on the VerificarTelefone and VerificarEndereco settings
' loads the matching clients into dt. Typing then narrows dt in memory through a DataView, without
' going back to the database. Double-clicking a row copies its code and name into Retira and
' closes the form. The chosen column is kept in the shared OrdemCombo, and dt is only filled by a
' combo selection.
Imports System.Threading.Thread
Imports System.Data.OleDb
Public Class frmProcuraClientes
    ''' <summary>
    ''' Result of the last database query; the text filter works on this table and never queries
    ''' again.
    ''' </summary>
    Public dt As DataTable
    Private Sub ExplorarClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtProcuraCli.Text = ""
        CmbClassificar.Items.Add("CNPJ/CPF")
        CmbClassificar.Items.Add("E-Mail")
        CmbClassificar.Items.Add("Empresa/Nome")
        ' Endereço and Telefone are offered only when the query below joins their tables.
        If Fu_le_Meuini("Retira", "VerificarTelefone", 3).Trim.ToUpper = "N" OrElse Fu_le_Meuini("Retira", "VerificarEndereco", 3).Trim.ToUpper <> "N" Then CmbClassificar.Items.Add("Endereço")
        CmbClassificar.Items.Add("Fantasia/Sobrenome")
        CmbClassificar.Items.Add("I.E./RG")
        If Fu_le_Meuini("Retira", "VerificarTelefone", 3).Trim.ToUpper <> "N" AndAlso Fu_le_Meuini("Retira", "VerificarEndereco", 3).Trim.ToUpper <> "N" Then CmbClassificar.Items.Add("Telefone")
        CmbClassificar.Items.Add("Observações")
        ' The grid is only loaded from the combo's SelectedIndexChanged handler, so this default
        ' choice is what starts the first query.
        CmbClassificar.Text = "Empresa/Nome"
    End Sub
    Private Sub CmbClassificar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClassificar.SelectedIndexChanged

        OrdemCombo = ""
        ' Each label maps to a raw column name that is pasted into the WHERE and ORDER BY text
        ' below; only the search text travels as a parameter.
        Dim combo As String = CmbClassificar.SelectedItem.ToString
        Select Case combo
            Case "CNPJ/CPF"
                OrdemCombo = "CGCCPF"
            Case "E-Mail"
                OrdemCombo = "email"
            Case "Empresa/Nome"
                OrdemCombo = "RazaoSocial"
            Case "Endereço"
                OrdemCombo = "Rua"
            Case "Fantasia/Sobrenome"
                OrdemCombo = "Sobrenome"
            Case "I.E./RG"
                OrdemCombo = "rg_inscr"
            Case "Palavra"
                OrdemCombo = "RazaoSocial"
            Case "Telefone"
                OrdemCombo = "telefone"
            Case "Observações"
                OrdemCombo = "Anotações"
        End Select

        ' The three queries differ in which tables are joined. Telefone appears only in the last
        ' query, and Rua appears only in the first and last, matching the labels that Load offers.
        If Fu_le_Meuini("Retira", "VerificarTelefone", 3).Trim.ToUpper = "N" Then
            VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero, Cidade,Estado as [UF],email ,Situação,anotações from clientes,Enderecos where clientes.codigocliente=enderecos.codcli and  " & OrdemCombo & " like ? order by " & OrdemCombo & "  asc ")
        ElseIf Fu_le_Meuini("Retira", "VerificarEndereco", 3).Trim.ToUpper = "N" Then
            VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,email ,Situação,anotações from clientes where  " & OrdemCombo & " like ? order by " & OrdemCombo & "  asc ")
        Else
            VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero, Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and " & OrdemCombo & " like ? order by " & OrdemCombo & "  asc ")
        End If
    End Sub
    Private Sub VerificarDataGridviewClientes(ByVal strsql As String)
        Conexao = New OleDbConnection(ConnectionString)
        Sql = strsql
        dt = New DataTable
        da = New OleDbDataAdapter(Sql, Conexao)
        ' OleDb binds parameters by position, so this one value fills the single ? in each query;
        ' typing Silva sends %Silva%.
        da.SelectCommand.Parameters.AddWithValue("@Procura", "%" & txtProcuraCli.Text & "%")
        ' Fill opens and closes the connection itself when it is handed a closed one.
        da.Fill(dt)
        Dim dv As DataView
        ' Quotes are doubled for the RowFilter literal, so O'Brien becomes 'O''Brien', and
        ' wildcards and brackets are bracketed so they match as typed.
        Dim condicao As String = "Nome like '%" & escapaLike(txtProcuraCli.Text.Replace("'", "''")) & "%'"
        ' The view also keeps only rows whose Nome contains the same text, whatever column the SQL
        ' searched, and sorts them by Nome.
        dv = New DataView(dt, condicao, " Nome ASC", DataViewRowState.OriginalRows)
        DataExplorarClientes.DataSource = dv
        DataExplorarClientes.GridColor = Color.Red
        DataExplorarClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataExplorarClientes.BackgroundColor = Color.LightGray
        DataExplorarClientes.DefaultCellStyle.SelectionBackColor = Color.Green
        DataExplorarClientes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataExplorarClientes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataExplorarClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataExplorarClientes.AllowUserToResizeColumns = False
        DataExplorarClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataExplorarClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Columns 0 to 7 exist in every query. Columns 8 to 11 exist only when addresses are
        ' joined, which is why they are sized only when VerificarEndereco is not N.
        DataExplorarClientes.Columns(0).Width = 50
        DataExplorarClientes.Columns(1).Width = 200
        DataExplorarClientes.Columns(2).Width = 120
        DataExplorarClientes.Columns(3).Width = 110
        DataExplorarClientes.Columns(4).Width = 100
        DataExplorarClientes.Columns(5).Width = 180
        DataExplorarClientes.Columns(6).Width = 50
        DataExplorarClientes.Columns(7).Width = 100
        If Fu_le_Meuini("retira", "VerificarEndereco", 3).Trim.ToUpper = "N" Then
        Else
            DataExplorarClientes.Columns(8).Width = 30
            DataExplorarClientes.Columns(9).Width = 90
            DataExplorarClientes.Columns(10).Width = 120
            DataExplorarClientes.Columns(11).Width = 55
        End If
        Conexao = Nothing
    End Sub

    Private Sub DataExplorarClientes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataExplorarClientes.DoubleClick
        ' Guards an empty grid, where CurrentRow has no cells to read.
        If DataExplorarClientes.RowCount = 0 Then Exit Sub
        Retira.txtCodCliente.Enabled = False
        ' The cells are read before the search box is cleared, because clearing it raises
        ' TextChanged and rebinds the grid to a new view.
        Retira.txtCodCliente.Text = DataExplorarClientes.CurrentRow.Cells(0).Value
        Retira.txtNome.Text = DataExplorarClientes.CurrentRow.Cells(1).Value
        Retira.txtCodCliente.Focus()
        txtProcuraCli.Text = ""
        txtProcuraCli.Focus()
        ' CarregarCliente runs only after Retira's code and name fields are filled.
        Retira.CarregarCliente()
        Me.Close()
    End Sub
    Private Sub Palavra_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcuraCli.TextChanged
        ' The dt columns carry the query's aliases, so the SQL names RazaoSocial and CGCCPF must
        ' become Nome and CNPJ here. This overwrites the shared OrdemCombo until the next combo
        ' change maps it again.
        If OrdemCombo = "RazaoSocial" Then
            OrdemCombo = "Nome"
        ElseIf OrdemCombo = "CGCCPF" Then
            OrdemCombo = "CNPJ"
        End If
        ' Typing O'50% gives O''50% after quote doubling and then O''50[%], so the filter becomes
        ' Nome like '%O''50[%]%' and the percent sign is matched literally.
        Dim condicao As String = OrdemCombo & " like '%" & escapaLike(txtProcuraCli.Text.Replace("'", "''")) & "%'"
        Dim dv As DataView = New DataView(dt, condicao, OrdemCombo & " ASC", DataViewRowState.OriginalRows)
        DataExplorarClientes.DataSource = dv
    End Sub
    ''' <summary>
    ''' Wraps %, *, [ and ] in brackets so a RowFilter LIKE treats them as plain characters; a*b
    ''' becomes a[*]b and ] becomes []].
    ''' </summary>
    Private Function escapaLike(ByVal texto As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In texto
            Select Case c
                Case "%"c, "*"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Single clicks do nothing; a client is only picked through the grid's DoubleClick handler.
    ''' </summary>
    Private Sub DataExplorarClientes_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataExplorarClientes.CellContentClick
    End Sub
    Private Sub DataExplorarClientes_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataExplorarClientes.CellClick
    End Sub
    Private Sub DataExplorarClientes_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataExplorarClientes.CellDoubleClick
    End Sub
End Class
