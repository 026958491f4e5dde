' Saves the items held in the Pedido1 table as one withdrawal order in the Pedidos table, then
' records the stock movement and optionally prints the order. The method first reserves the next
' order number from status.PedidoVenda. It then turns the chosen representative, carrier, payment
' condition and salesperson names into their código values. Next it reads Pedido1 through
' ConexaoWped and writes one Pedidos row per item through Conexao, followed by a summary row.
' Form-level fields such as Sql, cmd, MyDR, UltimoPedido1 and the código variables carry state
' between these steps, so every lookup must finish before the inserts that concatenate its result.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    Sub OperaçaoRetirada()

        '############################## INICIO INSERE PEDIDO ######################################
        'PEGANDO O ULTIMO NUMERO DO PEDIDO
        Sql = "Select PedidoVenda from status"
        ' Reads the current order counter; the incremented value becomes the number of this order
        ' unless one was typed on screen.
        cmd = New OleDbCommand(Sql, Conexao)
        MyDR = cmd.ExecuteReader()

        Try
            If MyDR.Read Then
                ' With a stored value of 150, this order gets 151, and 151 is written back at once
                ' so the next call reserves a new number. If status has no row, UltimoPedido1
                ' keeps whatever value it already held.
                UltimoPedido1 = MyDR("PedidoVenda") + 1
                MyDR.Close()

                Sql = "update status set PedidoVenda = " & UltimoPedido1
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.ExecuteNonQuery()
            End If
            ' Also reached when Read returned False, so the reader is closed on both paths before
            ' the next command reuses MyDR.
            MyDR.Close()

        Catch ex As Exception
            ' A failure here is only reported; the method goes on to build the order with the
            ' current UltimoPedido1.
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information)
        End Try

        '' Comssao do Vendedor
        If txtComissaoVendedor.Text = "" Then
            ' An empty box becomes "0" so the commission parameter is never an empty string.
            ComissaoVendedor = "0"
        Else
            ComissaoVendedor = txtComissaoVendedor.Text
        End If

        'Comissao do representanate
        If txtComissaoRepresentante.Text = "" Then
            ComissaRepresetante = "0"
        Else
            ComissaRepresetante = txtComissaoRepresentante.Text
        End If

        'Pegando o Codigo do Representante
        If cboxRepresentante.Text = "" Then
            ' The text "Null" is concatenated into the INSERT statements later, so the
            ' Representante column receives SQL NULL rather than a string.
            CodigoDoRepresetante = "Null"
        Else
            Sql = "Select código from vendedores where nome = ?"
            Try
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", cboxRepresentante.Text)
                MyDR = cmd.ExecuteReader()
                If MyDR.Read Then
                    ' If no salesperson has this name, CodigoDoRepresetante keeps its previous
                    ' value.
                    CodigoDoRepresetante = MyDR("código")
                End If
                MyDR.Close()
            Catch ex As Exception
                MsgBox("Erro: " & ex.Message)
            End Try
        End If

        ''Pegando o Codigo da Transportadora,Condição de pagamento e Vendedor
        If Not cboxTransporteTB1.Text = "" Then
            Sql = "Select código from transportadora where empresa = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", cboxTransporteTB1.Text)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                CodigoTransportadoraTB1 = MyDR("código")
            End If
            MyDR.Close()
        Else
            ' No carrier chosen is stored as code 0, which is concatenated straight into the SQL.
            CodigoTransportadoraTB1 = 0
        End If
        If Not cboxCondPagtoTB1.Text = "" Then
            Sql = "Select código from condições where descrição = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", cboxCondPagtoTB1.Text)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                CondigoCondicaoPagtoTB1 = MyDR("código")
            End If
            MyDR.Close()
        Else
            CondigoCondicaoPagtoTB1 = 0
        End If

        ' This lookup runs even when the box is empty; with no match, CodigoVendedorTB1 keeps its
        ' previous value.
        Sql = "Select código from vendedores where nome = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", cboxVendedorTB1.Text)
        MyDR = cmd.ExecuteReader()

        If MyDR.Read Then
            CodigoVendedorTB1 = MyDR("código")
        End If
        MyDR.Close()


        'Pegando os itens da tela de cadastro
        Sql = "Select * from Pedido1"
        cmd = New OleDbCommand(Sql, ConexaoWped)
        ' CloseConnection makes closing this reader also close ConexaoWped.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        Dim CodLancamento As String
        ' The String holds "1", and the += at the end of each loop pass turns it into "2", "3" and
        ' so on, one per item row.
        CodLancamento = 1
        ' When the box is checked this yields an Access date literal in the form #MM/dd/yyyy#;
        ' unchecked gives "", which becomes the SQL keyword Null.
        Dim dta As String = If(CheckBoxDataEntrega.Checked, "#" & Format(DataEntrega.Value, "MM/dd/yyyy") & "#", "")
        If dta = "  /  /" OrElse dta = "" Then
            dta = "Null"
        Else
            dta = dta
        End If
        Dim QteTotal, Desconto, ValTotal As Double
        Dim CodClien, NomeClien As String

        Try

            ' An order number typed on screen overrides the number reserved above.
            If Not txtPedNumTB1.Text = "" Then
                UltimoPedido1 = txtPedNumTB1.Text
            End If
            CodClien = txtCodClienteTB1.Text
            NomeClien = txtNomeCliTB1.Text
            Do While MyDR.Read

                ' OleDb binds "?" markers by position, so the AddWithValue calls must follow the
                ' order of the "?" markers in this column list. Data, pagto 2 and operação '4' are
                ' fixed literals, and the code variables are concatenated in place.
                MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Custo,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
                MySql += "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,OrdemDeCompra)"
                MySql += " Values(?, " & CodLancamento & ", ?, ?, " & CodigoVendedorTB1 & ",?,"
                MySql += "?,?,?,#" & Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#, 2, '4',?,'" & TimeOfDay & "',"
                MySql += "?," & CodigoTransportadoraTB1 & "," & CondigoCondicaoPagtoTB1 & ",?,?,?, ?,"
                MySql += "?,?, " & dta & ",?,?," & CodigoDoRepresetante & ",?,?)"

                cmd = New OleDbCommand(MySql, Conexao)
                cmd.CommandText = MySql
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                cmd.Parameters.AddWithValue("?", MyDR("Produto") & "")
                cmd.Parameters.AddWithValue("?", CodClien)
                cmd.Parameters.AddWithValue("?", MyDR("qte") & "")
                ' Money values are sent as text formatted with the current culture's separators;
                ' for example, 1234.5 becomes "1,234.50" under en-US.
                cmd.Parameters.AddWithValue("?", Format(MyDR("valor"), "###,##0.00"))
                cmd.Parameters.AddWithValue("?", Format(MyDR("Desconto"), "###,##0.00"))
                ' A null Custo is sent as "0.00".
                cmd.Parameters.AddWithValue("?", Format(If(IsDBNull(MyDR("Custo")), 0, MyDR("Custo")), "###,##0.00"))
                cmd.Parameters.AddWithValue("?", MyDR("Status") & "")
                cmd.Parameters.AddWithValue("?", NomeClien)
                cmd.Parameters.AddWithValue("?", txtObsTB1.Text)
                cmd.Parameters.AddWithValue("?", txtPedCliTB1.Text)
                cmd.Parameters.AddWithValue("?", MyDR("PerIcms") & "")
                cmd.Parameters.AddWithValue("?", Format(MyDR("ValIcms"), "###,##0.00"))
                cmd.Parameters.AddWithValue("?", MyDR("PerIpi") & "")
                cmd.Parameters.AddWithValue("?", Format(MyDR("ValIpi"), "###,##0.00"))
                cmd.Parameters.AddWithValue("?", CStr(ComissaoVendedor))
                cmd.Parameters.AddWithValue("?", MyDR("Tabela") & "")
                cmd.Parameters.AddWithValue("?", CStr(ComissaRepresetante))
                cmd.Parameters.AddWithValue("?", TxtOrdemDeCompra.Text)
                cmd.ExecuteNonQuery()

                ' Running totals feed the summary row. For example, items with qte 2 at valor 10
                ' (desconto 1) and qte 1 at valor 5 (desconto 0) give QteTotal 3, ValTotal 25 and
                ' Desconto 1.
                Desconto += MyDR("desconto")
                QteTotal += MyDR("qte")
                ValTotal += (MyDR("valor") * MyDR("qte"))

                CodLancamento += 1

            Loop

            ' Pedido1 is read again only to take Status and Tabela from its first row for the
            ' summary row.
            Sql = "Select * from Pedido1"
            cmd = New OleDbCommand(Sql, ConexaoWped)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                MySql = "Insert into Pedidos(número,Lançamento,Produto,Cliente,Vendedor,qte,valor,Desconto,Data,pagto,operação,status,hora,nome,transporte,condição,obs,SeuPedido,PerIcms,"
                MySql += "ValIcms,PerIpi,ValIpi,DataDeEntrega,Comissao,tabela,Representante,ComissRepres,OrdemDeCompra)"

                'gravando na tabela Pedidos para calcular comissao do vendedor
                MySql += "Values(?, 00000, 00000, ?,"
                ' The summary row uses 00000 for Lançamento and Produto and holds the total
                ' quantity. It omits Custo and sets the ICMS and IPI fields to 0.
                MySql += "" & CodigoVendedorTB1 & ", " & QteTotal & ",?,?,#" & Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,2, '4',?,'" & TimeOfDay & "',"
                MySql += "?," & CodigoTransportadoraTB1 & "," & CondigoCondicaoPagtoTB1 & ",?,?, 0, 0,"
                MySql += " 0, 0, " & dta & ",?,?," & CodigoDoRepresetante & ",?,?)"

                cmd = New OleDbCommand(MySql, Conexao)
                cmd.CommandText = MySql
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                cmd.Parameters.AddWithValue("?", CodClien)
                ' The summary valor is the net value; with the example totals above it is 25 - 1 =
                ' 24, sent as "24.00".
                cmd.Parameters.AddWithValue("?", Format((ValTotal - Desconto), "###,##0.00"))
                cmd.Parameters.AddWithValue("?", Format(Desconto, "###,##0.00"))
                cmd.Parameters.AddWithValue("?", MyDR("Status") & "")
                cmd.Parameters.AddWithValue("?", NomeClien)
                cmd.Parameters.AddWithValue("?", txtObsTB1.Text)
                cmd.Parameters.AddWithValue("?", txtPedCliTB1.Text)
                cmd.Parameters.AddWithValue("?", CStr(ComissaoVendedor))
                cmd.Parameters.AddWithValue("?", MyDR("Tabela") & "")
                cmd.Parameters.AddWithValue("?", CStr(ComissaRepresetante))
                cmd.Parameters.AddWithValue("?", TxtOrdemDeCompra.Text)
                cmd.ExecuteNonQuery()
            End If

            ' Runs only after every Pedidos row has been written.
            GravandoRetira()
            GravarMovimentoBaixarEstoque()

            ' ImprimirINI "S" enables printing. ImprimirA4 other than a single space selects the
            ' A4 routine, otherwise the cupom routine is used. ImprimirCopiaINI "S" runs the print
            ' step twice.
            If ImprimirINI = "S" Then
                If ImprimirA4 <> " " Then
                    If ImprimirCopiaINI = "S" Then
                        ' Each of the two passes asks separately when PerguntarImprimirINI is "S",
                        ' so the user can end up with zero, one or two copies.
                        For I As Integer = 1 To 2
                            If PerguntarImprimirINI = "S" Then
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                    ImprimindoCupomPedidoA4()
                                End If
                            Else
                                ImprimindoCupomPedidoA4()
                            End If
                        Next

                    Else
                        If PerguntarImprimirINI = "S" Then
                            If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                ImprimindoCupomPedidoA4()
                            End If
                        Else
                            ImprimindoCupomPedidoA4()
                        End If
                    End If

                Else
                    ' Same copy and prompt logic as the A4 branch, using the cupom print routine.
                    If ImprimirCopiaINI = "S" Then
                        For I As Integer = 1 To 2
                            If PerguntarImprimirINI = "S" Then
                                If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                    ImprimindoCupomPedido()
                                End If
                            Else
                                ImprimindoCupomPedido()
                            End If
                        Next
                    Else
                        If PerguntarImprimirINI = "S" Then
                            If MsgBox("Deseja Imprimir Pedido/Orçamento?", MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.Yes Then
                                ImprimindoCupomPedido()
                            End If
                        Else
                            ImprimindoCupomPedido()
                        End If
                    End If

                End If

            End If
            ' Shows the number actually used, which may be the typed one rather than the reserved
            ' one.
            If ExibirPedidoNaTelaINI = "S" Then
                MsgBox("Pedido Número: " & UltimoPedido1 & "", MsgBoxStyle.Information, "Garmevio")
            End If
            ' Clearing and refreshing the screen happens only when every step above succeeded.
            LimparTelaPedidos_TB1()
            AtualizaTela_TB1()
        Catch ex As Exception
            ' Any failure from the item reads onward lands here. Rows already inserted before the
            ' failure are not removed by this method.
            MsgBox("Erro " & ex.Message & "", MsgBoxStyle.Critical, "error")
        End Try

    End Sub

End Class
