' Fills a grid with the documents referenced by the current invoice number, works out the
' interstate ICMS difference, destination base and FCP for one product total, and loads product
' data into the item entry fields when Enter is pressed on the product code. The methods share
' form-level state rather than parameters: the connection, adapter and dataset fields;
' ws_sitTribNfe, Estado, Empresas and Cliente, which must be set before CalcularDiferençaIcms
' runs; and the ws_ and vICMS/vBC/vFCP fields it writes for later use. DiferençaICMS.Text works as
' a running total that each call adds to.
Imports System.Data.OleDb
Imports BarcodeLib
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Data
Imports System.Math
Imports System.Windows.Forms
Imports System.Net.Mail

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form
    ''PRODUTOS
    ''Itens da Nota

    Public Sub ExibirNotaReferência()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "Select Tipo, Chave, Emissão, Estado As UF, CNPJ, NúmeroECF, NúmeroCOO, ModeloECF, controle as Nota from FaturaRef " &
                " where número = ? order by tipo  "

        da = New System.Data.OleDb.OleDbDataAdapter(MySql, Conexao)
        ' OleDb binds ? placeholders by position, so only the order of added parameters matters,
        ' not the "@número" name; the number is trimmed to match stored values.
        da.SelectCommand.Parameters.AddWithValue("@número", Trim(NúmeroDaNota.Text))
        ds = New System.Data.DataSet()
        da.Fill(ds, "faturaref")
        DataGridViewNFeRef.DataSource = ds.Tables("faturaref")

        Dim c As DataGridViewRow = DataGridViewNFeRef.RowTemplate
        c.Height = 22
        c.MinimumHeight = 22
        DataGridViewNFeRef.GridColor = Color.Red
        DataGridViewNFeRef.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewNFeRef.BackgroundColor = Color.LightGray
        ' Keeps the grid's row count in the shared contador field right after binding.
        contador = DataGridViewNFeRef.RowCount
        DataGridViewNFeRef.GridColor = Color.Red
        DataGridViewNFeRef.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewNFeRef.BackgroundColor = Color.LightGray
        DataGridViewNFeRef.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewNFeRef.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewNFeRef.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewNFeRef.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewNFeRef.AllowUserToResizeColumns = False
        DataGridViewNFeRef.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewNFeRef.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ''Tabela
        ''tipo Chave  Emissão  UF  CNPJ  NúmeroECF NúmeroCOO  ModeloECF  Nota 
        DataGridViewNFeRef.Columns(0).Width = 60
        DataGridViewNFeRef.Columns(1).Width = 300
        DataGridViewNFeRef.Columns(2).Width = 80
        DataGridViewNFeRef.Columns(3).Width = 40
        DataGridViewNFeRef.Columns(4).Width = 120
        DataGridViewNFeRef.Columns(5).Width = 80
        DataGridViewNFeRef.Columns(6).Width = 80
        DataGridViewNFeRef.Columns(7).Width = 80
    End Sub
    ''' <summary>
    ''' ws_tot is this product's share of the value and Produtos the invoice product total; their
    ''' ratio spreads freight and discount over the product.
    ''' </summary>
    Private Sub CalcularDiferençaIcms(ws_tot As Decimal, Produtos As Decimal)
        ' Chooses the SuperSimples path when the NotaFiscal/SuperSimples setting is "S" in any
        ' case; only that path recomputes the freight and discount shares.
        If UCase(Fu_le_Meuini("NotaFiscal", "SuperSimples", 3)) = "S" Then
            ' The interstate rate is reset only for a final consumer in another state than the
            ' company; otherwise ws_PercIcms keeps whatever value it already had.
            If CheckConsumidorFinal.Checked And Estado.Sigla <> Empresas.Estado.Trim Then
                ' The first character of the tax situation code picks the rate: 1, 2, 3 or 8 give
                ' 4%, while 0 and 4 to 7 give 7% or 12% by destination state. Any other character,
                ' or a state absent from the list, leaves ws_PercIcms unchanged.
                Select Case Mid(ws_sitTribNfe, 1, 1)
                    Case "1", "2", "3", "8"
                        ws_PercIcms = 4
                    Case "0", "4", "5", "6", "7"
                        Select Case Estado.Sigla
                            Case "MT", "MS", "DF", "GO"
                                ws_PercIcms = 7
                            Case "AL", "BA", "CE", "MA", "PA", "PE", "PI", "RN", "SE"
                                ws_PercIcms = 7
                            Case "AC", "AP", "AM", "RO", "RR", "TO"
                                ws_PercIcms = 7
                            Case "ES"
                                ws_PercIcms = 7
                            Case "SP", "MG", "RJ"
                                ws_PercIcms = 12
                            Case "PR", "RS", "SC"
                                ws_PercIcms = 12
                            Case ""
                        End Select
                End Select
            End If

            ' Example: a destination internal rate of 18 and an interstate rate of 12 give a
            ' difference of 6.
            ws_DifIcmsAliq = Estado.AliqInterna - ws_PercIcms

            ' Frete.Text is compared as a number, so non-numeric text fails to convert. Empty text,
            ' zero or a negative value skips the sharing.
            If Frete.Text.Trim <> "" AndAlso Frete.Text > 0 Then
                ' Example: ws_tot 200 over Produtos 1000 gives 20.00%, and freight 50 then gives a
                ' share of 10.00. A Produtos of zero makes the Decimal division fail.
                ws_rateioFrete = Format(((ws_tot / Produtos) * 100), "##0.00")
                ws_rateioFrete = Format((Frete.Text * Convert.ToDouble(ws_rateioFrete) / 100), "###,##0.00")
            Else
                ws_rateioFrete = 0
            End If
            If Descontos.Text.Trim <> "" AndAlso Descontos.Text > 0 Then
                ' Same proportion as freight: with 20.00% and discounts of 25 the share is 5.00.
                ws_RateioDesconto = Format(((ws_tot / Produtos) * 100), "##0.00")
                ws_RateioDesconto = Format((Descontos.Text * Convert.ToDouble(ws_RateioDesconto) / 100), "###,##0.00")
            Else
                ws_RateioDesconto = 0
            End If
            ' Base is product plus freight share minus discount share: 200 + 10 − 5 = 205.00.
            ws_dificms = Format((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto), "0.00")
            ' The + adds the numeric value of DiferençaICMS.Text, so each call accumulates: 205 ×
            ' 6 / 100 = 12.30 is added to the shown total.
            ws_dificms = Format(DiferençaICMS.Text + Convert.ToDouble((CDec(ws_dificms) * CDec(ws_DifIcmsAliq)) / 100), "0.00")

            vBCUFDest = Format((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto), "0.00")
            vICMSUFDest = Format(CDec(vBCUFDest) * CDec(ws_DifIcmsAliq) / 100, "0.00")
            vICMSUFRemet = 0
            ' Example: the 205.00 base with an FCP of 2 gives 4.10.
            vFCPUFDest = Format(((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto)) * Estado.FCP / 100, "0.00")
        Else
            If CheckConsumidorFinal.Checked And Estado.Sigla <> Empresas.Estado.Trim Then
                Select Case Mid(ws_sitTribNfe, 1, 1)
                    Case "1", "2", "3", "8"
                        ws_PercIcms = 4
                    Case "0", "4", "5", "6", "7"
                        Select Case Estado.Sigla
                            Case "MT", "MS", "DF", "GO"
                                ws_PercIcms = 7
                            Case "AL", "BA", "CE", "MA", "PA", "PE", "PI", "RN", "SE"
                                ws_PercIcms = 7
                            Case "AC", "AP", "AM", "RO", "RR", "TO"
                                ws_PercIcms = 7
                            Case "ES"
                                ws_PercIcms = 7
                            Case "SP", "MG", "RJ"
                                ws_PercIcms = 12
                            Case "PR", "RS", "SC"
                                ws_PercIcms = 12
                            Case ""
                        End Select
                End Select
            End If
            ' Each branch, whatever the person type or the RegrasPorEstado setting, computes the
            ' difference the same way.
            If Cliente.Pessoa = "F" Then
                'Não contribuinte
                If UCase(Fu_le_Meuini("NotaFiscal", "RegrasPorEstado", 3)) = "S" Then
                    ws_DifIcmsAliq = Estado.AliqInterna - ws_PercIcms
                Else
                    ws_DifIcmsAliq = Estado.AliqInterna - ws_PercIcms
                End If
            Else
                ws_DifIcmsAliq = Estado.AliqInterna - ws_PercIcms
            End If
            ' This path uses ws_rateioFrete and ws_RateioDesconto as they were left by earlier
            ' code, since it does not recompute them.
            ws_dificms = Format((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto), "0.00")
            ws_dificms = Format(DiferençaICMS.Text + Convert.ToDouble((CDec(ws_dificms) * CDec(ws_DifIcmsAliq)) / 100), "0.00")
            vBCUFDest = Format((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto), "0.00")
            vICMSUFDest = Format(CDec(vBCUFDest) * CDec(ws_DifIcmsAliq) / 100, "0.00")
            vICMSUFRemet = 0
            vFCPUFDest = Format(((CDec(ws_tot) + CDec(ws_rateioFrete)) - CDec(ws_RateioDesconto)) * Estado.FCP / 100, "0.00")
        End If
    End Sub

    ''' <summary>
    ''' Only Enter triggers the lookup; other keys type into the code box normally.
    ''' </summary>
    Private Sub ItemCodPro_KeyDown(sender As Object, e As KeyEventArgs) Handles ItemCodPro.KeyDown
        If e.KeyCode = Keys.Enter Then
            Produto = OProdutos.ConsultarProdutoPorCódigo(ItemCodPro.Text)
            If Produto Is Nothing Then
                ' On a miss, clears the item fields and resets quantities to 1 and values to 0, so
                ' the next product starts from a clean line.
                MsgBox("Produto Não Encontrado.", MsgBoxStyle.Critical)

                ItemCodPro.Text = ""
                ItemDescrição.Text = ""
                ItemNCM.Text = ""
                ItemUnComl.Text = ""
                ItemUnTrib.Text = ""
                ItemQteComl.Text = 1
                ItemQteTrib.Text = 1
                ItemVrComl.Text = 0
                ItemVrTrib.Text = 0
                ItemVrComlTotal.Text = 0
                ItemVrTribTotal.Text = 0
                ItemSeguro.Text = 0
                ItemDespesa.Text = 0
                ItemFrete.Text = 0
                ItemDesconto.Text = 0
            Else
                ItemDescrição.Text = Produto.estoque_descrição
                ItemUnComl.Text = Produto.estoque_unidade
                ItemUnTrib.Text = Produto.estoque_unidade
                ItemNCM.Text = Produto.NCM
                ItemVrComl.Text = Produto.estoque_tabela
                ItemVrTrib.Text = Produto.estoque_tabela
                ItemCEST.Text = Produto.CEST
                ' Multiplies the quantities already typed by the table price through implicit
                ' text-to-number conversion: quantity 3 at 10.50 gives 31.5. Non-numeric quantity
                ' text fails here.
                ItemVrTribTotal.Text = ItemQteTrib.Text * ItemVrTrib.Text
                ItemVrComlTotal.Text = ItemQteComl.Text * ItemVrComl.Text
            End If
        End If
    End Sub

    Private Sub ItemCodPro_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Dados_Click(sender As Object, e As EventArgs) Handles Dados.Click

    End Sub

    Private Sub TextBox35_TextChanged(sender As Object, e As EventArgs)

    End Sub

End Class
