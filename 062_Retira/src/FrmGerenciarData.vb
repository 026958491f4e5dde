' Lists the `retirada` rows joined to `clientes` between two dates, optionally for one client
' code, and shows them in a grid with a total of `valor`. It can also rewrite `data` on the rows
' the user selects in that grid. The list must be loaded first, because the date change reads
' `pedido`, `produto` and `cliente` from grid columns 0 to 2 of each selected row. Both paths
' share the `Conexao`, `sql`, adapter and command variables and open and close the connection
' themselves.
Imports System.Data.OleDb
Imports Retira.DAL
Imports Retira.BLL
Imports Retira.Model
Public Class FrmGerenciarData
    Public oRetira As New BLL.Retira
    Public ListaRetiras As New List(Of Model.Retira)
    Public ListaDePedidos As String
    Public oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Me.Cursor = Cursors.WaitCursor
        CarregaDataGridview()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Fills the grid for the chosen period. Both date bounds are inclusive, written as Access
    ''' `#yyyy/MM/dd#` literals, and rows with `flag` 'P' are left out.
    ''' </summary>
    Private Sub CarregaDataGridview()
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If
        Try

        Dim Total As Decimal = 0

        DataGridView1.DataSource = Nothing
        'Preencher data grid view com as retiras
        If txtCliente.Text.Trim <> "" Then
            ' Client filter compares `val(cliente)` with the number from the text box. So typing
            ' "0042" matches `cliente` '42', and non-numeric text gives `Val` 0.
            sql = " select pedido,produto, cliente,razaosocial as nome ,Data,format(valor,'0.00') as valor,qte from retirada,clientes where flag<>'P' and data >=#" & Format(DataIni.Value, "yyyy/MM/dd") & "# and data <=#" & _
                    Format(DataFim.Value, "yyyy/MM/dd") & "# and val(cliente)=codigocliente and val(cliente) = ?  order by pedido  "
        Else

        sql = " select pedido,produto, cliente,razaosocial as nome ,Data,format(valor,'0.00') as valor,qte from retirada,clientes where flag<>'P' and data >=#" & Format(DataIni.Value, "yyyy/MM/dd") & "# and data <=#" & _
               Format(DataFim.Value, "yyyy/MM/dd") & "# and val(cliente)=codigocliente order by pedido  "
        End If


        da = New OleDbDataAdapter(sql, Conexao)
        If txtCliente.Text.Trim <> "" Then
            ' The positional `?` parameter is added only when the filtered query was built, so
            ' placeholders and parameters always match in count.
            da.SelectCommand.Parameters.AddWithValue("?", Val(txtCliente.Text))
        End If
        ds = New DataSet
        da.Fill(ds, "retirada")
        DataGridView1.DataSource = ds.Tables("retirada")

        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False

        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indexes follow the select list: `pedido`, `produto`, `cliente`, `nome`, `Data`,
        ' `valor`, `qte`. `qte` at index 6 keeps its default width.
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        'Nome
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(3).Width = 400
        'Data
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(4).Width = 80

        'Total
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).Width = 80
        Dim Linha As DataGridViewRow
        For Each Linha In Me.DataGridView1.Rows
            ' Only positive values are summed, so zero and negative rows are skipped. For example,
            ' rows of 12.50, 0.00 and -3.00 give a total of 12.50.
            If DataGridView1.Rows(Linha.Index).Cells("valor").Value > 0 Then
                Total += DataGridView1.Rows(Linha.Index).Cells("valor").Value

            End If
        Next
        Label3.Text = "Total R$ " & FormatNumber(Total, 2)
        ' Appends the period and total to `logRetira.dat` after each successful load.
        MeuLog.log(Now & " - lista de retiras do período de: " & DataIni.Value & " a " & DataFim.Value & " total: " & FormatNumber(Total, 2), "logRetira.dat")

        Finally
        ' Runs even when the fill fails. The connection closes, but the exception still reaches
        ' `Button3_Click`.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
        End Try

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub FrmGerenciarData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' alterar data dos pedidos


        If MsgBox("Alterar todos os pedidos selecionados ?", 4 + 32) = vbNo Then
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        ' Counts only updates that ran without error. A failing row shows its own message, and the
        ' loop goes on to the next selected row.
        ContadorProd = 0

        For Each r In DataGridView1.Rows
            If r.Selected = True Then

                ' Under `TipoBcoDados` "SQL" the new date is sent as a 'yyyyMMdd' string,
                ' otherwise as an Access `#` literal. The same `AlterarData` value goes to every
                ' selected row.
                If TipoBcoDados = "SQL" Then

                    sql = "update retirada Set data='" & Format(AlterarData.Value, "yyyyMMdd") & "' where pedido=?" & _
                               "   and produto=? and cliente= ?"

                Else



                    sql = "update retirada Set data=#" & Format(AlterarData.Value, "yyyy/MM/dd") & "# where pedido=?" & _
                         "   and produto=? and cliente= ?"
                End If

                Try


                    cmd = New OleDbCommand(sql, Conexao)
                    ' Cells 0, 1 and 2 supply `pedido`, `produto` and `cliente`, in the same order
                    ' as the `?` marks in the where clause.
                    cmd.Parameters.AddWithValue("?", DataGridView1.Rows(r.index).Cells(0).Value)
                    cmd.Parameters.AddWithValue("?", DataGridView1.Rows(r.index).Cells(1).Value)
                    cmd.Parameters.AddWithValue("?", DataGridView1.Rows(r.index).Cells(2).Value)
                    cmd.ExecuteNonQuery()
                    'tratar log
                    MeuLog.log(Now & " - " & sql, "logRetira.dat")
                    'incrementa numero de produtos retirados
                    ContadorProd += 1
                Catch ex As Exception
                    MsgBox("erro: " & Err.Description)
                End Try

            End If 'r.selected

        Next r
        MsgBox("Operação concluída, foram atualizados " & ContadorProd)
        Conexao.Close()
    End Sub

    Private Sub DataIni_ValueChanged(sender As Object, e As EventArgs) Handles DataIni.ValueChanged
        ' Changing the start date moves the end date to the same day, so the period begins as a
        ' single day until `DataFim` is changed.
        DataFim.Value = DataIni.Value
    End Sub
End Class
