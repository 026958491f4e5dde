' Computes per-item tax amounts, spreads freight and discount across the items of a fiscal note,
' and then loads the note's item table into the grid. The tax routines read the item's IPI and
' ICMS values from form-level ws_ fields and the margin and rate percentages from Estado. They
' write their results back into ws_baseIcmsSubst and ws_valorIcmsSubst, and two of them also
' append a sentence to Mensagem.Text. The apportioning routines run once per item and keep running
' percentage and money totals in shared fields, so the last item absorbs the rounding leftover.
' Calcular_ST_Simples reads ws_rateioFrete, so its result depends on the freight share the last
' apportioning call left there.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Reports
Imports System.Data
Imports BarcodeLib
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports NotaFiscal.Model

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the Estado.Margem percentage on top of product plus IPI to get the base, rounds that
    ''' base to cents, then takes ws_PercIcms of it less the item's own ws_ValIcms. Example: value
    ''' 100, IPI 10 and margin 40 give a base of 154.00; at 18% that is 27.72, and minus ICMS 12 it
    ''' leaves 15.72.
    ''' </summary>
    Public Sub Calcular_ST(ByVal ValorProduto As Decimal)

        Dim MVA, Calculo As Decimal
        MVA = Estado.Margem

        Calculo = (ValorProduto + ws_ValIpi) + (((ValorProduto + ws_ValIpi) * MVA) / 100)

        ' Format followed by CDec rounds the base to two decimals, so the tax below is computed on
        ' the rounded base.
        ws_baseIcmsSubst = CDec(Format(Calculo, "###,##0.00"))

        Calculo = (((ws_baseIcmsSubst * ws_PercIcms) / 100) - ws_ValIcms)

        ws_valorIcmsSubst = Format(Calculo, "###,##0.00")

    End Sub

    ''' <summary>
    ''' Uses the same margin-on-top approach as Calcular_ST, with three differences: the base also
    ''' includes the item's freight share in ws_rateioFrete, the tax uses Estado.AliqInterna, and
    ''' the item's own ICMS is recomputed at Estado.Icms instead of read from ws_ValIcms. Example:
    ''' value 100, no IPI, freight share 10, margin 50, internal 18% and Icms 12% give a base of
    ''' 160.00, ST of 28.80, own ICMS of 13.20 and a result of 15.60.
    ''' </summary>
    Public Sub Calcular_ST_Simples(ByVal ValorProduto As Decimal)

        Dim Calculo, MVA, Base_ST, Valor_ST, Valor_Proprio As Decimal
        MVA = ((ValorProduto + ws_ValIpi) * Estado.Margem) / 100

        ' The margin is computed without freight and the freight is added to the base afterwards,
        ' so the freight itself is not marked up.
        Base_ST = (MVA + (ValorProduto + ws_ValIpi + ws_rateioFrete))
        ws_baseIcmsSubst = CDec(Format(Base_ST, "###,##0.00"))

        Valor_ST = ((ws_baseIcmsSubst * Estado.AliqInterna) / 100)
        Valor_Proprio = ((ValorProduto + ws_ValIpi + ws_rateioFrete) * Estado.Icms) / 100

        ws_valorIcmsSubst = Format(Valor_ST - Valor_Proprio, "###,##0.00")

        ' The FCP amount is taken on product plus freight only, without IPI. It is set to zero
        ' when the state has no FCP rate, so a value from a previous item does not linger.
        If Estado.FCP > 0 Then
            NotaFiscalEletronica.vFCPUFDest = FormatNumber((((ValorProduto + ws_rateioFrete) * Estado.FCP) / 100), 2)
        Else
            NotaFiscalEletronica.vFCPUFDest = 0
        End If

        ' The text is appended on every call, so each item processed adds its own sentence to the
        ' message.
        Mensagem.Text &= " Recolhimento do DIFAL ST pelo protocolo ICMS " & Estado.Protocolo.Trim & "  R$ " & ws_valorIcmsSubst

    End Sub

    ''' <summary>
    ''' Works like Calcular_ST_Simples but leaves freight out of both the base and the own ICMS,
    ''' leaves the FCP value untouched, and appends a differently worded message.
    ''' </summary>
    Public Sub Calcular_ST_Simples_Difal(ByVal ValorProduto As Decimal)

        Dim Calculo, MVA, Base_ST, Valor_ST, Valor_Proprio As Decimal
        MVA = ((ValorProduto + ws_ValIpi) * Estado.Margem) / 100

        Base_ST = (MVA + (ValorProduto + ws_ValIpi))
        ws_baseIcmsSubst = CDec(Format(Base_ST, "###,##0.00"))

        Valor_ST = ((ws_baseIcmsSubst * Estado.AliqInterna) / 100)
        Valor_Proprio = ((ValorProduto + ws_ValIpi) * Estado.Icms) / 100

        ws_valorIcmsSubst = Format(Valor_ST - Valor_Proprio, "###,##0.00")

        Mensagem.Text &= " Recolhimento do DIFAL ST pelo " & Estado.Protocolo.Trim & "  R$ " & ws_valorIcmsSubst

    End Sub

    ''' <summary>
    ''' Adjusts the margin by the ratio between ws_PercIcms and Estado.AliqInterna, then proceeds
    ''' like Calcular_ST but taxes at AliqInterna. Because percEntrada is also taken from
    ''' AliqInterna, the divisor uses the internal rate.
    ''' </summary>
    Public Sub Calcular_ST_Ajustado(ByVal valorProduto As Decimal)

        Dim Calculo As Decimal
        Dim MVA As Decimal
        Dim Aliquota_Interna As Decimal
        Dim percEntrada As Decimal
        MVA = Estado.Margem
        Aliquota_Interna = Estado.AliqInterna
        percEntrada = Estado.AliqInterna

        ' The factor is (1 + MVA/100) × (1 − PercIcms/100) / (1 − AliqInterna/100), cut to four
        ' decimals by the format and converted back. Example: margin 40, PercIcms 12 and internal
        ' 18 give 1.4 × 0.88 / 0.82 ≈ 1.502439, kept as 1.5024, so the margin becomes 50.24.
        Calculo = Format((((1 + (MVA / 100)) * ((1 - (ws_PercIcms / 100)) / (1 - (percEntrada / 100))))), "###.####")
        MVA = (Calculo - 1) * 100

        Calculo = (valorProduto + ws_ValIpi) + (((valorProduto + ws_ValIpi) * MVA) / 100)

        ws_baseIcmsSubst = CDec(Format(Calculo, "###,##0.00"))

        ' Continuing the example with value 100 and no IPI: the base is 150.24, 18% of it is about
        ' 27.04, and minus own ICMS 12 the result is 15.04.
        Calculo = (((ws_baseIcmsSubst * Aliquota_Interna) / 100) - ws_ValIcms)

        ws_valorIcmsSubst = Format(Calculo, "###,##0.00")

    End Sub

    ''' <summary>
    ''' Gives the current item its share of Frete.Text in proportion to its value over
    ''' ws_ValorProdutos. ws_percRateioFrete, ws_TotalRateio and ws_contador persist across calls,
    ''' so they must start from zero for each new run over the items. The last item is recognised
    ''' when ws_contador equals QuantidadeItens.
    ''' </summary>
    Private Sub calcularFrete(ByVal ValorProduto As Decimal)
        ' -------- RATEIO DO FRETE SEM ARRDONDAR O PERCENTUAL---
        ws_rateioFrete = FormatNumber((ValorProduto / ws_ValorProdutos) * 100, 2)
        ' The rounded percentages are accumulated. If rounding pushes the sum past 100, the excess
        ' is trimmed from this item's percentage so the shares cannot exceed the whole freight.
        ws_percRateioFrete += ws_rateioFrete
        If ws_percRateioFrete > 100 Then
            ws_rateioFrete -= (ws_percRateioFrete - 100)
        End If

        ws_rateioFrete = FormatNumber((CDbl(Frete.Text) * ws_rateioFrete / 100), 2)

        ws_TotalRateio = FormatNumber(ws_TotalRateio + ws_rateioFrete, 2)

        ' On the last item, the difference between Frete.Text and the running total goes to this
        ' item so that the shares add up exactly to the freight. Example: three items of 100 with
        ' freight 10 get 33.33% each, i.e. 3.33, 3.33 and 3.33; the total is 9.99, so the last
        ' item becomes 3.34.
        If QuantidadeItens = ws_contador Then
            ' When the shares add up to more than the freight, the excess is taken off this item.
            If ws_TotalRateio > CDbl(Frete.Text) Then
                ws_rateioFrete -= FormatNumber(ws_TotalRateio - CDbl(Frete.Text), 2)
            Else

                If ws_percRateioFrete > "100,00" Then
                    If CDbl(Frete.Text) - ws_TotalRateio > 0 Then
                        ws_rateioFrete += (CDbl(Frete.Text) - ws_TotalRateio)
                    Else
                        ws_rateioFrete -= (CDbl(Frete.Text) - ws_TotalRateio)
                    End If
                Else
                    If CDbl(Frete.Text) - ws_TotalRateio > 0 Then
                        ws_rateioFrete += (CDbl(Frete.Text) - ws_TotalRateio)
                    Else
                        ws_rateioFrete -= (CDbl(Frete.Text) - ws_TotalRateio)
                    End If
                End If
            End If
        End If
    End Sub


    ' Criando funçao para rateio de frete quando faturar parcial
    Private Sub calcularFreteFaturarParcial(ByVal ValorProduto As Decimal)
        ' -------- RATEIO DO FRETE SEM ARRDONDAR O PERCENTUAL---
        ws_rateioFrete = FormatNumber((ValorProduto / ws_ValorProdutos) * 100, 2)
        ' Uses the same percentage apportioning as calcularFrete; this routine differs in how
        ' rounding leftovers are settled.
        ws_percRateioFrete += ws_rateioFrete
        If ws_percRateioFrete > 100 Then
            ws_rateioFrete -= (ws_percRateioFrete - 100)
        End If

        ws_rateioFrete = FormatNumber((CDbl(Frete.Text) * ws_rateioFrete / 100), 2)
        ws_TotalRateio = FormatNumber(ws_TotalRateio + ws_rateioFrete, 2)
        ' aux holds the freight still left to apportion, as text rounded to cents, and drives the
        ' one-cent correction below.
        aux = FormatNumber(CDbl(Frete.Text) - ws_TotalRateio, 2)


        ' A leftover of exactly one cent either way goes to the current item, and the running total
        ' is updated for it.
        If CDbl(aux) = 0.01 Then
            ws_rateioFrete += (CDbl(Frete.Text) - ws_TotalRateio)
            ' The running total is set to the full freight so that the last-item check below finds
            ' no gap.
            ws_TotalRateio = FormatNumber(CDbl(Frete.Text), 2)
        Else
            If CDbl(aux) = -0.01 Then
                ws_rateioFrete -= (ws_TotalRateio - CDbl(Frete.Text))
                ws_TotalRateio = FormatNumber(CDbl(Frete.Text), 2)
            End If
        End If


        '------------------------------------------------------
        ' Aqui faz o Arredondamneto dos Centavos 
        '------------------------------------------------------

        If ws_contador = ListaPedidos.Count - 1 Then
            ' Here the last item is recognised by ws_contador equal to ListaPedidos.Count − 1,
            ' which matches a counter starting at zero. Any gap still left is moved into this item
            ' in either direction.
            If ws_TotalRateio < CDbl(Frete.Text) Then
                ws_rateioFrete += (CDbl(Frete.Text) - ws_TotalRateio)
            End If

            If ws_TotalRateio > CDbl(Frete.Text) Then
                ws_rateioFrete -= (ws_TotalRateio - CDbl(Frete.Text))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Spreads Descontos.Text across the items the same way freight is spread, using its own
    ''' running fields ws_percRateiodesconto, ws_TotalRateioDesconto and ws_TotalDoDesconto. An
    ''' item's share is never allowed below zero.
    ''' </summary>
    Private Sub calcularDesconto(ByVal ValorProduto As Decimal)
        ' -------- RATEIO DO DESCONTO SEM ARRDONDAR O PERCENTUAL---
        ws_RateioDesconto = FormatNumber((ValorProduto / ws_ValorProdutos) * 100, 2)

        ws_percRateiodesconto += ws_RateioDesconto
        If ws_percRateiodesconto > 100 Then
            ws_RateioDesconto -= (ws_percRateiodesconto - 100)
        End If

        ws_RateioDesconto = FormatNumber((CDbl(Descontos.Text) * ws_RateioDesconto / 100), 2)

        ' The running money total is not rounded again here. If it overshoots the discount, the
        ' excess is removed from this item, with a floor of zero.
        ws_TotalRateioDesconto += ws_RateioDesconto
        If ws_TotalRateioDesconto > Descontos.Text Then
            ws_RateioDesconto -= (ws_TotalRateioDesconto - CDbl(Descontos.Text))
            If ws_RateioDesconto < 0 Then
                ws_RateioDesconto = 0
            End If
        End If

        ws_TotalDoDesconto = CDec(Descontos.Text)
        ' A one-cent shortfall goes to the current item as soon as it appears. The string literals
        ' are converted with the current culture, which must use a comma as decimal separator for
        ' them to read as 0.01. Example: a discount of 10 over three equal items gives 3.33 each;
        ' at the third item the total is 9.99 and the gap is 0.01, so that item gets 3.34 and the
        ' total reaches 10.
        If (ws_TotalDoDesconto - ws_TotalRateioDesconto) = "0,01" Then
            If ws_TotalDoDesconto > ws_TotalRateioDesconto Then
                ws_RateioDesconto += "0,01"
                ws_TotalRateioDesconto += "0,01"
            Else
                ws_RateioDesconto -= "0,01"
                ws_TotalRateioDesconto -= "0,01"
            End If

            If ws_RateioDesconto < 0 Then
                ws_RateioDesconto = 0
            End If
        End If

        ' A two-cent gap goes to the current item, and the running total is updated for it.
        If (ws_TotalDoDesconto - ws_TotalRateioDesconto) = "0,02" Then
            ws_RateioDesconto += "0,02"
            ws_TotalRateioDesconto += "0,02"
            If ws_RateioDesconto < 0 Then
                ws_RateioDesconto = 0
            End If
        End If

        ' On the last item (ws_contador equal to QuantidadeItens), any shortfall left after the
        ' cent checks is added to it. An excess needs no handling here because the block above
        ' already removed it.
        If CDbl(Descontos.Text) > 0 AndAlso QuantidadeItens = ws_contador Then
            If ws_TotalRateioDesconto < CDbl(Me.Descontos.Text) Then
                ws_RateioDesconto += (CDbl(Descontos.Text) - ws_TotalRateioDesconto)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reloads the witensnota rows into DataGridView1 through a new OleDb connection stored in
    ''' NotaFiscalEletronica, with the numbers formatted by the query itself.
    ''' </summary>
    Private Sub MostrarItensNota()
        ' Unbinding first clears the old rows and columns, so after a failed load the grid is
        ' empty rather than showing stale items.
        DataGridView1.DataSource = Nothing

        NotaFiscalEletronica.ConexaoWitensNota = New OleDbConnection(NotaFiscalEletronica.ConnectionStringWitensNota)

        If NotaFiscalEletronica.ConexaoWitensNota.State = ConnectionState.Closed Then
            NotaFiscalEletronica.ConexaoWitensNota.Open()
        End If

        ' Unit and total use the pattern held in NotaFiscalEletronica.Decimais, and the other
        ' amounts use fixed patterns. The Format calls run in the query, so those columns arrive
        ' as text, and the aliases become the grid's column headers.
        NotaFiscalEletronica.MySql = "select  Código, Descrição, Un, Qtde, Format(Unitário,'" & NotaFiscalEletronica.Decimais & "') as Valor," &
                       "format(Total,'" & NotaFiscalEletronica.Decimais & "') as [Vr Total],format(BaseIcms,'###,##0.00') as [Base Icms],format(PercIcms,'#0.00') as [%Icms]," &
                       " format(ValIcms,'##,##0.00') as [Vr Icms],format(Baseipi,'##,##0.00')  as [Base IPI],format(PerIpi,'#0.00') as [%Ipi],format(ValIpi,'###,##0.00') as [Vr Ipi],SitTributária as [ST]," &
                       " CFOP,Classificação as [NCM],format(BaseIcmsSubst,'##,##0.00') as [B Icms ST],format(PercIcmsSubst,'##,##0.00') as [%Icms ST],format(ValorIcmsSubst,'##,##0.00') as [Vr Icms ST]," &
                       " format(MargemIcmsSubst,'##,##0.00') as [Margem ST] ,format(Valpis,'##,##0.00') as [Pis],format(ValCofins,'##,##0.00') as [Cofins],format(RateioFrete,'0.00') as [Frete],seq," &
                       " PedidoCompra,ItemCompra,RateioDesconto as [Desconto] ,RateioDespesas as [Despesas],DifIcms,vBCUFDest,vICMSUFDest,vICMSUFRemet,vFCPUFDest,CEST,InfAdicional,CSTPis,CSTCofins,Sittribipi as CSTIPI," &
                       " imposto as IBPT,format(pIPIDevolvido,'###,##0.00') as [pIPIDevolvido] ,format(vIPIDevolvido,'###,##0.00') as [vIPIDevolvido],vBCFCPSTRet,vFCPSTRet,vBCFCPST,vFCPST,pFCPST,  " &
                       " IBSCBS_CST,IBSCBS_cClassTrib,format(IBSCBS_vBC,'##,##0.00') as IBSCBS_vBC,format(IBSUF_pIBSUF,'#0.00') as IBSUF_pIBSUF,format(IBSUF_vIBSUF,'##,##0.00') as IBSUF_vIBSUF,IBSUF_pDif,IBSUF_vDif,IBSUF_vDevTrib,IBSUF_pRedAliq,IBSUF_pAliqEfet,IBSMun_pIBSMun,IBSMun_vIBSMun,IBSMun_pDif," &
                       " IBSMun_vDif,IBSMun_vDevTrib,IBSMun_pRedAliq,IBSMun_pAliqEfet,format(CBS_pCBS,'#0.00') as CBS_pCBS,format(CBS_vCBS,'##,##0.00') as CBS_vCBS,CBS_pDif,CBS_vDif,CBS_vDevTrib,CBS_pRedAliq,CBS_pAliqEfet,IBSCredPres_cCredPres,IBSCredPres_pCredPres," &
                       " IBSCredPres_vCredPres,CBSCredPres_cCredPres,CBSCredPres_pCredPres,CBSCredPres_vCredPres,TribRegular_CSTRe,TribRegular_cClassTribReg ,TribRegular_pAliqEfetRegIBSUF,TribRegular_vTribRegIBSUF,TribRegular_pAliqEfetRegIBSMun," &
                       " TribRegular_vTribRegIBSMun,TribRegular_pAliqEfetRegCBS,TribRegular_vTribRegCBS"
        ' No filter is applied, so the grid shows all rows of the table.
        NotaFiscalEletronica.MySql &= " From witensnota "

        Try
            NotaFiscalEletronica.da = New OleDbDataAdapter(NotaFiscalEletronica.MySql, NotaFiscalEletronica.ConexaoWitensNota)
            NotaFiscalEletronica.ds = New DataSet
            NotaFiscalEletronica.da.Fill(NotaFiscalEletronica.ds, "wItensnota")
        Catch ex As Exception
            ' When the query fails, the connection is closed and the method returns before any
            ' grid styling.
            MsgBox("Erro Exibir Itens da Nota: " & Err.Description)
            NotaFiscalEletronica.ConexaoWitensNota.Close()
            Exit Sub
        End Try

        DataGridView1.DataSource = NotaFiscalEletronica.ds.Tables("wItensnota")

        Dim _row As DataGridViewRow = DataGridView1.RowTemplate
        _row.Height = 18 ' altera a altura mínima da linha
        _row.MinimumHeight = 18

        Me.DataGridView1.GridColor = Color.Red
        Me.DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.DataGridView1.BackgroundColor = Color.LightGray

        Me.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        Me.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Me.DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
        Me.DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths and alignments below are set by column index, so they depend on the order of the
        ' select list; adding or reordering query columns shifts which column each setting applies
        ' to.
        DataGridView1.Columns(0).Width = 20
        DataGridView1.Columns(1).Width = 50
        DataGridView1.Columns(2).Width = 300
        DataGridView1.Columns(3).Width = 30
        DataGridView1.Columns(4).Width = 60
        DataGridView1.Columns(5).Width = 80
        DataGridView1.Columns(6).Width = 80
        DataGridView1.Columns(7).Width = 80
        DataGridView1.Columns(8).Width = 40
        DataGridView1.Columns(9).Width = 60
        DataGridView1.Columns(10).Width = 80
        DataGridView1.Columns(11).Width = 40
        DataGridView1.Columns(12).Width = 60
        DataGridView1.Columns(13).Width = 30
        DataGridView1.Columns(14).Width = 40
        DataGridView1.Columns(15).Width = 80
        DataGridView1.Columns(16).Width = 80
        DataGridView1.Columns(17).Width = 40
        DataGridView1.Columns(18).Width = 80
        DataGridView1.Columns(19).Width = 60
        DataGridView1.Columns(20).Width = 60
        DataGridView1.Columns(21).Width = 60
        DataGridView1.Columns(22).Width = 60
        DataGridView1.Columns(23).Width = 30

        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(20).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(21).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(22).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        DataGridView1.Columns(26).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(27).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        ' The connection can be closed at once because Fill copied the rows into the DataSet,
        ' which stays bound to the grid.
        NotaFiscalEletronica.ConexaoWitensNota.Close()
        NotaFiscalEletronica.ConexaoItens = Nothing

    End Sub


End Class
