' Lets the user browse the transport company table in a grid, re-sort it by a chosen column,
' filter it by typed text and pick one row to send back to the customer form. Every load goes
' through VerificarDataGridviewTransporte, which runs the given SELECT, binds the result and
' reapplies the grid styling and column widths. The classification combo sets ws_ordem, which both
' re-sorts the grid and decides which column the text search filters on. A double-click copies the
' row's code and name into CadClientes and closes the form.
Imports System.Data
Imports System.Data.OleDb
Public Class ProcuraTransportadoras
    Private Sub ProcuraTransportadoras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbClassificação.Items.Add("Empresa")
        cmbClassificação.Items.Add("Endereço")
        cmbClassificação.Items.Add("Cidade")
        cmbClassificação.Items.Add("Estado")
        cmbClassificação.Items.Add("Fantasia")
        cmbClassificação.Items.Add("Palavra")
        cmbClassificação.Items.Add("Telefone")
        cmbClassificação.Items.Add("CNPJ")
        cmbClassificação.Text = "Empresa"
        ' The first view lists all companies by name. The ten columns and their order must match
        ' the other two queries, because the column widths and the double-click handler use fixed
        ' indexes.
        VerificarDataGridviewTransporte("select Código, Empresa ,Fantasia, Cgc as [CNPJ],Endereço,Cidade,Estado as [UF],Cep,Fone1,Fone2 from transportadora order by empresa  asc ")
    End Sub

    Private Sub cmbClassificação_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbClassificação.SelectedIndexChanged
        ' Maps each display label to a table column. "Palavra" reuses the empresa column, and
        ' "CNPJ" and "Estado" map to the stored Cgc and Estado columns rather than to their grid
        ' aliases. Any other label leaves ws_ordem unchanged.
        Select Case cmbClassificação.SelectedItem.ToString

            Case "CNPJ"
                ws_ordem = "CGC"
                Exit Select

            Case "Empresa"
                ws_ordem = "empresa"
                Exit Select

            Case "Endereço"
                ws_ordem = "Endereço"
                Exit Select

            Case "Cidade"
                ws_ordem = "Cidade"
                Exit Select

            Case "Estado"
                ws_ordem = "Estado"
                Exit Select

            Case "Fantasia"
                ws_ordem = "Fantasia"
                Exit Select

            Case "Palavra"
                ws_ordem = "empresa"
                Exit Select

            Case "Telefone"
                ws_ordem = "Fone1"
                Exit Select
        End Select

        ' Re-queries the whole table sorted ascending by the chosen column; text already typed in
        ' txtProcura is not applied here.
        VerificarDataGridviewTransporte("select Código, Empresa,Fantasia, Cgc as [CNPJ],Endereço,Cidade,Estado as [UF],Cep,Fone1,Fone2 from transportadora order by " & ws_ordem & "  asc ")
    End Sub
    ''' <summary>
    ''' Runs strsql into a fresh DataSet and rebinds the grid. When procura is given, it is bound to
    ''' the single "?" placeholder, since OleDb matches parameters by position and not by name.
    ''' </summary>
    Private Sub VerificarDataGridviewTransporte(ByVal strsql As String, Optional ByVal procura As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = strsql
        da = New OleDbDataAdapter(MySql, Conexao)
        If procura IsNot Nothing Then
            da.SelectCommand.Parameters.AddWithValue("?", procura)
        End If
        ds = New DataSet
        ' Fill opens and closes the connection itself, so no explicit Open or Close is needed. A
        ' query or connection failure throws here, before the grid is touched.
        da.Fill(ds, "transportadora")
        DataGridViewTransporte.DataSource = ds.Tables("transportadora")
        DataGridViewTransporte.GridColor = Color.Red
        DataGridViewTransporte.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewTransporte.BackgroundColor = Color.LightGray
        DataGridViewTransporte.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewTransporte.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewTransporte.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewTransporte.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewTransporte.AllowUserToResizeColumns = False
        DataGridViewTransporte.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewTransporte.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridViewTransporte.RowHeadersVisible = False
        ' Widths are set by index, so the result needs at least ten columns. For example, index 6
        ' is the two-letter UF column, hence its 30-pixel width.
        DataGridViewTransporte.Columns(0).Width = 50
        DataGridViewTransporte.Columns(1).Width = 200
        DataGridViewTransporte.Columns(2).Width = 120
        DataGridViewTransporte.Columns(3).Width = 110
        DataGridViewTransporte.Columns(4).Width = 150
        DataGridViewTransporte.Columns(5).Width = 80
        DataGridViewTransporte.Columns(6).Width = 30
        DataGridViewTransporte.Columns(7).Width = 70
        DataGridViewTransporte.Columns(8).Width = 120
        DataGridViewTransporte.Columns(9).Width = 120
        Conexao = Nothing
    End Sub

    Private Sub DataGridViewTransporte_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTransporte.CellContentClick

    End Sub

    Private Sub DataGridViewTransporte_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewTransporte.CellDoubleClick
        ' Cells 0 and 1 hold Código and Empresa in every query this form runs. With FullRowSelect,
        ' the double-clicked row is the selected one.
        CadClientes.TxtCódigoTransporte.Text = DataGridViewTransporte.SelectedRows(0).Cells(0).Value
        CadClientes.txtNomeTransportadora.Text = DataGridViewTransporte.SelectedRows(0).Cells(1).Value
        Me.Close()
    End Sub

    Private Sub txtProcura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcura.TextChanged
        ' The column of the combo's choice (ws_ordem) is inserted into the SQL, so only text that
        ' exactly matches a list item gets this far.
        If Not cmbClassificação.Items.Contains(cmbClassificação.Text) Then Exit Sub
        ' The search always sorts by company name, whatever column it filters on. For example,
        ' typing " rio " with Cidade chosen binds "%rio%", which matches any city containing rio,
        ' while empty text binds "%%" and matches every non-null value.
        VerificarDataGridviewTransporte("select Código, Empresa ,Fantasia, Cgc as [CNPJ],Endereço,Cidade,Estado as [UF],Cep,Fone1,Fone2 from transportadora where " & ws_ordem & " like ?  order by empresa  asc ", "%" & Trim(txtProcura.Text) & "%")
    End Sub
End Class
