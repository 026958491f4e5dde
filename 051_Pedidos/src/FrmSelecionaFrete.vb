' Lets the user pick one carrier's freight quote for the order open in frmTelaPedidos and add it
' to that order as a line item. On load, a Frete object from Frete_Calcular calculates freight for
' the order number in frmTelaPedidos. A grid is then filled with one row per carrier whose result
' in Municípios is set, and the weight and volume boxes are filled too. On confirm, the selected
' row's value is inserted into Pedido1 through the shared ConexaoWped connection, using the shared
' Sql, cmd, Lançamento and TabelaTabela1 values. The order form is then refreshed, and its weight,
' volumes, total and carrier are updated.
Imports Frete_Calcular

Public Class FrmSelecionaFrete
    ''' <summary>
    ''' Closes the form without touching the order.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub FrmSelecionaFretes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Objeto As New Frete_Calcular.Frete
        ' Uses "Manual" mode when the CEP box on the CalcularFrete form has any non-blank text,
        ' and "Pedido" mode otherwise.
        If CalcularFrete.txtCep.Text.Trim <> "" Then
            Objeto.CalcularFretePedido(CódigoDaEmpresa, Val(frmTelaPedidos.txtPedNumTB1.Text), "Manual")
        Else
            Objeto.CalcularFretePedido(CódigoDaEmpresa, Val(frmTelaPedidos.txtPedNumTB1.Text), "Pedido")
        End If

        ' If no result came back, the grid and the weight and volume boxes are left as they are.
        If Objeto.Municípios Is Nothing Then Exit Sub

        ' Clearing columns first lets the three named columns below be built fresh each time the
        ' form loads.
        DataGridViewSelecionarFrete.Columns.Clear()
        DataGridViewSelecionarFrete.GridColor = Color.Red
        DataGridViewSelecionarFrete.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewSelecionarFrete.BackgroundColor = Color.LightGray
        DataGridViewSelecionarFrete.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewSelecionarFrete.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewSelecionarFrete.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewSelecionarFrete.AllowUserToResizeColumns = False
        DataGridViewSelecionarFrete.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewSelecionarFrete.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridViewSelecionarFrete.AllowUserToAddRows = False 'desabilita novas linhas
        DataGridViewSelecionarFrete.AllowUserToDeleteRows = False
        ' The user cannot edit cells and can select only one whole row, so a selection is always
        ' one carrier's quote.
        DataGridViewSelecionarFrete.EditMode = DataGridViewEditMode.EditProgrammatically
        DataGridViewSelecionarFrete.MultiSelect = False
        DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        DataGridViewSelecionarFrete.Rows.Clear()
        DataGridViewSelecionarFrete.Columns.Add("Transportadora", "Transportadora")
        DataGridViewSelecionarFrete.Columns.Add("Frete", "Frete")
        DataGridViewSelecionarFrete.Columns.Add("Prazo", "Prazo")

        DataGridViewSelecionarFrete.Columns("Transportadora").Width = 140
        DataGridViewSelecionarFrete.Columns("Frete").Width = 100
        DataGridViewSelecionarFrete.Columns("Frete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewSelecionarFrete.Columns("Prazo").Width = 60
        DataGridViewSelecionarFrete.Columns("Prazo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' A carrier gets a row only when its object in Municípios is not Nothing. The values fill
        ' the columns in the order they were added: name, freight value, delivery time.
        If Objeto.Municípios.Welranex IsNot Nothing Then DataGridViewSelecionarFrete.Rows.Add("Welranex", Objeto.Municípios.VFreteWelranex, Objeto.Municípios.Welranex_Prazo)
        If Objeto.Municípios.Rodomax IsNot Nothing Then DataGridViewSelecionarFrete.Rows.Add("Rodomax", Objeto.Municípios.VFreteRodomax, Objeto.Municípios.Rodomax_Prazo)
        If Objeto.Municípios.Sedex IsNot Nothing Then DataGridViewSelecionarFrete.Rows.Add("Sedex", Objeto.Municípios.VFreteSedex, Objeto.Municípios.Sedex_Prazo)
        If Objeto.Municípios.TNT IsNot Nothing Then DataGridViewSelecionarFrete.Rows.Add("TNT", Objeto.Municípios.VFreteTNT, Objeto.Municípios.TNT_Prazo)
        txtPeso.Text = Objeto.Municípios.Peso
        txtVolume.Text = Objeto.Municípios.Volumes
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Continues only when exactly one row is selected.
        If DataGridViewSelecionarFrete.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Frete.", vbInformation)
            Exit Sub
        End If

        If DataGridViewSelecionarFrete.SelectedRows.Count > 1 Then
            MsgBox("Selecionar somente um valor de Frete.", vbInformation)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        ' Every row is visited, but only the selected one inserts the freight line.
        For Each Linhas In DataGridViewSelecionarFrete.Rows
            If Linhas.selected Then
                ' Called before the insert, ahead of reading the shared Lançamento value used as a
                ' parameter below.
                frmTelaPedidos.VerificarLançamento("pedido1")
                ' The freight line uses product code "01000", which is also the Produto parameter
                ' of the insert.
                frmTelaPedidos.txtCodProdTB1.Text = "01000"
                frmTelaPedidos.txtDescriProdTB1.Text = "FRETE(MP)"

                ' OleDb binds "?" placeholders by position, so the AddWithValue calls must stay in
                ' this order: Produto, Lançamento, Cliente, valor, total, Data, tabela. Quantity
                ' is fixed at 1 and discount at 0.
                Sql = " INSERT INTO Pedido1(Produto, Lançamento, Descrição, Cliente, Qte, valor, Desconto, total, Data, pagto, Status, PerIcms, PerIpi, ValIcms, ValIpi, tabela, Descrição2, faturar, faturado, faltas)"
                Sql = Sql & "values (?, ?,'FRETE(MP)', ? , '1', ?,"
                Sql = Sql & "'0', ?, ?,"
                Sql = Sql & "0,0,'0','0','0','0', ?,' ','1','0','0')"
                Try
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                    If ConexaoWped.State = ConnectionState.Closed Then ConexaoWped.Open()
                    cmd.CommandText = Sql
                    cmd.Parameters.AddWithValue("@Produto", frmTelaPedidos.txtCodProdTB1.Text)
                    cmd.Parameters.AddWithValue("@Lancamento", CStr(Lançamento))
                    cmd.Parameters.AddWithValue("@Cliente", frmTelaPedidos.txtCodClienteTB1.Text)
                    ' Unit value and total both get the freight value, which matches the fixed
                    ' quantity of 1.
                    cmd.Parameters.AddWithValue("@Valor", CStr(DataGridViewSelecionarFrete.Rows(Linhas.index).Cells("frete").Value))
                    cmd.Parameters.AddWithValue("@Total", CStr(DataGridViewSelecionarFrete.Rows(Linhas.index).Cells("frete").Value))
                    ' The date is sent as day/month/year text.
                    cmd.Parameters.AddWithValue("@Data", Format(Today, "dd/MM/yyyy"))
                    cmd.Parameters.AddWithValue("@Tabela", CStr(TabelaTabela1))
                    cmd.ExecuteNonQuery()
                    ' Waits three seconds before the order form reloads its items.
                    Threading.Thread.Sleep(3000)
                    frmTelaPedidos.AdicionaProdWped01_TB1()
                    frmTelaPedidos.AtualizaTela_TB1()
                    frmTelaPedidos.TxtPesoBruto.Text = txtPeso.Text
                    frmTelaPedidos.TxtVolumes.Text = txtVolume.Text
                    ' The freight is added to the displayed total and reformatted with two
                    ' decimals. For example, a total of 100 with a freight of 25.5 shows 125.50 in
                    ' currency format.
                    frmTelaPedidos.lblTotalPedido.Text = FormatCurrency(CDbl(frmTelaPedidos.lblTotalPedido.Text) + CDbl(DataGridViewSelecionarFrete.Rows(Linhas.index).Cells("frete").Value), 2)
                    ' Maps the grid's carrier name, uppercased, to the carrier text shown on the
                    ' order form. A name not listed here leaves the combo unchanged.
                    Select Case DataGridViewSelecionarFrete.Rows(Linhas.index).Cells("Transportadora").Value.ToString.ToUpper
                        Case "WELRANEX"
                            frmTelaPedidos.cboxTransporteTB1.Text = "TAM LINHAS AEREAS S/A"
                        Case "TNT"
                            frmTelaPedidos.cboxTransporteTB1.Text = "TNT MERCURIO CAR. E ENC. EXPRESSAS S/A"
                        Case "SEDEX"
                            frmTelaPedidos.cboxTransporteTB1.Text = "EMPRESA BRAS. DE CORREIOS E TELEGRAFOS"
                        Case "RODOMAX"
                            frmTelaPedidos.cboxTransporteTB1.Text = "RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA"
                    End Select
                    frmTelaPedidos.Refresh()
                    MsgBox("Valor do frete incluido no pedido.", vbInformation)
                    Me.Close()
                Catch ex As Exception
                    ' After this message the loop goes on, and the form is still closed at the end
                    ' of the handler.
                    MsgBox("Erro Gerando Lançamento do Frete no Pedido. " & Err.Description)
                End Try
            End If
            ' Runs for every row of the loop, selected or not.
            ConexaoWped.Close()
            Cursor = Cursors.Default
        Next
        Me.Close()
    End Sub

End Class
