' Prints fiscal receipts (cupom fiscal) on a Bematech or Sweda fiscal printer for sales orders
' read from the database. BuscaDadosManual takes the order numbers of the rows selected in
' Caixa.DataGridView1, stores them in NumPedArray and builds an OR chain of "número = ?"
' placeholders in impPedidosManual, then Verifica_Impressora picks the printer routine from
' ImpressoraFiscal. Each routine opens a receipt, reads the order rows, looks up each product, its
' tax code and approximate tax, and sells the items. It then closes the receipt with a discount,
' the payment forms and a tax message. Placeholders and NumPedArray must stay in the same order,
' because AdicionaParametrosPedidos binds them by position, and every DLL call leaves its status
' in the shared Retorno, which VerificaRetornoImpressora reads.
Imports System.Data.SqlClient
Imports System.Data.OleDb


Public Class cImpressao
    ''' <summary>
    ''' Collects the codes of products sold with the "II" tax code because no code was found, as
    ''' "123, 456, ". Only the Bematech routine appends to it, and that routine shows the list and
    ''' empties it after closing the receipt.
    ''' </summary>
    Dim noAliquota As String = String.Empty
    ''' <summary>
    ''' Untyped holder for the product code padded to 13 digits before it is sent to the printer.
    ''' </summary>
    Dim produto
    Sub BuscaDadosManual()
        ' Clears the numbers from the previous selection so they cannot be bound to the new query.
        NumPedArray.Clear()
        impPedidosManual = String.Empty
        For Each row As DataGridViewRow In Caixa.DataGridView1.SelectedRows
            ' Each selected row adds one placeholder. With two rows the string becomes " or número
            ' = ? or número = ?".
            impPedidosManual = impPedidosManual & " or número = ?"
            ' The value from column 0 is appended in the same order as its placeholder, since
            ' OleDb binds "?" parameters by position and ignores their names.
            NumPedArray.Add(Caixa.DataGridView1.Rows(row.Index).Cells(0).Value)
        Next
        ' Starting at character 5 removes the leading " or ", leaving "número = ? or número = ?"
        ' ready to follow a WHERE.
        impPedidosManual = Mid(impPedidosManual, 5, 1000)
        Verifica_Impressora()
    End Sub
    ''' <summary>
    ''' Picks the routine from the configured printer name. Any other value prints nothing.
    ''' </summary>
    Sub Verifica_Impressora()

        If ImpressoraFiscal = "Bematech" Then
            ImpressaoFiscalBematech()
        ElseIf ImpressoraFiscal = "Sweda" Then
            ImpressoraFiscalSweda()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the printer has no pending Z reduction, or when the operator agrees to run
    ''' one and it succeeds. If the operator declines or the reduction fails, it returns False and
    ''' the caller does not open a receipt.
    ''' </summary>
    Private Function verificaStatusImpressora() As Boolean
        ' A one-character buffer gives the DLL room to write the pending flag that the Select
        ' below reads.
        Dim FlagZ As String = Space(1)
        Bematech_FI_VerificaZPendente(FlagZ)
        ' VB compares the string flag with the number 1 by converting it. Any other flag value
        ' counts as no pending reduction.
        Select Case FlagZ
            Case 1
                If MsgBox("Redução Z pendente!" & vbCrLf & "Deseja Realizar a Redução Z agora?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Atenção!") = vbYes Then
                    Dim Data As String = ""
                    Dim Hora As String = ""
                    ' Empty date and time strings are passed. Only the status in Retorno is used
                    ' afterwards.
                    Retorno = Bematech_FI_ReducaoZ(Data, Hora)
                    ' VerificaRetornoImpressora judges the call by the global Retorno set just
                    ' above, not by its arguments.
                    If VerificaRetornoImpressora("", "", "Redução Z") Then
                        MsgBox("Redução Z Realizada com Sucesso!", MsgBoxStyle.Information, "Redução Z Ok")
                        verificaStatusImpressora = True
                    Else
                        verificaStatusImpressora = False
                    End If
                Else
                    MsgBox("Redução Z não realizada." & vbCrLf & "Cupom não gerado!", MsgBoxStyle.Critical, "Abort")
                    verificaStatusImpressora = False
                End If
            Case Else
                verificaStatusImpressora = True
        End Select
        Return verificaStatusImpressora
    End Function
    Sub ImpressaoFiscalBematech()
        Dim cGC As String
        Dim nome As String
        Dim Endereco As String
        Dim TipoDesconto As String
        Dim AcrescimoDesconto As String
        Dim TipoacrescimoDesconto As String
        Dim ValorAcrescimo As String
        Dim ValorDesconto As String
        Dim FormaPagamento As String
        Dim ValorFormaPagamento As String
        Dim Mensagem As String

        ' The whole receipt is skipped when a pending Z reduction was not resolved.
        If verificaStatusImpressora() = True Then
            ' A CPF/CNPJ of "0" or a single space is treated as "no customer document", so the
            ' receipt opens without one.
            If ImpCpfCnpj = "0" Then ImpCpfCnpj = ""
            If ImpCpfCnpj = " " Then ImpCpfCnpj = ""
            ' In manual mode each selected order must already be invoiced. VerificaPedidoRecebido
            ' sets impPermissao to "Não" if any is not.
            If ImpManual = "S" Then
                VerificaPedidoRecebido()
            End If
            ' The flag is set back to "Sim" before leaving, so the next attempt is not blocked by
            ' this refusal, and no receipt is opened.
            If impPermissao = "Não" Then
                impPermissao = "Sim"
                Exit Sub
            End If
            If Trim(ImpCpfCnpj) <> "" Then
                ' Only the first 29 characters of the document are sent.
                cGC = Mid(ImpCpfCnpj, 1, 29)
                nome = ""
                Endereco = ""
                Retorno = Bematech_FI_AbreCupomMFD(cGC, nome, Endereco)
            Else
                Endereco = ""
                nome = ""
                cGC = ""
                ' All three arguments are empty here, so their order makes no difference.
                Retorno = Bematech_FI_AbreCupomMFD(Endereco, nome, cGC)
            End If
            ' Label is empty, so the CInt text is never shown. Errors only raise a message box,
            ' and the check on Retorno below decides whether to continue.
            VerificaRetornoImpressora("", CInt(Retorno), "Abertura de Cupom")
            ' A Retorno of 0 means a communication failure (see VerificaRetornoImpressora), so no
            ' items are sent in that case.
            If Retorno <> 0 Then
                If ImpManual = "N" Then
                    ' Both branches reuse the placeholder chain from BuscaDadosManual. The
                    ' automatic one filters on lançamento <> 0, and the manual one accepts only
                    ' orders with status '1'.
                    Sql = " select * from pedidos where " & impPedidosManual & " and lançamento <> 0"
                Else
                    Sql = " select * from pedidos where " & impPedidosManual & " and status = '1'"
                End If

                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(Sql, Conexao)
                ' Binds one value per "?" in the chain, taken from NumPedArray in order.
                AdicionaParametrosPedidos(cmd, False)
                ' CloseConnection ties Conexao to this reader. The product and tax lookups below
                ' run on the same connection while it stays open.
                MyDrPedidos = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' The tax total and both discounts are reset so that nothing carries over from the
                ' previous receipt.
                ws_totalimposto = 0
                impDesconto = 0
                impDescontoPed = 0
                Do While MyDrPedidos.Read()
                    impProduto = Trim(MyDrPedidos("produto"))
                    impQuantidade = MyDrPedidos("qte")
                    ' The price is formatted with thousands grouping and two decimals in the
                    ' current culture, for example 1234.5 becomes "1.234,50" under a Brazilian
                    ' culture.
                    impValor = Format(MyDrPedidos("valor"), "###,##0.00")
                    ' Rows with product code "0" or "00000" are skipped entirely. They are neither
                    ' printed nor counted in the tax total.
                    If impProduto <> "0" And impProduto <> "00000" Then
                        ' A comma in the quantity's text (the decimal separator) marks a
                        ' fractional quantity "F". For example 1,5 gives "F" and 2 gives "I".
                        If InStr(impQuantidade, ",") <> 0 Then
                            impTipoQuantidade = "F"
                        Else
                            impTipoQuantidade = "I"
                        End If
                        impCasasDecimais = 2
                        impTipoDesconto = "$"
                        MySql = "select estoque_codigo,estoque_descrição, estoque_icms, estoque_codbarras, SitTributária, "
                        MySql = MySql & "Tributo,TributoST from produtos where estoque_codigo=?"

                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("@codigo", Trim(impProduto))
                        MydrProdutos = cmd.ExecuteReader()
                        If MydrProdutos.Read() Then
                            impCodProduto = MydrProdutos("estoque_codigo")
                            impDescriçãoProduto = Trim(MydrProdutos("estoque_descrição"))
                            If IsDBNull(MydrProdutos("estoque_codbarras")) Then
                                impCodBarras = ""
                            Else
                                impCodBarras = Trim(MydrProdutos("estoque_codbarras"))
                            End If
                            impEstICMS = MydrProdutos("estoque_icms")
                            impSitTrib = MydrProdutos("SitTributária")
                            If IsDBNull(MydrProdutos("tributo")) Then
                                impTributo = "0"
                            Else
                                impTributo = MydrProdutos("tributo")
                            End If
                            If IsDBNull(MydrProdutos("TributoST")) Then
                                impTributoST = "0"
                            Else
                                impTributoST = MydrProdutos("TributoST")
                            End If
                            ' A product described as DESCONTO or DESCONTOS carries the order's
                            ' discount in its "desconto" column. It is not sold as an item and its
                            ' value is moved to impDescontoPed below.
                            If UCase(impDescriçãoProduto) = "DESCONTO" Or UCase(impDescriçãoProduto) = "DESCONTOS" Then
                                impDesconto = Format(MyDrPedidos("desconto"), "##0.00")
                            End If
                            ' The product's own cfop column is used as the printer tax code. The
                            ' icms table is consulted only when this query returns no row.
                            Sql = "select cfop from produtos where estoque_codigo=?"
                            Try
                                cmd = New OleDbCommand(Sql, Conexao)
                                cmd.Parameters.AddWithValue("@codigo", Trim(impProduto))
                                Dim MydrcICMS As OleDbDataReader = cmd.ExecuteReader()
                                If MydrcICMS.Read Then
                                    ' A null, single-space or empty cfop falls back to "II", and
                                    ' the product code is recorded for the warning shown after
                                    ' closing.
                                    If IsDBNull(MydrcICMS("Cfop")) Then
                                        impICMS = "II"
                                        noAliquota += impProduto & ", "
                                    ElseIf MydrcICMS("cfop") = " " Then
                                        impICMS = "II"
                                        noAliquota += impProduto & ", "
                                    ElseIf MydrcICMS("cfop") = "" Then
                                        impICMS = "II"
                                        noAliquota += impProduto & ", "
                                    Else
                                        impICMS = MydrcICMS("Cfop")
                                    End If
                                Else
                                    Sql = "select * from icms where icms = ?"
                                    cmd = New OleDbCommand(Sql, Conexao)
                                    cmd.Parameters.AddWithValue("@icms", Replace(impEstICMS, ",", ""))
                                    ' The first reader is closed before the second query runs on
                                    ' the same connection.
                                    MydrcICMS.Close()
                                    MydrcICMS = cmd.ExecuteReader()
                                    If MydrcICMS.Read Then
                                        ' The icms row is matched on the product's ICMS value with
                                        ' commas removed, so 17,00 is looked up as 1700.
                                        impICMS = MydrcICMS("descrição")
                                    Else
                                        MsgBox("Atenção! Icms Não Catalogado na Tabela de ICMS.")
                                        impICMS = "II"
                                        noAliquota += impProduto & ", "
                                    End If
                                End If
                                MydrcICMS.Close()
                            Catch ex As Exception
                                MsgBox("Erro Impressora Fiscal Bematech. " & ex.Message)
                            End Try
                            ' A positive impDesconto only comes from a discount row. It is kept in
                            ' impDescontoPed and applied when the receipt closes. If several
                            ' discount rows exist, the last one wins.
                            If impDesconto > 0 Then 'Se houver desconto em valor no cupom, coloca os desconto no valor total da venda
                                impDescontoPed = impDesconto
                                impDesconto = "0"
                            Else
                                ' The code is padded to 13 digits, so "123" becomes
                                ' "0000000000123". A non-numeric code makes CDec throw.
                                produto = (Format(CDec(impProduto), "#0000000000000"))
                                If impCodBarras <> "" Then
                                    impCodBarras = Format(CDec(impCodBarras), "#0000000000000")
                                End If
                                ' Fractional quantities are sent multiplied by 1000 as text, so
                                ' 1,5 is sent as "1500". The barcode is used when the product has
                                ' one, otherwise the unpadded product code.
                                If impTipoQuantidade = "F" Then
                                    If impCodBarras <> "" Then
                                        Retorno = Bematech_FI_VendeItem(impCodBarras, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, CStr(impQuantidade * 1000), impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                    Else
                                        Retorno = Bematech_FI_VendeItem(impProduto, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, CStr(impQuantidade * 1000), impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                    End If
                                Else
                                    ' The ImprimeBarras setting in the ini file decides the code
                                    ' for whole quantities. "N" or an empty value (equal to
                                    ' Nothing for strings in VB) sends the padded product code.
                                    ' Otherwise the barcode is sent when present, or the padded
                                    ' code if there is none.
                                    If UCase(CaixaModulo.Fu_le_Meuini("Cupom", "ImprimeBarras", 3)) = "N" Or UCase(CaixaModulo.Fu_le_Meuini("Cupom", "ImprimeBarras", 3)) = Nothing Then 'Se ImprimeBarras Estiver e Produto Com Cod Barras para Impressao
                                        Retorno = Bematech_FI_VendeItem(Trim(produto), Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                    ElseIf impCodBarras <> "" Or impCodBarras <> Nothing Then
                                        Retorno = Bematech_FI_VendeItem(Trim(impCodBarras), Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                    Else
                                        Retorno = Bematech_FI_VendeItem(Trim(produto), Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                    End If
                                End If
                            End If
                            ' Shows any error from the sale just made. A failure does not stop the
                            ' remaining items.
                            VerificaRetornoImpressora("", "", "Emissão de Cupom Fiscal")
                            If Not IsDBNull(impSitTrib) Then
                                ' The first character of SitTributária chooses the rate. 0, 3, 4
                                ' and 5 use Tributo, 1, 2 and 6 use TributoST, and any other
                                ' character adds nothing. Example: a rate of 10 with qte 2 and
                                ' valor 5,00 adds 10 × 10 / 100 = 1,00, and the total is rounded
                                ' to two decimals at each step.
                                TipoDesconto = Mid(impSitTrib, 1, 1)
                                Select Case TipoDesconto
                                    Case 0, 3, 4, 5
                                        If Not IsDBNull(impTributo) Then
                                            If impTributo > 0 Then
                                                ws_totalimposto = Format(ws_totalimposto + (impTributo * (impQuantidade * impValor)) / 100, "0.00")
                                            End If
                                        End If
                                    Case 1, 2, 6
                                        If Not IsDBNull(impTributoST) Then
                                            If impTributo > 0 Then
                                                ws_totalimposto = Format(ws_totalimposto + (impTributoST * (impQuantidade * impValor)) / 100, "0.00")
                                            End If
                                        End If
                                End Select
                            End If
                        Else
                            ' The row is not printed. Its order line is left out of the receipt.
                            MsgBox("Produto: " & impProduto & " Não Encontrado No Catálogo de Produtos.")
                        End If
                        MydrProdutos.Close()
                    End If
                Loop
                ' Closing passes "D", "$" and the saved discount in cents. For example a discount
                ' of 12,50 is sent as 1250, and 0 when no discount row was seen.
                TipoAcrescimoDesconto = "D"
                AcrescimoDesconto = "$"
                ValorAcrescimo = 0
                ValorDesconto = impDescontoPed * 100
                Retorno = Bematech_FI_IniciaFechamentoCupomMFD(TipoAcrescimoDesconto, AcrescimoDesconto, ValorAcrescimo, ValorDesconto)
                VerificaRetornoImpressora("", "", "Inicia o Fechamento do Cupom Fiscal")
                ' In manual mode payments come from the caixa table. The placeholders are renamed
                ' to C.Documento so that the same number of parameters applies, and they are bound
                ' as text below. Payments are summed per formapagto type.
                If ImpManual = "S" Then
                    impPedidosManual = Replace(impPedidosManual, "número = ", "C.Documento = ")
                    Sql = "SELECT  f.tipo, Sum(c.valor) as Valor FROM caixa c, formapagto f   WHERE (" & impPedidosManual & ")  And  c.recebimento = f.descriçãopagto GROUP BY  f.tipo"

                Else
                    ' In automatic mode the amounts already stored in FormaPagto are used, leaving
                    ' out zero rows.
                    Sql = "Select Valor,Tipo from FormaPagto where valor <> 0"
                End If
                cmd = New OleDbCommand(Sql, Conexao)
                If ImpManual = "S" Then AdicionaParametrosPedidos(cmd, True)
                MyDR = cmd.ExecuteReader
                ' DIN and OUT are both sent as "Dinheiro", CHE as "Cheque" and CTC as "Cartao".
                ' Other types are not sent. In every branch the first argument is the payment name
                ' and the second the amount, even where the variable names are swapped.
                Do While MyDR.Read
                    If MyDR("Tipo") = "DIN" Then
                        FormaPagamento = "Dinheiro"
                        ValorFormaPagamento = Format(MyDR("Valor"), "##0.00")
                        Retorno = Bematech_FI_EfetuaFormaPagamento(FormaPagamento, ValorFormaPagamento)
                    End If
                    If MyDR("Tipo") = "OUT" Then
                        ValorFormaPagamento = "Dinheiro"
                        FormaPagamento = Format(MyDR("Valor"), "##0.00")
                        Retorno = Bematech_FI_EfetuaFormaPagamento(ValorFormaPagamento, FormaPagamento)
                    End If
                    If MyDR("Tipo") = "CHE" Then
                        FormaPagamento = "Cheque"
                        ValorFormaPagamento = Format(MyDR("Valor"), "##0.00")
                        Retorno = Bematech_FI_EfetuaFormaPagamento(FormaPagamento, ValorFormaPagamento)
                    End If
                    If MyDR("Tipo") = "CTC" Then
                        ValorFormaPagamento = "Cartao"
                        FormaPagamento = Format(MyDR("Valor"), "##0.00")
                        Retorno = Bematech_FI_EfetuaFormaPagamento(ValorFormaPagamento, FormaPagamento)
                    End If
                Loop
                MyDR.Close()
                ' Only the Retorno of the last payment call is checked.
                VerificaRetornoImpressora("", "", "Forma de Pagamento")
                If ws_totalimposto > 0 Then
                    ' The message shows the tax total and its share of the total in
                    ' Caixa.LabelValorTotal. For example a tax of 3,00 on a total of "30,00"
                    ' prints 10,00%, followed by ChaveIBPT.
                    Mensagem = " Val Aprox dos Tributos: R$ " & Format(CDec(ws_totalimposto), "0.00") & "(" & Format(ws_totalimposto / Caixa.LabelValorTotal.Text * 100, "0.00") & "%) Fonte: IBPT " & ChaveIBPT
                    Retorno = Bematech_FI_TerminaFechamentoCupom(Mensagem)
                Else
                    Mensagem = ""
                    Retorno = Bematech_FI_TerminaFechamentoCupom(Mensagem)
                End If
                VerificaRetornoImpressora("", "", "Emissão de Cupom Fiscal")
                ' Warns about every product printed with "II" in this receipt, then empties the
                ' list so it does not grow across receipts.
                If noAliquota <> String.Empty Then
                    MsgBox("Produtos sem Aliquota: " & noAliquota & vbCrLf & "Usado II(ISENTO) para concluír o cupom " & vbCrLf & "Favor Verificar!", MsgBoxStyle.Exclamation, "Favor Verificar!")
                End If
                ' The customer document is cleared, both in the shared variable and in the entry
                ' form, so the next receipt starts without one.
                ImpCpfCnpj = ""
                frmCpfCnpj.txtCPFCNPJ.Text = ""

                noAliquota = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sweda version of the same receipt flow. It does not check for a pending Z reduction and does
    ''' not call VerificaRetornoImpressora, so DLL errors are not shown. It also uses the product's
    ''' cfop without the "II" fallback.
    ''' </summary>
    Sub ImpressoraFiscalSweda()

        Dim cGC As String
        Dim nome As String
        Dim Endereco As String
        Dim TipoDesconto As String
        Dim AcrescimoDesconto As String
        Dim TipoacrescimoDesconto As String
        Dim ValorAcrescimo As String
        Dim ValorDesconto As String
        If ImpCpfCnpj = "0" Then ImpCpfCnpj = ""
        If ImpCpfCnpj = " " Then ImpCpfCnpj = ""
        ' Here the invoiced-order check runs when ImpManual is "N".
        If ImpManual = "N" Then
            VerificaPedidoRecebido()
        End If
        If impPermissao = "Não" Then
            impPermissao = "Sim"
            Exit Sub
        End If
        If Trim(ImpCpfCnpj) <> "" Then
            cGC = Mid(ImpCpfCnpj, 1, 29)
            nome = ""
            Endereco = ""
            Retorno = ECF_AbreCupomMFD(cGC, nome, Endereco)
        Else
            Endereco = ""
            nome = ""
            cGC = ""
            Retorno = ECF_AbreCupomMFD(Endereco, nome, cGC)
        End If

        ' Items are sent only when opening the receipt did not return 0.
        If Retorno <> 0 Then
            If ImpManual = "N" Then
                ' The automatic query has no placeholders and selects the orders flagged 'R', so
                ' parameters are bound only in manual mode.
                Sql = " select * from pedidos where  flag = 'R'"
            Else
                Sql = " select * from pedidos where " & impPedidosManual & " and status = '1'"
            End If

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)
            If ImpManual <> "N" Then AdicionaParametrosPedidos(cmd, False)
            MyDrPedidos = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ws_totalimposto = 0
            impDesconto = 0
            impDescontoPed = 0
            Do While MyDrPedidos.Read()
                impProduto = Trim(MyDrPedidos("produto"))
                impQuantidade = MyDrPedidos("qte")
                impValor = Format(MyDrPedidos("valor"), "###,##0.00")
                If impProduto <> "0" And impProduto <> "00000" Then
                    If InStr(impQuantidade, ",") <> 0 Then
                        impTipoQuantidade = "F"
                    Else
                        impTipoQuantidade = "I"
                    End If
                    impCasasDecimais = 2
                    impTipoDesconto = "$"
                    MySql = "select estoque_codigo,estoque_descrição, estoque_icms ,estoque_codbarras,SitTributária, "
                    MySql = MySql & "Tributo,TributoST from produtos where estoque_codigo=?"

                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("@codigo", Trim(impProduto))
                    MydrProdutos = cmd.ExecuteReader()
                    If MydrProdutos.Read() Then
                        impCodProduto = MydrProdutos("estoque_codigo")
                        impDescriçãoProduto = Trim(MydrProdutos("estoque_descrição"))
                        If IsDBNull(MydrProdutos("estoque_codbarras")) Then
                            impCodBarras = ""
                        Else
                            impCodBarras = Trim(MydrProdutos("estoque_codbarras"))
                        End If
                        impEstICMS = MydrProdutos("estoque_icms")
                        impSitTrib = MydrProdutos("SitTributária")
                        If IsDBNull(MydrProdutos("tributo")) Then
                            impTributo = "0"
                        Else
                            impTributo = MydrProdutos("tributo")
                        End If
                        If IsDBNull(MydrProdutos("TributoST")) Then
                            impTributoST = "0"
                        Else
                            impTributoST = MydrProdutos("TributoST")
                        End If
                        If UCase(impDescriçãoProduto) = "DESCONTO" Or UCase(impDescriçãoProduto) = "DESCONTOS" Then
                            impDesconto = Format(MyDrPedidos("desconto"), "##0.00")
                        End If
                        Sql = "select cfop from produtos where estoque_codigo=?"
                        Try
                            cmd = New OleDbCommand(Sql, Conexao)
                            cmd.Parameters.AddWithValue("@codigo", Trim(impProduto))
                            Dim MydrcICMS As OleDbDataReader = cmd.ExecuteReader()
                            If MydrcICMS.Read Then
                                ' Unlike the Bematech path, a null or blank cfop is passed to the
                                ' printer as it is.
                                impICMS = MydrcICMS("Cfop")
                            Else
                                Sql = "select * from icms where icms = ?"
                                cmd = New OleDbCommand(Sql, Conexao)
                                cmd.Parameters.AddWithValue("@icms", Replace(impEstICMS, ",", ""))
                                MydrcICMS.Close()
                                MydrcICMS = cmd.ExecuteReader()
                                If MydrcICMS.Read Then
                                    impICMS = MydrcICMS("descrição")
                                Else
                                    MsgBox("Atenção! Icms Não Catalogado na Tabela de ICMS.")
                                    impICMS = "II"
                                End If
                            End If
                            MydrcICMS.Close()

                        Catch ex As Exception
                            MsgBox("Erro Impressora Fiscal Sweda. " & ex.Message)
                        End Try

                        If impDesconto > 0 Then 'Se houver desconto em valor no cupom, coloca os desconto no valor total da venda
                            impDescontoPed = impDesconto
                            impDesconto = "0"
                        Else
                            produto = (Format(CDec(produto), "#0000000000000"))

                            If impCodBarras <> "" Then
                                impCodBarras = Format(CDec(impCodBarras), "#0000000000000")
                            End If
                            If impTipoQuantidade = "F" Then

                                If impCodBarras <> "" Then
                                    Retorno = ECF_VendeItem(impCodBarras, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade * 1000, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                Else
                                    Retorno = ECF_VendeItem(impProduto, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, (impQuantidade * 1000), impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                End If
                            Else
                                If UCase(CaixaModulo.Fu_le_Meuini("Cupom", "ImprimeBarras", 3)) = "N" Or UCase(CaixaModulo.Fu_le_Meuini("Cupom", "ImprimeBarras", 3)) = Nothing Then 'Se ImprimeBarras Estiver e Produto Com Cod Barras para Impressao
                                    ' For whole quantities the raw product code from the order is
                                    ' sent, not the padded one.
                                    Retorno = ECF_VendeItem(impProduto, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                ElseIf impCodBarras <> "" Then
                                    Retorno = ECF_VendeItem(impCodBarras, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                Else
                                    Retorno = ECF_VendeItem(impProduto, Mid(impDescriçãoProduto, 1, 29), impICMS, impTipoQuantidade, impQuantidade, impCasasDecimais, impValor, impTipoDesconto, Format(MyDrPedidos("desconto"), "#,##0.00"))
                                End If
                            End If
                        End If

                        If Not IsDBNull(impSitTrib) Then
                            TipoDesconto = Mid(impSitTrib, 1, 1)
                            Select Case TipoDesconto
                                Case 0, 3, 4, 5
                                    If Not IsDBNull(impTributo) Then
                                        If impTributo > 0 Then
                                            ws_totalimposto = Format(ws_totalimposto + (impTributo * (impQuantidade * impValor)) / 100, "0.00")
                                        End If
                                    End If
                                Case 1, 2, 6
                                    If Not IsDBNull(impTributoST) Then
                                        If impTributo > 0 Then
                                            ws_totalimposto = Format(ws_totalimposto + (impTributoST * (impQuantidade * impValor)) / 100, "0.00")
                                        End If
                                    End If
                            End Select
                        End If

                    Else
                        MsgBox("Produto: " & impProduto & " Não Encontrado No Catálogo de Produtos.")
                    End If
                    MydrProdutos.Close()
                End If
            Loop
            TipoacrescimoDesconto = "D"
            AcrescimoDesconto = "$"
            ValorAcrescimo = 0
            ValorDesconto = impDescontoPed * 100
            ' "retorno" and "Retorno" are the same variable, since VB names ignore case.
            retorno = ECF_IniciaFechamentoCupomMFD(TipoacrescimoDesconto, AcrescimoDesconto, ValorAcrescimo, ValorDesconto)
            If ImpManual = "S" Then
                impPedidosManual = Replace(impPedidosManual, "número = ", "C.Documento = ")
                Sql = "SELECT  f.tipo, Sum(c.valor) as Valor FROM caixa c, formapagto f   WHERE (" & impPedidosManual & ")  And  c.recebimento = f.descriçãopagto GROUP BY  f.tipo"

            Else
                Sql = "Select Valor,Tipo from FormaPagto where valor <> 0"
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            If ImpManual = "S" Then AdicionaParametrosPedidos(cmd, True)
            MyDR = cmd.ExecuteReader
            Do While MyDR.Read
                If MyDR("Tipo") = "DIN" Then
                    ' ValorDesconto and TipoacrescimoDesconto are reused as scratch for the
                    ' payment name and amount. The name is always the first argument.
                    ValorDesconto = "Dinheiro"
                    TipoacrescimoDesconto = Format(MyDR("Valor"), "##0.00")
                    retorno = ECF_EfetuaFormaPagamento(ValorDesconto, TipoacrescimoDesconto)
                End If
                If MyDR("Tipo") = "OUT" Then
                    TipoacrescimoDesconto = "Dinheiro"
                    ValorDesconto = Format(MyDR("Valor"), "##0.00")
                    retorno = ECF_EfetuaFormaPagamento(TipoacrescimoDesconto, ValorDesconto)
                End If
                If MyDR("Tipo") = "CHE" Then
                    ValorDesconto = "Cheque"
                    TipoacrescimoDesconto = Format(MyDR("Valor"), "##0.00")
                    retorno = ECF_EfetuaFormaPagamento(ValorDesconto, TipoacrescimoDesconto)
                End If
                If MyDR("Tipo") = "CTC" Then
                    TipoacrescimoDesconto = "Cartao"
                    ValorDesconto = Format(MyDR("Valor"), "##0.00")
                    retorno = ECF_EfetuaFormaPagamento(TipoacrescimoDesconto, ValorDesconto)
                End If
            Loop
            MyDR.Close()
            If ws_totalimposto > 0 Then
                ' The tax message reuses ValorDesconto as its text. It is built the same way as in
                ' the Bematech routine.
                ValorDesconto = " Val Aprox dos Tributos: R$ " & Format(CDec(ws_totalimposto), "0.00") & "(" & Format(ws_totalimposto / Caixa.LabelValorTotal.Text * 100, "0.00") & "%) Fonte: IBPT " & ChaveIBPT
                retorno = ECF_TerminaFechamentoCupom(ValorDesconto)
            Else
                ValorDesconto = ""
                retorno = ECF_TerminaFechamentoCupom(ValorDesconto)
            End If

            ImpCpfCnpj = ""
            frmCpfCnpj.txtCPFCNPJ.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Sets impPermissao to "Não" and stops at the first selected order whose status is not '1',
    ''' otherwise leaves it "Sim". If NumPedArray is empty the loop does not run and impPermissao
    ''' keeps its earlier value.
    ''' </summary>
    Public Sub VerificaPedidoRecebido()
        For i As Integer = 0 To NumPedArray.Count - 1
            Sql = "select * from pedidos where número = ? and status <> '1'"
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", NumPedArray(i))
            MyDrPedidos = cmd.ExecuteReader
            ' Any row found means the order exists but has not been invoiced.
            If MyDrPedidos.Read Then
                MyDrPedidos.Close()
                impPermissao = "Não"
                MsgBox("Por Favor, Faturar o Pedido Antes de Imprimir o Cupom Fiscal!", vbCritical, "Atenção!")
                Exit Sub
            Else
                MyDrPedidos.Close()
                impPermissao = "Sim"
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one parameter per order number, in NumPedArray order, to match the "?" placeholders by
    ''' position. The names only keep the parameters distinct. comoTexto converts the numbers to
    ''' strings for the caixa Documento comparison.
    ''' </summary>
    Private Sub AdicionaParametrosPedidos(ByVal comando As OleDbCommand, ByVal comoTexto As Boolean)
        For i As Integer = 0 To NumPedArray.Count - 1
            If comoTexto Then
                comando.Parameters.AddWithValue("@documento" & i, CStr(NumPedArray(i)))
            Else
                comando.Parameters.AddWithValue("@numero" & i, NumPedArray(i))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Judges the global Retorno, not RetornoFuncao. 0 and the listed negative codes show a message
    ''' and return False. 1 or -27 lead to reading the printer status bytes. Any other value returns
    ''' True.
    ''' </summary>
    Function VerificaRetornoImpressora(ByVal Label As String, ByVal RetornoFuncao As String, ByVal TituloJanela As String) As Boolean
        Dim StatusImpressora1 As Integer
        Dim StatusImpressora2 As Integer
        Dim StatusImpressora3 As Integer
        Dim StatusImpressora4 As Integer
        Dim LabelFinal As Integer = 0
        Dim RetornoStatus1 As String = String.Empty
        Dim RetornoStatus2 As String = String.Empty
        Dim RetornoFinal As String = String.Empty
        VerificaRetornoImpressora = False
        ' 0 ends the check at once with a communication error.
        If Retorno = 0 Then
            MsgBox("Erro de comunicação com a impressora.", MsgBoxStyle.Critical, TituloJanela)
            Exit Function
        ElseIf Retorno = 1 Or Retorno = -27 Then
            ' Extended mode reads four status values and normal mode three, and RetornoStatus2
            ' lists them for display.
            If RetornoEstendidoHabilitado = True Then
                Bematech_FI_RetornoImpressoraMFD(StatusImpressora1, StatusImpressora2, StatusImpressora3, StatusImpressora4)
                ' Str puts a leading space before non-negative numbers, so the text reads like "
                ' 6, 0, 0, 0".
                RetornoStatus2 = Str(StatusImpressora1) + "," + Str(StatusImpressora2) + "," + Str(StatusImpressora3) + "," + Str(StatusImpressora4)
            Else
                Bematech_FI_RetornoImpressora(StatusImpressora1, StatusImpressora2, StatusImpressora3)
                RetornoStatus2 = Str(StatusImpressora1) + "," + Str(StatusImpressora2) + "," + Str(StatusImpressora3)
            End If
            ' The label and function result are shown only when both are given. Every call in this
            ' file passes an empty label, so LabelFinal stays 0.
            If Label <> "" And RetornoFuncao <> "" Then
                LabelFinal = 1
            End If
            ' A first status value of 21 is reported as "command not executed", and the function
            ' returns False.
            If StatusImpressora1 = 21 Then
                MsgBox("Status da Impressora: 21" & vbCrLf & "Comando não executado", MsgBoxStyle.Information, TituloJanela)
            ElseIf StatusImpressora2 <> 0 Or StatusImpressora3 <> 0 Then
                If StatusImpressora2 >= 128 Then
                    RetornoStatus1 = "Fim de Papel, Imprmir Leitura X, Trocar Bobina." & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 128
                End If
                If StatusImpressora2 >= 64 Then
                    RetornoStatus1 = RetornoStatus1 & "Pouco Papel, Imprimir Leitura X e Trocar Bobina." & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 64
                End If
                If StatusImpressora2 >= 32 Then
                    RetornoStatus1 = RetornoStatus1 & "Erro no Relógio" & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 32
                End If
                If StatusImpressora2 >= 16 Then
                    RetornoStatus1 = RetornoStatus1 & "Impressora em erro." & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 16
                End If
                If StatusImpressora2 >= 8 Then
                    RetornoStatus1 = RetornoStatus1 & "Primeiro dado do comando não foi Esc" & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 8
                End If
                If StatusImpressora2 >= 4 Then
                    RetornoStatus1 = RetornoStatus1 & "Comando inexistente" & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 4
                End If
                If StatusImpressora2 >= 2 Then
                    RetornoStatus1 = RetornoStatus1 & "Cupom Fiscal Aberto." & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 2
                End If
                If StatusImpressora2 >= 1 Then
                    RetornoStatus1 = RetornoStatus1 & "Número de parâmetros inválido no comando" & Chr(13)
                    StatusImpressora2 = StatusImpressora2 - 1
                End If
                If StatusImpressora3 >= 128 Then
                    RetornoStatus1 = RetornoStatus1 & "Tipo de Parâmetro de comando inválido." & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 128
                End If
                If StatusImpressora3 >= 64 Then
                    RetornoStatus1 = RetornoStatus1 & "Memória Fiscal Lotada" & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 64
                End If
                If StatusImpressora3 >= 32 Then
                    RetornoStatus1 = RetornoStatus1 & "Erro na Memória Ram." & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 32
                End If
                If StatusImpressora3 >= 16 Then
                    RetornoStatus1 = RetornoStatus1 & "Alíquota Não Programada" & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 16
                End If
                If StatusImpressora3 >= 8 Then
                    RetornoStatus1 = RetornoStatus1 & "Capacidade de Alíquota Programáveis Lotada" & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 8
                End If
                If StatusImpressora3 >= 4 Then
                    RetornoStatus1 = RetornoStatus1 & "Cancelamento Não Permitido" & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 4
                End If
                If StatusImpressora3 >= 2 Then
                    RetornoStatus1 = RetornoStatus1 & "CGC/IE do Proprietário Não Programados" & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 2
                End If
                If StatusImpressora3 >= 1 Then
                    RetornoStatus1 = RetornoStatus1 & "Comando Não Executado " & Chr(13)
                    StatusImpressora3 = StatusImpressora3 - 1
                End If
                If LabelFinal <> 0 Then
                    RetornoFinal = "Status da Impressora: " + RetornoStatus2 + Chr(13) + Chr(10) + RetornoStatus1 + Chr(13) + Chr(10) + Label + RetornoFuncao
                Else
                    ' The fourth status value is appended, and it stays 0 when extended mode is
                    ' off. RetornoErro is also set to "True" for code outside this file to read.
                    RetornoFinal = "Status da Impressora: " + RetornoStatus2 + Chr(13) + Chr(10) + RetornoStatus1 & " " & StatusImpressora4
                    RetornoErro = "True"
                End If
                MsgBox(RetornoFinal, MsgBoxStyle.Information, TituloJanela)
            Else
                ' With both status bytes clear the call counts as a success. A message is shown
                ' only when a label was supplied.
                If LabelFinal <> 0 Then
                    RetornoFinal = Label + RetornoFuncao
                End If
                If RetornoFinal <> "" Then
                    MsgBox(RetornoFinal, MsgBoxStyle.Information, TituloJanela)
                End If
                VerificaRetornoImpressora = True
            End If
        ElseIf Retorno = -1 Then
            MsgBox("Erro de execução da função.", MsgBoxStyle.Critical, TituloJanela)
        ElseIf Retorno = -2 Then
            MsgBox("Parâmetro inválido na função.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -3 Then
            MsgBox("Alíquota não programada.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -4 Then
            MsgBox("O arquivo de inicialização BemaFI32.ini não foi encontrado no diretório default. " + Chr(13) + "Por favor, copie esse arquivo para o diretório de sistema do Windows." + Chr(13) + "Se for o Windows 95 ou 98 é o diretório 'System' se for o Windows NT é o diretório 'System32'.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -5 Then
            MsgBox("Erro ao abrir a porta de comunicação.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -6 Then
            MsgBox("Impressora desligada ou cabo de comunicação desconectado.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -7 Then
            MsgBox("Banco não encontrado no arquivo BemaFI32.ini.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -8 Then
            MsgBox("Erro ao criar ou gravar no arquivo status.txt ou retorno.txt.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -18 Then
            MsgBox("Não foi possível abrir arquivo INTPOS.001 !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -19 Then
            MsgBox("Parâmetro diferentes !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -20 Then
            MsgBox("Transação cancelada pelo Operador !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -21 Then
            MsgBox("A Transação não foi aprovada !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -22 Then
            MsgBox("Não foi possível terminal a Impressão !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -23 Then
            MsgBox("Não foi possível terminal a Operação !", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -24 Then
            MsgBox("Forma de pagamento não programada.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -25 Then
            MsgBox("Totalizador não fiscal não programado.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -26 Then
            MsgBox("Transação já realizada.", MsgBoxStyle.Exclamation, TituloJanela)
        ElseIf Retorno = -28 Then
            MsgBox("Não há dados para serem impressos.", MsgBoxStyle.Exclamation, TituloJanela)
        Else
            ' Return codes not listed above are treated as success.
            VerificaRetornoImpressora = True
        End If
        Return VerificaRetornoImpressora
    End Function

#Region "Variáveis"
    ''' <summary>
    ''' Holds the OR chain of placeholders. The printer routines rewrite it in place for the payment
    ''' query, and BuscaDadosManual rebuilds it from scratch each time.
    ''' </summary>
    Dim impPedidosManual As String

#End Region

#Region "Declaração Funções Bematech"
    ''' <summary>
    ''' Imports the Bematech fiscal printer functions from BEMAFI32.DLL. Each returns an integer
    ''' status that the routines above store in Retorno.
    ''' </summary>
    Public Declare Function Bematech_FI_AbreCupomMFD Lib "BEMAFI32.DLL" (ByVal cgc As String, ByVal nome As String, ByVal Endereco As String) As Integer
    Public Declare Function Bematech_FI_VendeItem Lib "BEMAFI32.DLL" (ByVal Codigo As String, ByVal Descricao As String, ByVal Aliquota As String, ByVal TipoQuantidade As String, ByVal quantidade As String, ByVal CasasDecimais As Integer, ByVal ValorUnitario As String, ByVal TipoDesconto As String, ByVal Desconto As String) As Integer
    Public Declare Function Bematech_FI_IniciaFechamentoCupomMFD Lib "BEMAFI32.DLL" (ByVal AcrescimoDesconto As String, ByVal TipoAcrescimoDesconto As String, ByVal ValorAcrescimo As String, ByVal ValorDesconto As String) As Integer
    Public Declare Function Bematech_FI_TerminaFechamentoCupom Lib "BEMAFI32.DLL" (ByVal mensagem As String) As Integer
    ''' <summary>
    ''' The ByRef integers receive the acknowledgement and status bytes decoded by
    ''' VerificaRetornoImpressora.
    ''' </summary>
    Public Declare Function Bematech_FI_RetornoImpressoraMFD Lib "BEMAFI32.DLL" (ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer, ByRef ST3 As Integer) As Integer
    Public Declare Function Bematech_FI_RetornoImpressora Lib "BEMAFI32.DLL" (ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer) As Integer
    Public Declare Function Bematech_FI_EfetuaFormaPagamento Lib "BEMAFI32.DLL" (ByVal FormaPagamento As String, ByVal ValorFormaPagamento As String) As Integer
    Public Declare Function Bematech_FI_VerificaZPendente Lib "BEMAFI32.DLL" (ByVal Arquivo As String) As Integer
    Public Declare Function Bematech_FI_ReducaoZ Lib "BEMAFI32.DLL" (ByVal Data As String, ByVal Hora As String) As Integer
#End Region

#Region "Declaração Funções Sweda"
    ''' <summary>
    ''' Imports the Sweda functions from CONVECF.DLL with the same parameter shapes as their
    ''' Bematech counterparts, so both receipt routines pass arguments in the same order.
    ''' </summary>
    Public Declare Function ECF_AbreCupomMFD Lib "CONVECF.DLL" (ByVal CGC As String, ByVal Nome As String, ByVal Endereco As String) As Integer
    Public Declare Function ECF_VendeItem Lib "CONVECF.DLL" (ByVal Codigo As String, ByVal Descricao As String, ByVal Aliquota As String, ByVal TipoQuantidade As String, ByVal quantidade As String, ByVal CasasDecimais As Integer, ByVal ValorUnitario As String, ByVal TipoDesconto As String, ByVal Desconto As String) As Integer
    Public Declare Function ECF_IniciaFechamentoCupomMFD Lib "CONVECF.DLL" (ByVal AcrescimoDesconto As String, ByVal TipoAcrescimoDesconto As String, ByVal ValorAcrescimo As String, ByVal ValorDesconto As String) As Integer
    Public Declare Function ECF_TerminaFechamentoCupom Lib "CONVECF.DLL" (ByVal mensagem As String) As Integer
    Public Declare Function ECF_RetornoImpressoraMFD Lib "CONVECF.DLL" (ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer, ByRef ST3 As Integer) As Integer
    Public Declare Function ECF_RetornoImpressora Lib "CONVECF.DLL" (ByRef ACK As Integer, ByRef ST1 As Integer, ByRef ST2 As Integer) As Integer
    Public Declare Function ECF_EfetuaFormaPagamento Lib "CONVECF.DLL" (ByVal FormaPagamento As String, ByVal ValorFormaPagamento As String) As Integer
#End Region

End Class
