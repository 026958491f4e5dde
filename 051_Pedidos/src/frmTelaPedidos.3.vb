' Loads a saved order into the order-entry screen and writes its item lines into the Pedido1 table
' so the grid can show them. Opedidos.ConsultarPedido returns a list in which entry 0 is the
' header, which fills the header controls, and entries 1 to Count-1 are the item lines. How the
' lines are written depends on settings read through Fu_le_Meuini and the shared AgruparItensINI
' and BaixarEstoquePedidoINI values. When another order is already in the grid, the user can
' append the new lines to it or replace it. The work shares form-level state (ListadePedidos,
' Produtos, Lançamento, Agrupamento, ws_Tabela, Sql, cmd) and the ConexaoWped connection. Each
' insert path ends by calling AtualizaTela_TB1 to redraw the grid, and most paths then call
' ChamaCliente_TB1 for the client.
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Math
Imports System.ServiceModel
Imports BarcodeLib
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.Compatibility.VB6


Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    'Funcao TelaPedidos TB1 - Retirada do Pedidos 

    Sub ChamaPedido_TB1()
        'Pesquisa pedido no banco de dados

        ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
        ' When the lookup returns Nothing, the method stops before any control is touched, so the
        ' screen keeps whatever it showed before.
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido Não Encontrado.", vbCritical)
            Exit Sub
        End If
        ''Verifica se pedido já foi impresso
        ws_impresso = False
        ' ws_impresso is reset to False first, so only an order whose header field Impresso is
        ' exactly "1" leaves it True for later code.
        If ListadePedidos.Item(0).Impresso = "1" Then ws_impresso = True

        ' The block applies only when the header operation equals CodOperaçãoRetira. The setting
        ' is trimmed and upper-cased, so " s" also blocks. The order number box is then cleared
        ' and nothing is loaded.
        If ListadePedidos.Item(0).Operação = CodOperaçãoRetira Then ' CODIGO DE OPERACAO DE RETIRA. 
            If Fu_le_Meuini("pedido", "NaoPermitirAbrirRetira", 3).Trim.ToUpper = "S" Then
                MsgBox("Operação não permitida para Retira.", vbInformation)
                txtPedNumTB1.Text = ""
                Exit Sub
            End If
        End If
        ' Index 0 holds the header, so only its tabela field is kept in Tabela. The loop below
        ' starts at 1 and runs only over the item lines; a list holding only the header gives no
        ' iterations.
        Tabela = ListadePedidos.Item(0).tabela       ' carrega tabela do pedido aberto... 
        For ic = 1 To ListadePedidos.Count - 1
            ' Lines saved without a description take the catalog description of their product
            ' code. If the product is not found, the description becomes a single space, so later
            ' Trim checks and string concatenation never see an empty value.
            If Trim(ListadePedidos.Item(ic).Descrição) = "" Then
                ' BUSCA DESCRICAO SE ESTIVER VAZIO!!!
                Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(ic).produto)
                If Produtos IsNot Nothing Then
                    ListadePedidos.Item(ic).Descrição = Produtos.estoque_descrição
                Else
                    ListadePedidos.Item(ic).Descrição = " "
                End If
            End If

        Next

        ' PREENCHE ALGUMAS AREAS DA TELA COM OS DADOS DO PEDIDOS
        ' RECUPERA INFORMACOES DO CABECALHO E PREENCHE TELA DE DIGITACAO
        If ListadePedidos.Item(0).Operação = 0 Then
            ' An operation code of 0 is stored back as 1 before the combo is set. This way the
            ' combo always gets a real value, and the same header field is also reused below.
            ListadePedidos.Item(0).Operação = 1
        End If
        cboxOperacaoTB1.SelectedValue = ListadePedidos.Item(0).Operação
        ' The alert text goes onto FrmLembrete now, but the dialog itself is shown only at the end
        ' of the method, after the lines have been written.
        If ListadePedidos.Item(0).Alerta.Trim <> "" Then
            FrmLembrete.txtLembrete.Text = ListadePedidos.Item(0).Alerta
        Else
            FrmLembrete.txtLembrete.Text = ""
        End If
        TxtVolumes.Text = ListadePedidos.Item(0).Volume
        TxtPesoBruto.Text = ListadePedidos.Item(0).PesoBruto

        txtPedCliTB1.Text = ListadePedidos.Item(0).SeuPedido.Trim
        TxtOrdemDeCompra.Text = ListadePedidos.Item(0).OrdemDeCompra

        ' The operation combo gets its value a second time here, as a trimmed string, whenever the
        ' header field is not DBNull.
        If Not IsDBNull(ListadePedidos.Item(0).Operação) Then
            cboxOperacaoTB1.SelectedValue = Trim(ListadePedidos.Item(0).Operação)
        End If
        cboxVendedorTB1.SelectedValue = Trim(ListadePedidos.Item(0).vendedor)
        If Not IsDBNull(ListadePedidos.Item(0).tabela) Then
            ' Val turns the stored table code into a number. The Select Case near the end maps 1,
            ' 2 and 3 to a label; any other value leaves the table combo text unchanged.
            ws_Tabela = Val(ListadePedidos.Item(0).tabela)
        End If

        If Not IsDBNull(ListadePedidos.Item(0).Representante) Then
            cboxRepresentante.SelectedValue = Trim(ListadePedidos.Item(0).Representante)
            ' FormatNumber with 2 decimals shows a commission of 3.5 as 3.50, using the current
            ' culture's separators. With no representative, the commission box shows 0.
            txtComissaoRepresentante.Text = FormatNumber(Trim(ListadePedidos.Item(0).ComissRepres), 2)
        Else
            txtComissaoRepresentante.Text = 0
        End If
        If Not IsDBNull(ListadePedidos.Item(0).comissao) Then
            txtComissaoVendedor.Text = FormatNumber(Trim(ListadePedidos.Item(0).comissao), 2)
        Else
            txtComissaoVendedor.Text = 0
        End If
        ' A Date that equals Nothing is the default date, so the picker is only moved when the
        ' order has a real delivery date.
        If ListadePedidos.Item(0).DatadeEntrega <> Nothing Then
            DataEntrega.Value = ListadePedidos.Item(0).DatadeEntrega
        End If
        If Not IsDBNull(ListadePedidos.Item(0).Condição) Then
            cboxCondPagtoTB1.SelectedValue = Trim(ListadePedidos.Item(0).Condição)
        End If
        If Not IsDBNull(ListadePedidos.Item(0).Transporte) Then
            ' Val followed by CInt turns the stored carrier code into an integer. For example, "7"
            ' becomes 7, which must match the combo's value type for the selection to take effect.
            cboxTransporteTB1.SelectedValue = CInt(Val(ListadePedidos.Item(0).Transporte))
        Else
            cboxTransporteTB1.SelectedValue = 0
        End If
        If Not IsDBNull(ListadePedidos.Item(0).StatusPedido) Then
            ComboStatus1.SelectedValue = Trim(ListadePedidos.Item(0).StatusPedido)
        Else
            ComboStatus1.SelectedValue = 0
        End If
        If Not IsDBNull(ListadePedidos.Item(0).TipoPedido) Then
            ComboTipoPedido.SelectedValue = Trim(ListadePedidos.Item(0).TipoPedido)
        Else
            ComboTipoPedido.SelectedValue = 0
        End If
        TxtCustoPedido.Text = FormatNumber(ListadePedidos.Item(0).CustoPedido, 2)
        DataPedido.Value = ListadePedidos.Item(0).data
        ' The trailing space is appended even when obs is empty.
        txtObsTB1.Text = ListadePedidos.Item(0).obs & " "

        ' The payment code picks a fixed "NN=Name" entry in the payment combo. Codes 6 to 9, 20 to
        ' 89 and the others not listed clear the selection instead of picking a wrong entry.
        Select Case ListadePedidos.Item(0).FormaPagto
            Case 1
                ComboFormaPag.Text = "01=Dinheiro"
            Case 2
                ComboFormaPag.Text = "02=Cheque"
            Case 3
                ComboFormaPag.Text = "03=Cartão de Crédito"
            Case 4
                ComboFormaPag.Text = "04=Cartão de Débito"
            Case 5
                ComboFormaPag.Text = "05=Crédito Loja"
            Case 10
                ComboFormaPag.Text = "10=Vale Alimentação"
            Case 11
                ComboFormaPag.Text = "11=Vale Refeição"
            Case 12
                ComboFormaPag.Text = "12=Vale Presente"
            Case 13
                ComboFormaPag.Text = "13=Vale Combustível"
            Case 14
                ComboFormaPag.Text = "14=Duplicata Mercantil"
            Case 15
                ComboFormaPag.Text = "15=Boleto Bancário"
            Case 16
                ComboFormaPag.Text = "16=Depósito Bancário"
            Case 17
                ComboFormaPag.Text = "17=Pagamento Instantâneo (PIX)"
            Case 18
                ComboFormaPag.Text = "18=Transferência bancária, Carteira Digital"
            Case 19
                ComboFormaPag.Text = "19=Programa de fidelidade, Cashback, Crédito Virtual"
            Case 90
                ComboFormaPag.Text = "90=Sem Pagamento"
            Case 99
                ComboFormaPag.Text = "99=Outros"
            Case Else
                ComboFormaPag.SelectedIndex = -1
        End Select

        ' The screen is repainted here so the header is visible before the database work below,
        ' which can take a while.
        Me.Refresh()
        Try

            ' When the Acumular setting is "S", a grid that still has rows means another order is
            ' on screen, and the user chooses between appending and replacing.
            If UCase(Trim(Fu_le_Meuini("Pedido", "Acumular", 3))) = "S" Then
                If DataGridviewPedido1.Rows.Count <> 0 Then
                    If MsgBox("Deseja Acumular os Ítens deste Pedido?", vbQuestion + vbYesNo, "Atenção!") = vbYes Then
                        ' Agrupamento is only ever set to True in this method and never cleared.
                        ' At the end it forces the operation text to NOTA.
                        If BaixarEstoquePedidoINI = "S" Then
                            Agrupamento = True
                        End If
                        ' With AgruparItensINI = "S" the append branch writes nothing. Any value
                        ' other than "S" or "N" also writes nothing. In both cases flow continues
                        ' to ChamaCliente_TB1.
                        If AgruparItensINI = "S" Then

                        ElseIf AgruparItensINI = "N" Then
                            ' The order is read again, so any descriptions filled in earlier are
                            ' lost and must be looked up again inside the loop.
                            ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
                            If ListadePedidos Is Nothing Then
                                MsgBox("Pedido Não Encontrado.", vbCritical)
                                Exit Sub
                            End If
                            'VERIFICA SE CLIENTES SÃO IGUAIS
                            If CDbl(txtCodClienteTB1.Text) <> ListadePedidos.Item(0).cliente Then
                                ' The client code on screen still belongs to the order already in
                                ' the grid. A return of 7 (vbNo) cancels the append. An empty or
                                ' non-numeric client box makes CDbl throw, which is caught by the
                                ' outer Catch.
                                If MsgBox("Atenção! Cliente são diferentes, confirma agrupamento?",
                                          vbQuestion + vbYesNo) = 7 Then ' resposta não!!
                                    MsgBox("Operação cancelada.", vbInformation)
                                    Exit Sub
                                End If
                            End If
                            ' The connection is opened only if it is closed, so an already-open
                            ' connection is reused rather than opened twice.
                            If ConexaoWped.State = ConnectionState.Closed Then
                                ConexaoWped.Open()
                            End If

                            ' VerificarLançamento is called before the loop; the appended lines
                            ' are numbered from the shared Lançamento value, starting right after
                            ' it returns.
                            VerificarLançamento("pedido1")

                            For ic = 1 To ListadePedidos.Count - 1
                                If Trim(ListadePedidos.Item(ic).Descrição) = "" Then
                                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(ic).produto)
                                    If Produtos IsNot Nothing Then ListadePedidos.Item(ic).Descrição = Produtos.estoque_descrição
                                End If

                                Dim ValoresItem As New List(Of String)
                                ' OleDb binds "?" placeholders by position, not by name. The
                                ' strings in ValoresItem must therefore be added in the same order
                                ' as the "?" marks appear: produto, Descrição, Descrição2, obs
                                ' (only when the line is cancelled), then CanceladoObs. The other
                                ' values are pasted into the text as literals.
                                Sql = " INSERT INTO Pedido1(Produto, lançamento,descrição, Cliente, qte, valor, desconto, total, Data, pagto, Status,"
                                ' This append column list has no faturar, faturado or Faltas
                                ' columns, unlike the inserts in the other branches.
                                Sql &= " PerIcms, PerIpi, ValIcms, ValIpi, tabela,DataDeEntrega,descrição2,volume,NotaFiscal,Emissão,Orçamento,cancelado,DataCancelado,Obs,CanceladoObs,ItemCompra)"
                                Sql &= "values (?," & Lançamento & ",?, '" _
                                        & ListadePedidos.Item(ic).cliente & "','" _
                                      & ListadePedidos.Item(ic).qte & "','" & ListadePedidos.Item(ic).valor & "',"
                                ValoresItem.Add(ListadePedidos.Item(ic).produto & "")
                                ValoresItem.Add(ListadePedidos.Item(ic).Descrição & "")

                                ' The line total is qte × valor − desconto. For example, qte 3,
                                ' valor 10 and desconto 5 give 25. The Data column gets today's
                                ' date as dd/MM/yyyy, not the original order date.
                                Sql &= "'" & ListadePedidos.Item(ic).desconto & "','" & ListadePedidos.Item(ic).qte * ListadePedidos.Item(ic).valor - ListadePedidos.Item(ic).desconto _
                                & "','" & Support.Format(Today, "dd/MM/yyyy") & "', " & ListadePedidos.Item(ic).Pagto & ","
                                Sql &= ListadePedidos.Item(ic).status & ",'" & ListadePedidos.Item(ic).PerIcms & "','" _
                                    & ListadePedidos.Item(ic).PerIpi & "','" & ListadePedidos.Item(ic).ValIcms & "','" & ListadePedidos.Item(ic).ValIpi & "','"

                                Sql &= ListadePedidos.Item(ic).tabela & "','" & ListadePedidos.Item(ic).DatadeEntrega & "',?,'" _
                                    & ListadePedidos.Item(ic).Volume & "','" & ListadePedidos.Item(ic).NotaFiscal & "','" & ListadePedidos.Item(ic).Emissão & "','" _
                                    & ListadePedidos.Item(ic).Orçamento & "'," & ListadePedidos.Item(ic).Cancelado & ","
                                ValoresItem.Add(ListadePedidos.Item(ic).Descrição2 & "")

                                ' A DataCancelado equal to the default date means the line has no
                                ' cancellation. The column then gets null and obs becomes a
                                ' literal space with no placeholder. Otherwise both the date and a
                                ' "?" for obs are added, which keeps the parameter count in step
                                ' with the list.
                                If ListadePedidos.Item(ic).DataCancelado = #12:00:00 AM# Then
                                    Sql &= "null,' '"
                                Else
                                    Sql &= "'" & ListadePedidos.Item(ic).DataCancelado & "',?"
                                    ValoresItem.Add(ListadePedidos.Item(ic).obs & " ")
                                End If

                                Sql &= ",?,'" & ListadePedidos.Item(ic).ItemCompra & "'"
                                ValoresItem.Add(ListadePedidos.Item(ic).CanceladoObs & "")
                                Sql &= ")"

                                ' A failed insert only shows a message. The loop then goes on to
                                ' the next line, and Lançamento is still incremented.
                                Try
                                    cmd = New OleDbCommand(Sql, ConexaoWped)
                                    cmd.CommandText = Sql
                                    For Each Valor As String In ValoresItem
                                        cmd.Parameters.AddWithValue("?", Valor)
                                    Next
                                    cmd.ExecuteNonQuery()
                                Catch ex As Exception
                                    MsgBox("erro inserindo lançamento. " & Err.Description, vbCritical)
                                End Try

                                ' The client box is overwritten for each line whose client is not
                                ' "0", so the last such line wins. The "#00000" format pads a code
                                ' such as 42 to 00042.
                                If ListadePedidos.Item(ic).cliente <> "0" Then
                                    txtCodClienteTB1.Text = Support.Format(ListadePedidos.Item(ic).cliente, "#00000")
                                End If
                                ' Incrementing after each line gives the appended lines
                                ' consecutive numbers. For example, a start of 5 with three lines
                                ' gives 5, 6 and 7.
                                Lançamento += 1
                            Next ' PROXIMO IT

                            ConexaoWped.Close()

                            MsgBox("Pedido agrupado.", vbInformation)

                            ' AtualizaTela_TB1 reloads the grid, so the appended lines appear
                            ' together with those already there.
                            AtualizaTela_TB1()

                        End If

                    Else
                        ' Declining the append replaces the screen with this order: the form and
                        ' the grid are cleared before the lines are written.
                        LimparTelaPedidos_TB1()
                        DataGridviewPedido1.DataSource = Nothing
                        Me.Refresh()

                        ' The order is read again because LimparTelaPedidos_TB1 has just run; the
                        ' descriptions are refilled inside the loop below.
                        ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
                        If ListadePedidos Is Nothing Then
                            MsgBox("Pedido Não Encontrado.", vbCritical)
                            Exit Sub
                        End If

                        If ConexaoWped.State = ConnectionState.Closed Then
                            ConexaoWped.Open()
                        End If

                        For ic = 1 To ListadePedidos.Count - 1
                            If Trim(ListadePedidos.Item(ic).Descrição) = "" Then
                                Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(ic).produto)
                                If Produtos IsNot Nothing Then ListadePedidos.Item(ic).Descrição = Produtos.estoque_descrição
                            End If

                            Dim ValoresItem As New List(Of String)
                            Sql = " INSERT INTO Pedido1(Produto, lançamento,descrição, Cliente, qte, valor, desconto, total, Data, pagto, Status,"
                            Sql &= " PerIcms, PerIpi, ValIcms, ValIpi, tabela,DataDeEntrega,descrição2,faturar,faturado,Faltas,volume,NotaFiscal,Emissão,orçamento,cancelado,DataCancelado,obs,CanceladoObs,ItemCompra)"
                            ' In this path each line is numbered by its index ic, so the lines of
                            ' the loaded order are written as 1, 2, 3 and so on, unlike the append
                            ' path, which continues from Lançamento.
                            Sql &= "values (?," & ic & ",?, '" _
                                    & ListadePedidos.Item(ic).cliente & "','" _
                                  & ListadePedidos.Item(ic).qte & "','" & ListadePedidos.Item(ic).valor & "',"
                            ValoresItem.Add(ListadePedidos.Item(ic).produto & "")
                            ValoresItem.Add(ListadePedidos.Item(ic).Descrição & "")

                            Sql &= "'" & ListadePedidos.Item(ic).desconto & "','" & ListadePedidos.Item(ic).qte * ListadePedidos.Item(ic).valor - ListadePedidos.Item(ic).desconto _
                                & "','" & Support.Format(Today, "dd/MM/yyyy") & "', " & ListadePedidos.Item(ic).Pagto & ",'"
                            Sql &= ListadePedidos.Item(ic).status & "','" & ListadePedidos.Item(ic).PerIcms & "','" _
                                & ListadePedidos.Item(ic).PerIpi & "','" & ListadePedidos.Item(ic).ValIcms & "','" & ListadePedidos.Item(ic).ValIpi & "','"

                            ' The item field Pendente is written into the Faltas column.
                            Sql &= ListadePedidos.Item(ic).tabela & "','" & ListadePedidos.Item(ic).DatadeEntrega & "',?,'" _
                                & ListadePedidos.Item(ic).Faturar & "','" & ListadePedidos.Item(ic).Faturado & "','" & ListadePedidos.Item(ic).Pendente & "','" & ListadePedidos.Item(ic).Volume & "','" & ListadePedidos.Item(ic).NotaFiscal & "','" & ListadePedidos.Item(ic).Emissão & "','" & ListadePedidos.Item(ic).Orçamento & "'," & ListadePedidos.Item(ic).Cancelado & ","
                            ValoresItem.Add(ListadePedidos.Item(ic).Descrição2 & "")

                            If ListadePedidos.Item(ic).DataCancelado = #12:00:00 AM# Then
                                Sql &= "null,' '"
                            Else
                                Sql &= "'" & ListadePedidos.Item(ic).DataCancelado & "',?"
                                ValoresItem.Add(ListadePedidos.Item(ic).obs & " ")
                            End If

                            Sql &= ",?,'" & ListadePedidos.Item(ic).ItemCompra & "'"
                            ValoresItem.Add(ListadePedidos.Item(ic).CanceladoObs & "")
                            Sql &= ")"

                            Try
                                cmd = New OleDbCommand(Sql, ConexaoWped)
                                cmd.CommandText = Sql
                                For Each Valor As String In ValoresItem
                                    cmd.Parameters.AddWithValue("?", Valor)
                                Next
                                cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                MsgBox("erro inserindo itens em pedidios. " & Err.Description, vbCritical)
                            End Try

                            If ListadePedidos.Item(ic).cliente <> "0" Then
                                txtCodClienteTB1.Text = Support.Format(ListadePedidos.Item(ic).cliente, "#00000")
                            End If
                        Next

                        ConexaoWped.Close()
                        ' The UI thread is blocked for two seconds before the grid is reloaded.
                        System.Threading.Thread.Sleep(2000)

                        AtualizaTela_TB1()
                    End If
                Else
                    ' The grid is empty, so this path writes the lines exactly as the replace path
                    ' does, but without calling LimparTelaPedidos_TB1 first.
                    DataGridviewPedido1.DataSource = Nothing

                    ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
                    If ListadePedidos Is Nothing Then
                        MsgBox("Pedido Não Encontrado.", vbCritical)
                        Exit Sub
                    End If

                    If ConexaoWped.State = ConnectionState.Closed Then
                        ConexaoWped.Open()
                    End If

                    For ic = 1 To ListadePedidos.Count - 1
                        If Trim(ListadePedidos.Item(ic).Descrição) = "" Then
                            Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos.Item(ic).produto)
                            If Produtos IsNot Nothing Then ListadePedidos.Item(ic).Descrição = Produtos.estoque_descrição
                        End If

                        Dim ValoresItem As New List(Of String)
                        Sql = " INSERT INTO Pedido1(Produto, lançamento,descrição, Cliente, qte, valor, desconto, total, Data, pagto, Status,"
                        Sql &= " PerIcms, PerIpi, ValIcms, ValIpi, tabela,DataDeEntrega,descrição2,faturar,faturado,Faltas,volume,NotaFiscal,Emissão,orçamento,cancelado,DataCancelado,obs,CanceladoObs,ItemCompra)"
                        Sql &= "values (?," & ic & ",?, '" _
                                & ListadePedidos.Item(ic).cliente & "','" _
                              & ListadePedidos.Item(ic).qte & "','" & ListadePedidos.Item(ic).valor & "',"
                        ValoresItem.Add(ListadePedidos.Item(ic).produto & "")
                        ValoresItem.Add(ListadePedidos.Item(ic).Descrição & "")

                        Sql &= "'" & ListadePedidos.Item(ic).desconto & "','" & ListadePedidos.Item(ic).qte * ListadePedidos.Item(ic).valor - ListadePedidos.Item(ic).desconto _
                            & "','" & Support.Format(Today, "dd/MM/yyyy") & "', " & ListadePedidos.Item(ic).Pagto & ",'"
                        Sql &= ListadePedidos.Item(ic).status & "','" & ListadePedidos.Item(ic).PerIcms & "','" _
                            & ListadePedidos.Item(ic).PerIpi & "','" & ListadePedidos.Item(ic).ValIcms & "','" & ListadePedidos.Item(ic).ValIpi & "','"

                        Sql &= ListadePedidos.Item(ic).tabela & "','" & ListadePedidos.Item(ic).DatadeEntrega & "',?,'" _
                            & ListadePedidos.Item(ic).Faturar & "','" & ListadePedidos.Item(ic).Faturado & "','" & ListadePedidos.Item(ic).Pendente & "','" & ListadePedidos.Item(ic).Volume & "','" & ListadePedidos.Item(ic).NotaFiscal & "','" & ListadePedidos.Item(ic).Emissão & "','" & ListadePedidos.Item(ic).Orçamento & "'," & ListadePedidos.Item(ic).Cancelado & ","
                        ValoresItem.Add(ListadePedidos.Item(ic).Descrição2 & "")

                        If ListadePedidos.Item(ic).DataCancelado = #12:00:00 AM# Then
                            Sql &= "null,' '"
                        Else
                            Sql &= "'" & ListadePedidos.Item(ic).DataCancelado & "',?"
                            ValoresItem.Add(ListadePedidos.Item(ic).obs & " ")
                        End If

                        Sql &= ",?,'" & ListadePedidos.Item(ic).ItemCompra & "'"
                        ValoresItem.Add(ListadePedidos.Item(ic).CanceladoObs & "")
                        Sql &= ")"

                        Try
                            cmd = New OleDbCommand(Sql, ConexaoWped)
                            cmd.CommandText = Sql
                            For Each Valor As String In ValoresItem
                                cmd.Parameters.AddWithValue("?", Valor)
                            Next
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("erro inserindo itens em pedidios. " & Err.Description, vbCritical)
                        End Try

                        If ListadePedidos.Item(ic).cliente <> "0" Then
                            txtCodClienteTB1.Text = Support.Format(ListadePedidos.Item(ic).cliente, "#00000")
                        End If
                    Next

                    ConexaoWped.Close()
                    System.Threading.Thread.Sleep(2000)

                    AtualizaTela_TB1()
                End If
            Else
                ' When Acumular is off, the already-loaded list is used as is, including the
                ' descriptions filled at the top, and no new query is made. The lines are still
                ' numbered by ic.
                DataGridviewPedido1.DataSource = Nothing
                If ConexaoWped.State = ConnectionState.Closed Then
                    ConexaoWped.Open()
                End If

                For ic = 1 To ListadePedidos.Count - 1
                    Dim ValoresItem As New List(Of String)
                    Sql = " INSERT INTO Pedido1(Produto, lançamento,Descrição, Cliente, qte, valor, desconto, total, Data, pagto, Status,"
                    Sql &= " PerIcms, PerIpi, ValIcms, ValIpi, "
                    Sql &= "tabela,descrição2,datadeentrega,faturar,faturado,faltas,Volume,NotaFiscal,Emissão,orçamento,cancelado,DataCancelado,obs,CanceladoObs,ItemCompra)"
                    Sql &= " values (?," & ic & ", ?, '" &
                        ListadePedidos.Item(ic).cliente & "','" & ListadePedidos.Item(ic).qte & "','"
                    ValoresItem.Add(ListadePedidos.Item(ic).produto & "")
                    ValoresItem.Add(ListadePedidos.Item(ic).Descrição & "")
                    ' This path writes the line's hora field into the Data column instead of
                    ' today's date.
                    Sql &= ListadePedidos.Item(ic).valor & "','" & ListadePedidos.Item(ic).desconto & "','" &
                        ListadePedidos.Item(ic).qte * ListadePedidos.Item(ic).valor - ListadePedidos.Item(ic).desconto & "','" & ListadePedidos.Item(ic).hora & "',"


                    ' A DBNull Pagto is written as an unquoted null; any other Pagto is written
                    ' unquoted, followed by the opening quote of status.
                    If IsDBNull(ListadePedidos.Item(ic).Pagto) Then
                        Sql &= "null,"
                    Else
                        Sql &= ListadePedidos.Item(ic).Pagto & ",'"
                    End If
                    ' The four ICMS/IPI percentage and value columns are always written as '0' in
                    ' this path, whatever the loaded line holds.
                    Sql &= ListadePedidos.Item(ic).status & "','0','0','0','0','"

                    Sql &= ListadePedidos.Item(ic).tabela & "',?"
                    ' A DBNull Descrição2 is bound as a single space; any other value is trimmed
                    ' before binding.
                    If IsDBNull(ListadePedidos.Item(ic).Descrição2) Then
                        ValoresItem.Add(" ")
                    Else
                        ValoresItem.Add(Trim(ListadePedidos.Item(ic).Descrição2))
                    End If
                    If Not IsDBNull(ListadePedidos.Item(ic).DatadeEntrega) Then
                        ' A delivery date that is DBNull or matches the midnight default is
                        ' written as null; any other date goes in as a quoted literal.
                        If ListadePedidos.Item(ic).DatadeEntrega <> "#12:00:00 AM#" Then
                            Sql = Sql & ",'" & ListadePedidos.Item(ic).DatadeEntrega & "'"
                        Else
                            Sql &= ",null"
                        End If
                    Else
                        Sql &= ",null"
                    End If
                    Sql &= ",'" & ListadePedidos.Item(ic).Faturar & "'"
                    Sql &= ",'" & ListadePedidos.Item(ic).Faturado & "'"
                    Sql &= ",'" & ListadePedidos.Item(ic).Pendente & "'"
                    Sql &= ",'" & Trim(ListadePedidos.Item(ic).Volume) & "'"
                    Sql &= ",'" & ListadePedidos.Item(ic).NotaFiscal & "','" & ListadePedidos.Item(ic).Emissão & "','" & ListadePedidos.Item(ic).Orçamento & "'," & ListadePedidos.Item(ic).Cancelado & ","

                    ' A line with no cancellation date gets null and a literal space for obs. The
                    ' two appends together produce "null,' '", so no parameter is added.
                    If ListadePedidos.Item(ic).DataCancelado = #12:00:00 AM# Then
                        Sql &= "null,'"
                        Sql &= " '"
                    Else
                        Sql &= "'" & ListadePedidos.Item(ic).DataCancelado & "',?"
                        ValoresItem.Add(ListadePedidos.Item(ic).obs & " ")
                    End If
                    Sql &= ",?,'" & ListadePedidos.Item(ic).ItemCompra & "'"
                    ValoresItem.Add(ListadePedidos.Item(ic).CanceladoObs & "")
                    Sql &= ")"

                    Try
                        cmd = New OleDbCommand(Sql, ConexaoWped)
                        cmd.CommandText = Sql
                        For Each Valor As String In ValoresItem
                            cmd.Parameters.AddWithValue("?", Valor)
                        Next
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("erro inserindo itens no pedido. " & Err.Description, vbCritical)
                    End Try
                    ' TxtDescrição2 is rewritten for every line, so after the loop it holds the
                    ' last line's Descrição2 plus a trailing space.
                    If IsDBNull(ListadePedidos.Item(ic).Descrição2) Then
                        TxtDescrição2.Text = " "
                    Else
                        TxtDescrição2.Text = Trim(ListadePedidos.Item(ic).Descrição2) & " "
                    End If
                Next
                ConexaoWped.Close()
                System.Threading.Thread.Sleep(2000)

                AtualizaTela_TB1()
                ' tratar cliente no dtPedidos
                If ListadePedidos.Item(0).cliente <> "0" Then
                    txtCodClienteTB1.Text = Support.Format(ListadePedidos.Item(0).cliente, "#00000")
                End If
                DataPedido.Value = ListadePedidos.Item(0).data
            End If
            ' ChamaCliente_TB1 runs after every insert path that finishes. It is skipped when an
            ' exception jumps to the Catch or when an Exit Sub above is taken.
            ChamaCliente_TB1()

        Catch ex As Exception
            ' Errors outside the per-line Try blocks end up here. Examples are a failed Open, a
            ' failed re-query or a bad client conversion.
            MsgBox("Erro ao Adicionar Pedido no WPED01. " &
                               ex.Message)
        End Try
        ' Both connections are closed when open. This runs after the Try whether or not it failed,
        ' but the Exit Sub calls inside the Try skip it.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If

        If ConexaoWped.State = ConnectionState.Open Then
            ConexaoWped.Close()
        End If

        ' The table code kept in ws_Tabela picks the label of the table combo; codes other than 1,
        ' 2 and 3 leave its text unchanged.
        Select Case ws_Tabela
            Case "1"
                cboxTabelaTB1.Text = "A Vista"
            Case "2"
                cboxTabelaTB1.Text = "Tabela"
            Case "3"
                cboxTabelaTB1.Text = "Promoção"
        End Select

        ' The reminder dialog opens modally only when the order carried alert text, and only after
        ' the lines and the client are loaded.
        If FrmLembrete.txtLembrete.Text.Trim <> "" Then
            FrmLembrete.ShowDialog()
        End If

        ' Agrupamento is True only if the user chose to append while BaixarEstoquePedidoINI was
        ' "S". In that case the operation combo text is forced to NOTA.
        If Agrupamento Then
            cboxOperacaoTB1.Text = "NOTA"
        End If

    End Sub


End Class
