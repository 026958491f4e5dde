' Searches received-invoice items for one entry date, with optional invoice, supplier, product and
' reference filters, and shows them in a grid; it also lets the user post the selected lines
' against purchase orders. Button1 builds the query and fills DataGridView1. Button2 reads the
' grid rows by column position and appends a compras3 line for each selected row. Button3 resets
' the filters. The handlers share the grid and variables such as MySql, Conexao, cmd and Contador,
' so Button2 depends on the column order that Button1's SELECT produces.
Imports System.Data.OleDb
Public Class explorarItens

    ''' <summary>
    ''' Changing the date does not run the query again; results refresh only when Button1 is
    ''' clicked.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataInicial.ValueChanged


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Cursor = Cursors.WaitCursor
        Dim filtros As New List(Of Object)
        ' The date is cut by character position from the picker value's string form, assumed to be
        ' dd/mm/yyyy. SQL mode rebuilds it as a quoted yyyy/mm/dd string, and the other mode as a
        ' #mm/dd/yyyy# literal.
        If TipoBcoDados = "SQL" Then
            MySql = "select convert(char,DataEntrada,103) as [Entrada], NFiscal as [Nota Fiscal], CodFor as Código, forn_razao as [Fornecedor], CodItem as Produto,produtos.estoque_referência as Referência, Descrição,Qte as Qtde,PedidoCompra,ItemPedidoCompra  from  itens_in,fornecedores,Produtos "
            MySql = MySql & " where produtos.estoque_codigo=itens_in.coditem and  codfor=forn_codigo and  flag <>'0' and dataentrada = '" & Mid(DataInicial.Value, 7, 4) & "/" & Mid(DataInicial.Value, 4, 2) & "/" & Mid(DataInicial.Value, 1, 2) & "' "
        Else
            MySql = "select DataEntrada as [Entrada], NFiscal as [Nota Fiscal], CodFor as Código, forn_razao as [Fornecedor], CodItem as Produto,produtos.estoque_referência as Referência, Descrição,Qte as Qtde,PedidoCompra,ItemPedidoCompra  from  itens_in,fornecedores,Produtos "
            MySql = MySql & " where produtos.estoque_codigo=itens_in.coditem and  codfor=forn_codigo and  flag <>'0' and dataentrada = #" & Mid(DataInicial.Value, 4, 2) & "/" & Mid(DataInicial.Value, 1, 2) & "/" & Mid(DataInicial.Value, 7, 4) & "# "
        End If
        ' Each optional filter appends a positional ? and adds its value to filtros in the same
        ' order. OleDb binds parameters by position, so the text and the list must stay in step.
        If Trim(TxtNotaFiscal.Text) <> "" Then
            MySql = MySql & " and nfiscal = ?"
            filtros.Add(Trim(TxtNotaFiscal.Text))
        End If
        If Trim(txtfornecedor.Text) <> "" Then
            MySql = MySql & " and codfor = ?"
            ' Val keeps only the leading digits, so "12a" filters on 12 and non-numeric text
            ' filters on 0.
            filtros.Add(Val(Trim(txtfornecedor.Text)))
        End If
        If Trim(txtProduto.Text) <> "" Then
            MySql = MySql & " and coditem = ?"
            filtros.Add(Trim(txtProduto.Text))
        End If
        If Trim(txtreferência.Text) <> "" Then
            MySql = MySql & " and estoque_referência = ?"
            filtros.Add(Trim(txtreferência.Text))
        End If

        ' Parameters are added in list order, matching the placeholders appended above.
        da = New OleDbDataAdapter(MySql, Conexao)
        For Each filtro As Object In filtros
            da.SelectCommand.Parameters.AddWithValue("?", filtro)
        Next
        ds = New DataSet
        da.Fill(ds, "itens_in")
        DataGridView1.DataSource = ds.Tables("itens_in")
        With DataGridView1.RowTemplate
            .Height = 40
            .MinimumHeight = 40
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

        ' Widths are set by index, following the SELECT column order; index 7 is Qtde, which is
        ' right-aligned. Reordering the SELECT shifts these indexes and the cell indexes read in
        ' Button2.
        DataGridView1.Columns(0).Width = 80
        DataGridView1.Columns(1).Width = 80
        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(3).Width = 300
        DataGridView1.Columns(4).Width = 50
        DataGridView1.Columns(5).Width = 150
        DataGridView1.Columns(6).Width = 400
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Cursor = Cursors.Default
        'Atualiza Pedido : Alimenta Saldo
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nenhum Registro Foi Selecionado", MsgBoxStyle.Information, "Garmevio!")
        Else
            ' Contador counts successful inserts across all selected rows.
            Contador = 0
            For Each row As DataGridViewRow In DataGridView1.Rows

                If row.Selected Then

                    ' Column 8 is PedidoCompra. When it is null, the order typed in
                    ' txtPedidoCompra is used instead. When both are missing, the row is skipped
                    ' after a message.
                    If Not IsDBNull(row.Cells(8).Value) Then
                        ws_pedidoCompra = Trim(row.Cells(8).Value)
                    ElseIf Trim(txtPedidoCompra.Text) <> "" Then

                        ws_pedidoCompra = Trim(txtPedidoCompra.Text)
                    Else
                        MsgBox("Pedido de Compra Inválido.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                        ws_pedidoCompra = ""

                    End If

                    If ws_pedidoCompra <> "" Then
                        ' The product is matched on column 5 (Referência). Because rows come back
                        ' by lançamento ascending, after the loop ComprasLançamento holds the
                        ' number of matching lines and ComprasSaldo holds quantidade minus
                        ' QtdeRecebida of the last one. For example, a last line with 100 ordered
                        ' and 40 received gives 60.
                        MySql = "select * from compras3 where codproduto = ? and número= ? order by lançamento asc "
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("?", Trim(row.Cells(5).Value))
                        cmd.Parameters.AddWithValue("?", Trim(ws_pedidoCompra))
                        Try
                            MyDRItens = cmd.ExecuteReader()
                            ComprasLançamento = 0
                            ComprasSaldo = 0
                            If MyDRItens.HasRows = True Then
                                While MyDRItens.Read
                                    ComprasLançamento = ComprasLançamento + 1
                                    ComprasSaldo = MyDRItens!quantidade - MyDRItens!QtdeRecebida
                                End While
                            End If
                            MyDRItens.Close()
                        Catch ex As Exception
                            MsgBox("Erro Processando Registro de Compras, Não Atualizado: " & Err.Description)
                            ' Leaving here skips the remaining rows and the final count message.
                            Exit Sub

                        End Try

                        ' Without an existing order line, nothing is inserted for this row.
                        ' Otherwise the new line takes the count read as its lançamento, the
                        ' remaining balance as text for Quantidade, the grid's entry date for
                        ' DataEntrega, and the row's Qtde for QtdeRecebida.
                        If ComprasLançamento > 0 Then
                            MySql = " INSERT INTO compras3 (Número,lançamento,CodProduto,DataEntrega,Quantidade,QtdeRecebida)"
                            MySql = MySql & " VALUES(?,?,?,?,?,?)"
                            cmd = New OleDbCommand(MySql, Conexao)
                            cmd.Parameters.AddWithValue("?", Trim(ws_pedidoCompra))
                            cmd.Parameters.AddWithValue("?", ComprasLançamento)
                            cmd.Parameters.AddWithValue("?", Trim(row.Cells(5).Value))
                            cmd.Parameters.AddWithValue("?", Trim(row.Cells(0).Value))
                            cmd.Parameters.AddWithValue("?", CStr(ComprasSaldo))
                            ' Concatenating with an empty string turns a null Qtde into an empty
                            ' string.
                            cmd.Parameters.AddWithValue("?", "" & row.Cells(7).Value)
                            Try
                                cmd.ExecuteNonQuery()
                                Contador = Contador + 1
                                ' A confirmation appears for each inserted row. A failed insert
                                ' only shows a message, and the loop moves on to the next row.
                                MsgBox("Operação Concluída!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                            Catch ex As Exception
                                MsgBox("Erro Durante Atualização de Itens de entrada. " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                            End Try


                        End If
                    End If
                End If
            Next
        End If
        ' This runs in both branches, and when the grid is empty Contador is not reset first.
        MsgBox("Foram Processados " & Contador & " Registros.")

    End Sub

    ''' <summary>
    ''' Clears every filter, sets the date to today and unbinds the grid, so Button2 finds no rows
    ''' until the next search.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        txtfornecedor.Text = ""
        TxtNotaFiscal.Text = ""
        txtProduto.Text = ""
        DataInicial.Value = Today()
        txtreferência.Text = ""
        DataGridView1.DataSource = Nothing
    End Sub
End Class
