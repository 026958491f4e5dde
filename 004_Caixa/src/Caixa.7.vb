' Turns the order selected in the grid into an NFC-e invoice by writing a Fatura header row and
' one itensnota row per order item, then hands the number to ProcessarNota. Gerar_NFCe first runs
' the receipt dialog and VerificarPróximaNota, then loads the order, the client, the address and
' the payment code, and builds each insert as a SQL string. Form-level fields such as ws_pedido,
' ws_nota, ws_erro and ListaDePedidos carry the state between these steps. Failures after the
' header insert call DesfazerNota, which deletes the items and the model 65 header stored under
' the same number.
Imports System.IO.StringReader
Imports System.Data.SqlClient
Imports System.Security
Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

#Region "Falta Motorista"
    Public Sub Gerar_NFCe()
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' If several rows are selected, each overwrites ws_pedido in turn, so the last selected
        ' row in grid order wins.
        For Each linha In DataGridView1.Rows
            If linha.selected = True Then
                ws_pedido = Trim(DataGridView1.Rows(linha.index).Cells("número").Value.ToString)
            End If
        Next

        If ws_pedido.Trim = "" Then ' pedido em branco.
            MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)

            Exit Sub
        End If

        ' The flag is cleared here so that only an error raised by the dialog or
        ' VerificarPróximaNota in this run stops the flow; "1" marks an abort.
        ws_erro = 0
        ' TelaRecebimento receives UltimoPedido.
        UltimoPedido = ws_pedido.Trim
        TelaRecebimento.ShowDialog()
        If ws_erro = "1" Then Exit Sub

        ' ws_nota is not assigned in this method, yet every insert and delete below keys on it, so
        ' those statements use whatever value it holds once this call returns without setting
        ' ws_erro.
        VerificarPróximaNota()
        If ws_erro = "1" Then
            Exit Sub
        End If

        ' Entry 0 of the returned list is read as the order header (number, client, quantity,
        ' total, seller, customer reference), and entries from 1 onward are the items.
        ListaDePedidos = OPedidos.ConsultarPedido(ws_pedido.Trim)
        If ListaDePedidos Is Nothing Then
            MsgBox("Pedido Não Localizado.")
            Exit Sub
        End If

        Dim oBLLFatura As New BLL.Fatura
        Dim oFatura As New Model.Fatura

        oFatura = oBLLFatura.ConsultarFaturaPorPedido(ListaDePedidos(0).número)

        If Not oFatura Is Nothing Then
            ' Only status "100" offers a reprint; answering No falls through and writes a fresh
            ' invoice for the same order.
            If oFatura.Status = "100" Then
                Dim Msg As MsgBoxResult

                Msg = MsgBox("Atenção, Já existe NFC-e autorizado para este pedido, deseja reimprimir ?", vbYesNo + vbQuestion)

                If Msg = vbYes Then
                    ImprimirDanfeACBR(oFatura.Chave)
                    Exit Sub
                End If
            End If
        End If

        Cliente = OCliente.ConsultarClientePorCódigo(ListaDePedidos(0).cliente)
        If Cliente Is Nothing Then
            MsgBox("Verificar Cadastro do Cliente: " & ListaDePedidos(0).cliente, MsgBoxStyle.Critical)
            Exit Sub
        End If

        Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListaDePedidos(0).cliente, "Comercial")
        If Endereço Is Nothing Then
            MsgBox("Verificar Endereço do Cliente: " & ListaDePedidos(0).cliente, MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The payment code defaults to "99" both when no cash record exists for the order and when
        ' its Recebimento name matches no payment form; otherwise it is the trimmed Cupom value.
        CaixaNFCe = oCaixaNFCe.ConsultarcaixaPorDocumento(ListaDePedidos(0).número)
        If CaixaNFCe Is Nothing Then
            FormaPagtoNFC = "99"
        Else
            FormaDePagto = oFormaDePagto.ConsultarTransportePorNome(CaixaNFCe(0).Recebimento)
            If FormaDePagto Is Nothing Then
                FormaPagtoNFC = "99"
            Else
                FormaPagtoNFC = FormaDePagto.Cupom.Trim
            End If
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        MySql = " insert into Fatura (Número,Controle,Emissão,Saída,Cliente,Transportadora,Estado,Natureza,Quantidade,BaseIcms,ValorIcms,"
        MySql += " BaseSubst,IcmSubst,TotalProdutos,Frete,Seguro,Despesa,BaseIpi,ValorIpi,IcmsIsento,IcmsOutras,IpiIsento,IpiOutras,"
        MySql += " TotalNota,Obs,Flag,pedido,vendedor,Endereço,Bairro,Cidade,Cep,Fone,serviços,tipo,tipofrete,qtevolume,espécievolume,"
        MySql += "marcavolume,númerovolume,pesobruto ,desconto,condição,TranspPlaca,formapagto,sinal,saldo,dificms,vBCUFDest,pFCPUFDest,"
        MySql += "pICMSInter,pDifAliqICMS,pICMSInterPart,vFCPUFDest,vICMSTotalUFDest,vICMSUFDest,vICMSUFRemet,consumidorfinal,compradorpresente,"
        MySql += "seupedido,pesoliquido,chave,impresso,email,vTottrib,finalidade,modelo,FormaDePagamento,cpf) "

        ' Número and Controle both get ws_nota, and Emissão and Saída both come from today's date.
        MySql = MySql & " values ('" & ws_nota & "','" & ws_nota & "','" & Today() & "','" & FormatDateTime(Today(), DateFormat.ShortDate) & "',"
        MySql = MySql & ListaDePedidos(0).cliente & "," & 0 & ",'" & Replace(Trim(Endereço.Estado), "'", "''") _
            & "','" & "NFC-e" & "','" & ListaDePedidos(0).qte & "','"
        MySql = MySql & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" _
                        & ListaDePedidos(0).valor & "','"

        ' Text values go through Replace to double single quotes, so a city like D'Oeste is stored
        ' as D''Oeste inside the literal, while order number and seller are written unquoted as
        ' numbers.
        MySql = MySql & 0 & "','" & "0" & "','" & 0 & "','" & 0 & "','" & 0 & "','" & "0" & "','" & "0" & "','" & "0" & "','" & "0" & "','" _
                & ListaDePedidos(0).valor & "','" & "  " & "','" & "0" & "'," & ListaDePedidos(0).número & "," & ListaDePedidos(0).vendedor & "," & "' ',' ','" & Replace(Endereço.Cidade, "'", "''") & "','" _
                & Replace(EliminaPontoseBarras(Endereço.CEP), "'", "''") & " ',' ','" & Replace(ImpCpfCnpj, "'", "''") & " ',"

        MySql = MySql & "'S'"
        MySql = MySql & ",'9','" & 0 & "','"
        MySql = MySql & "  ','  ','  ','0 ','"
        MySql = MySql & 0 & "','0',' ',"
        MySql = MySql & "'99','"

        MySql = MySql & FormatNumber(0, 2) & "','"
        MySql = MySql & FormatNumber(0, 2) & "','" & 0 & "','0','0','" _
                & 0 & "','" & 0 & "','0','0','"
        MySql = MySql & "0','0','0',"
        MySql = MySql & 1 & ","
        MySql = MySql & 1
        MySql = MySql & ",'" & Replace(ListaDePedidos(0).SeuPedido, "'", "''") & "'"
        MySql = MySql & ",'" & 0 & "'"
        MySql = MySql & ",' ','0','0'"
        MySql = MySql & ",'" & 0 & "'"
        ' These last four values fill finalidade ('1'), modelo ('65'), FormaDePagamento and cpf;
        ' the '65' is what lets DesfazerNota find this header again.
        MySql = MySql & ",'1"
        MySql = MySql & "','65"
        MySql = MySql & "','" & Replace(FormaPagtoNFC, "'", "''") & "'"
        MySql = MySql & ",'" & Replace(EliminaPontoseBarras(ImpCpfCnpj), "'", "''") & "'"
        MySql = MySql & ")"

        Try ' incl fatura ------------------------------------------------------------------------------------------------------
            cmd = New OleDb.OleDbCommand(MySql, Conexao)

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' The header insert is the first write, so on failure nothing remains to undo and the
            ' method just exits.
            MsgBox("Erro Inserindo Fatura. " & Err.Description)
            Exit Sub

        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

        ' Any item rows already stored under this number are removed first, so the inserts below
        ' do not mix with leftovers.
        Try ' apaga itens da nota
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            ' SQL Server rejects "delete *", which the other database type accepts, so the
            ' statement text depends on TipoBcoDados.
            If TipoBcoDados = "SQL" Then
                MySql = "  delete  from itensnota  where  NúmeroDaNota ='" & ws_nota & "'"
            Else
                MySql = "  delete * from itensnota  where  NúmeroDaNota ='" & ws_nota & "'"
            End If

            cmd = New OleDb.OleDbCommand(MySql, Conexao)

            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro Limpando Itens da Nota. " & Err.Description)
            ' A failed cleanup only warns; the Finally block still closes the connection and the
            ' flow goes on to the item inserts.
            GoTo Saidadeleteitensnota
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try

Saidadeleteitensnota:

        ' This checks the grid's rows, not the loaded order items, so an empty grid stops here and
        ' leaves the header row in place.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Atenção!, Itens da Nota, Não Encontrados(Grade de Itens).", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' Item rows are inserted only when TipoBcoDados is not "SQL"; with "SQL" the flow goes
        ' straight to the status update.
        If TipoBcoDados <> "SQL" Then
            ' Starting at 1 skips the header entry; an order list with a single entry inserts no
            ' items.
            For i = 1 To (ListaDePedidos.Count - 1)
                Produto = oProduto.ConsultarProdutoPorCódigo(ListaDePedidos(i).produto)
                ' A missing product only shows a message, and that item is left out of the
                ' invoice.
                If Produto Is Nothing Then
                    MsgBox("Produto não encontrado: " & ListaDePedidos(i).produto)
                Else ' cst
                    ' The rule lookup is keyed on the fixed nature "NFC-e", the client's person
                    ' type and the product's tax situation.
                    Regras = oRegras.ConsultarRegrasPorNatureza("NFC-e", Cliente.Pessoa,
                                                                        Produto.SitTributária)
                    If Regras Is Nothing Then
                        MsgBox("Regras não encontradas para NFC-e, pessoa & " & Cliente.Pessoa &
                                ",CST & " & Produto.SitTributária & ".", MsgBoxStyle.Critical)
                        ' With no rule the invoice cannot be completed, so the header and any
                        ' items already inserted are deleted before leaving.
                        DesfazerNota(ws_nota)
                        Exit Sub
                    End If
                    ' Duplicates only warn; Regras(0) is the rule used for CST and CFOP.
                    If Regras.Count > 1 Then
                        MsgBox("Atenção! Existem regras em duplicidade para NFC-e.", MsgBoxStyle.Critical)
                    End If

                    MySql = "INSERT INTO itensnota ("
                    MySql = MySql & " NúmeroDaNota,Código,Descrição,Qtde,Un,Unitário,Total,BaseIcms,PercIcms,ValIcms,BaseIpi,PerIpi,ValIpi,sittrib,cfop,"
                    MySql = MySql & "classificação,BaseIcmsSubst,PercIcmsSubst,ValorIcmsSubst,MargemIcmsSubst,ValPis,ValCofins,RateioFrete,seq,PedidoCompra,"
                    MySql = MySql & "ItemCompra,desconto,RateioDespesas,IcmsSubstTrib,Flag,ValIcmsSubst,NumPedido,PercRedIcmsSubst,PercRedBaseIcms,syneza,"
                    MySql = MySql & "CompoeTotal,PCredSN,vCredIcmsSN,Sittribipi,cEnqipi,dificms,CEST,vBCUFDest,vICMSUFDest,pICMSInter,vICMSUFRemet,vFCPUFDest,imposto,sittributária,infadicional,lançamento,cstpis,cstcofins)"

                    MySql = MySql & " VALUES('" & ws_nota & "','"
                    MySql = MySql & Replace(ListaDePedidos(i).produto, "'", "''") & "','"
                    MySql = MySql & Replace(ListaDePedidos(i).Descrição, "'", "''") & "','"
                    MySql = MySql & ListaDePedidos(i).qte & "','"
                    MySql = MySql & "UN" & "','"
                    MySql = MySql & ListaDePedidos(i).valor & "','"
                    ' Total is unit price times quantity, for example 2.50 × 4 = 10.
                    MySql = MySql & ListaDePedidos(i).valor * ListaDePedidos(i).qte & "','"
                    MySql = MySql & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','"
                    MySql = MySql & Replace(Regras(0).sitTributariaNfe, "'", "''") & "','" & Replace(Regras(0).cfop, "'", "''") & "','" & Replace(Produto.NCM, "'", "''") & "','"
                    MySql = MySql & 0 & "','" & 0 & "','" & 0 & "','"
                    MySql = MySql & 0 & "','" & 0 & "','" & 0 & "','"
                    MySql = MySql & 0 & "',"
                    ' The loop index i goes into seq here and again into lançamento at the end, so
                    ' items are numbered 1, 2, 3 in list order.
                    MySql = MySql & i & ",'" & Replace(ListaDePedidos(i).SeuPedido, "'", "''") & "','"
                    MySql = MySql & " ','"
                    MySql = MySql & 0 & "','" & 0 & "','"
                    MySql = MySql & "0','"
                    MySql = MySql & "0','"
                    MySql = MySql & 0 & "','"
                    ' NumPedido takes the order number from the header entry, not from the item.
                    MySql = MySql & ListaDePedidos(0).número & "','"
                    MySql = MySql & "0','"
                    MySql = MySql & "0','"
                    ' The syneza column gets the product's NCM, the same value written to
                    ' classificação above.
                    MySql = MySql & Replace(Produto.NCM, "'", "''") & "','"
                    MySql = MySql & "S','"
                    MySql = MySql & "0',"
                    MySql = MySql & "'0',"
                    MySql = MySql & "'99',"
                    MySql = MySql & "' ',"
                    MySql = MySql & "'" & 0 & "',"
                    MySql = MySql & "'" & Replace(Produto.cest, "'", "''") & "','"
                    MySql = MySql & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','" & 0 & "','"
                    ' The imposto column is the item total times the product's tributo percentage,
                    ' for example 10 × 12 / 100 = 1.2.
                    MySql = MySql & ((ListaDePedidos(i).valor * ListaDePedidos(i).qte) * Produto.tributo) / 100 & "','"
                    MySql = MySql & Replace(Regras(0).sitTributariaNfe, "'", "''") & "','" & " " & "',"
                    MySql = MySql & i & ",'99','99'"
                    MySql = MySql & ")"

                    Try ' incluir item --------------------------------------------------------------------------------------------

                        cmd = New OleDb.OleDbCommand(MySql, Conexao)

                        ' One connection object serves every item; it is opened for each insert
                        ' and closed again in Finally.
                        If Conexao.State = ConnectionState.Closed Then
                            Conexao.Open()
                        End If
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        MsgBox("Erro Inserindo Itens da Nota: " & Err.Description)
                        ' A failed item insert undoes the whole invoice, including items written
                        ' in earlier passes.
                        DesfazerNota(ws_nota)
                        Exit Sub

                    Finally
                        If Conexao.State = ConnectionState.Open Then
                            Conexao.Close()
                        End If
                    End Try
                End If ' cst
Proximo:
            Next
        End If

        Try ' atualizar status do número consumo
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            ' The statement has no WHERE clause, so every row of status gets NúmeroConsumo set to
            ' this invoice number.
            MySql = "update status set NúmeroConsumo=" & ws_nota

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro Durante Atualização do Número da Nota em Status: " & Err.Description)
            ws_erro = 1
        End Try

        ' This Try has no Finally, so the connection is closed here after both the success and the
        ' error paths.
        Conexao.Close()

        ' The status failure sets ws_erro to 1, and the invoice is then removed rather than
        ' processed.
        If ws_erro = "1" Then
            DesfazerNota(ws_nota)
            Exit Sub
        End If

        ' ProcessarNota is reached only after the header, the items (when inserted) and the status
        ' number are all written.
        ProcessarNota(ws_nota)

    End Sub

    ''' <summary>
    ''' Removes the items and the NFC-e (model 65) invoice written under this number.
    ''' </summary>
    Private Sub DesfazerNota(ByVal numero As String)
        Dim con As New OleDb.OleDbConnection(ConnectionString)
        Try
            con.Open()
            ' The one positional parameter stays on the command, so the second delete below reuses
            ' the same number.
            Dim cmdDel As New OleDb.OleDbCommand("delete from itensnota where NúmeroDaNota = ?", con)
            cmdDel.Parameters.AddWithValue("?", numero)
            cmdDel.ExecuteNonQuery()
            ' Items are deleted before the header, and the modelo filter limits the header delete
            ' to NFC-e rows written by Gerar_NFCe.
            cmdDel.CommandText = "delete from Fatura where Número = ? and modelo = '65'"
            cmdDel.ExecuteNonQuery()
        Catch ex As Exception
            ' Errors are only shown; the callers exit right after this call either way.
            MsgBox("Erro Removendo Nota: " & ex.Message)
        Finally
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Sub
#End Region

End Class
