' Drives the client search form. Load clears the search box, fills the filter combo with three
' column choices, selects the first and fills the grid from ConsultaDgvCliente. Filtro later
' replaces the grid's DataSource with a filtered, sorted DataView built over dt.
Imports System.Data.OleDb
Public Class cObjCliente_View
    Dim CarregaGridCli As New cBuscaCliente_controll

    Sub Load()
        With frmBusca_De_Clientes
            .cboxFiltroCli.Items.Clear()
            .txtBuscaCli.Text = ""
            'consultas
            With .cboxFiltroCli
                .Items.Add("Nome/Empresa")
                .Items.Add("CPF/CNPJ")
                .Items.Add("Sobrenome/Fantasia")
                .SelectedIndex = 0
            End With

            Call CarregaGid_Cliente()
        End With
    End Sub

    ''' <summary>
    ''' Columns are sized by position 0 to 3, so the query result must have at least four columns,
    ''' or indexing fails here.
    ''' </summary>
    Sub CarregaGid_Cliente()

        With frmBusca_De_Clientes.dgvClientes
            .DataSource = CarregaGridCli.ConsultaDgvCliente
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
            .Columns(0).Width = 50
            .Columns(1).Width = 380
            .Columns(2).Width = 120
            .Columns(3).Width = 200

        End With
    End Sub


    Sub Filtro(Palavra As String)
        Dim s As String = ""
        Dim o As String '   operador like

        If Trim(Palavra) = "" Then Exit Sub

        If frmBusca_De_Clientes.cboxFiltroCli.Text = "Nome/Empresa" Then
            s = "[Nome/Empresa]"
        ElseIf frmBusca_De_Clientes.cboxFiltroCli.Text = "CPF/CNPJ" Then
            s = "[CPF/CNPJ]"
        ElseIf frmBusca_De_Clientes.cboxFiltroCli.Text = "Sobrenome/Fantasia" Then
            s = "[Sobrenome/Fantasia]"
        ElseIf frmBusca_De_Clientes.cboxFiltroCli.Text = "" Then
            Exit Sub
        End If

        ' Single quotes are doubled so that input like D'Ávila becomes like '%D''Ávila%' and stays
        ' a valid filter; the percent signs match the text anywhere in the column.
        o = s & " like '%" & Palavra.Replace("'", "''") & "%'"

        Dim dv As New DataView(dt, o, s & " ASC", DataViewRowState.OriginalRows)
        frmBusca_De_Clientes.dgvClientes.DataSource = dv


    End Sub


End Class
