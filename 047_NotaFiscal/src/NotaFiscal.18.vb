' Two form routines fill shared form-level fields. One looks up a municipality's IBGE code from a
' city and state and stores it in ws_ibge. The other walks ListaPedidos from a given entry and
' splits freight, discount and product amounts into form fields and running totals. Neither
' routine throws: on failure each shows a MsgBox and sets a fallback (ws_ibge = 0 or ws_erro =
' "1").
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Sub VerificarCódigoIBGE(ByVal Cidade As String, ByVal Estado As String)

        MySql = " select * from Ibge where nomemunic=? and estado =?"

        cmd = New OleDb.OleDbCommand(MySql, ConexaoIbge)
        ' OleDb binds "?" parameters by position, not by name, so these two must stay in query
        ' order.
        cmd.Parameters.AddWithValue("@nomemunic", SubstituiAcentos(Cidade))
        cmd.Parameters.AddWithValue("@estado", Trim(Estado))

        Try
            If ConexaoIbge.State = ConnectionState.Closed Then cmd.Connection.Open()
            cmd.CommandTimeout = 0
            ' CloseConnection makes the Finally's MyDR.Close also close ConexaoIbge, which is why
            ' the State check reopens it on each call.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                ws_ibge = MyDR("munic")
            Else
                ' A missing row gives the same 0 as an error, so callers cannot tell the two
                ' apart.
                ws_ibge = 0
            End If

        Catch EX As Exception
            MsgBox("Erro Verificando Código IBGE. " & Err.Description)
            ws_ibge = 0
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try

    End Sub

    Sub LerTotalDoPedido(ByVal Lançamento As Integer)

        Dim x As Integer

        ws_ValorProdutos = 0
        ws_freteNoPedido = 0
        ws_DescontoNoPedido = 0

        ' Starts at Lançamento, not at 0, and runs to the last order item.
        For x = Lançamento To ListaPedidos.Count - 1

            Produto = OProdutos.ConsultarProdutoPorCódigo(Trim(ListaPedidos.Item(x).produto))

            If Produto Is Nothing Then

                MsgBox("Produto Não Encontrado: " & Trim(ListaPedidos.Item(x).produto))
                ws_erro = "1"
                ' Stops at the first unknown product, but the partial product total is still
                ' written to ValorProdutos.
                Exit For

            Else

                ' Any description containing "FRETE" counts as freight, and each match overwrites
                ' the field rather than adding to it.
                If UCase(Trim(Produto.estoque_descrição)).ToUpper.Contains("FRETE") = True Then

                    If Natureza.Descrição.ToUpper.Contains("SIMPLES FATURAMENTO") Then

                        ' When this setting is "S", freight goes to Despesas, and in either case
                        ' ws_freteNoPedido stays 0 in this branch.
                        If Fu_le_Meuini("NotaFiscal", "ConsiderarFreteComoDespesa", 3).ToUpper = "S" Then
                            Despesas.Text = Format(ListaPedidos.Item(x).valor, "###,##0.00")
                        Else
                            Frete.Text = Format(ListaPedidos.Item(x).valor, "###,##0.00")
                        End If


                    Else

                        Frete.Text = Format(ListaPedidos.Item(x).valor, "###,##0.00")
                        ws_freteNoPedido = Frete.Text

                        If ws_freteNoPedido > 0 Then
                            Frete.Enabled = False
                        Else
                            Frete.Enabled = True
                        End If

                    End If

                Else
                    If UCase(Trim(Produto.estoque_descrição)) = "DESCONTO" Then
                        ws_DescontoNoPedido = ws_DescontoNoPedido + ListaPedidos.Item(x).desconto
                        Descontos.Text = ws_DescontoNoPedido
                    Else
                        ' Partial billing also counts entry 0 and sums item discounts. For
                        ' example, valor 10 with qte 3 adds 30.
                        If FaturarParcial Then ' funcionalidade para faturar parcial
                            ws_ValorProdutos = ws_ValorProdutos + (ListaPedidos.Item(x).valor * ListaPedidos.Item(x).qte)
                            ws_DescontoNoPedido = ws_DescontoNoPedido + ListaPedidos.Item(x).desconto
                        Else
                            If x > 0 Then ' Desconsiderar o primeiro produto, o qual vem no mesmo rowset caso o pedido for faturado com algum toR ou Pallet
                                ws_ValorProdutos = ws_ValorProdutos + (ListaPedidos.Item(x).valor * ListaPedidos.Item(x).qte)
                            End If
                        End If
                    End If
                End If
            End If
        Next

        ValorProdutos.Text = Format(ws_ValorProdutos, Decimais)

    End Sub

End Class
