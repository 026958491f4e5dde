' Draws one page of an order or quote receipt each time the print event fires. Each page gets a
' header block: up to five configured header lines read through Fu_le_Meuini, and the optional
' customer name, carrier, phone and address. The phone and address are looked up by UltimoPedido1,
' and the block ends with the number, date, time and column titles. Item rows come from the
' shared, already-open reader MyDR, so each page resumes where the previous one stopped and the
' header block is repeated on every page. The line counter LinhaAtual decides when the page is
' full and sets HasMorePages.
Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

#Region " Impressao"

    ''' <summary>
    ''' Every vertical position is taken from PosicaoDaLinha, which starts at 30 and only grows.
    ''' Each drawn line pushes it down 15 units in the header block and 12 units from the order line
    ''' on.
    ''' </summary>
    Private Sub imprimeCupom_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim leftMargin As Single = e.MarginBounds.Left             'Margem esquerda
        Dim topMargin As Single = e.MarginBounds.Top               'Margem superior
        Dim rightMargin As Single = e.MarginBounds.Right           'Margem direita
        Dim bottonMargin As Single = e.MarginBounds.Bottom         'Margem inferior

        Dim centro As New StringFormat(StringFormat.GenericDefault)     'Texto centralizado
        centro.Alignment = StringAlignment.Center

        Dim esquerda As New StringFormat(StringFormat.GenericDefault)   'Texto a esquerda
        esquerda.Alignment = StringAlignment.Near

        Dim direita As New StringFormat(StringFormat.GenericDefault)    'Texto a direita
        direita.Alignment = StringAlignment.Far


        Dim cuschpen As New Pen(Color.Black, 1)         'Criando uma borda

        Dim cabecalho As Font = New Font("Arial", 7, FontStyle.Bold) 'Fontes

        Dim fonteProduto As Font = New Font("Arial", 10, FontStyle.Bold)  'Fontes

        Dim cabecalho1 As Font = New Font("Arial", 7, FontStyle.Bold)   'Fontes

        Dim Outros As Font = New Font("Arial", 6)  'Fontes

        Dim titulos As Font = New Font("Arial", 7)                  'fonte para titulos
        Dim textos As New Font("Lucida Sans Unicode", 8)            'fonte para textos 
        Dim Textos1 As New Font("Lucida Sans Unicode", 7)           'fonte para textos 
        Dim fonteCliente As New Font("Arial", 8)                    'fonte para textos 
        Dim minhafonte As Font = New Font("Arial", 10)              'Fontes
        Dim linha As String = "--------------------------------------------"
        LinhaAtual = 9
        Dim i As Integer = 0

        PosicaoDaLinha = 30

        ' CabPed1 is always drawn, even when blank, while CabPed2 to CabPed5 are drawn only when
        ' non-blank, all at the x column from ColunaCabPed. With only CabPed1 and CabPed3 set,
        ' they land at y 30 and 45 and the separator below at 60.
        VerificarIni = Fu_le_Meuini("Pedido", "CabPed1", 50)
        e.Graphics.DrawString(Trim(VerificarIni), fonteCliente, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, esquerda)
        If Fu_le_Meuini("Pedido", "CabPed2", 50).Trim <> "" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed2", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fonteCliente, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed3", 50).Trim <> "" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed3", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fonteCliente, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed4", 50).Trim <> "" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed4", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fonteCliente, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, esquerda)
        End If
        If Fu_le_Meuini("Pedido", "CabPed5", 50).Trim <> "" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            VerificarIni = Fu_le_Meuini("Pedido", "CabPed5", 50)
            e.Graphics.DrawString(Trim(VerificarIni), fonteCliente, Brushes.Black, Val(Fu_le_Meuini("Pedido", "ColunaCabPed", 5)), PosicaoDaLinha, esquerda)
        End If
        PosicaoDaLinha = PosicaoDaLinha + 15

        e.Graphics.DrawString(linha, textos, Brushes.Black, 145, PosicaoDaLinha, centro)

        ' The customer name is cut into 40-character pieces and at most two are printed. A
        ' 55-character name prints 40 characters then 15, and anything past character 80 is
        ' dropped.
        If ImprimirClienteINI = "S" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            e.Graphics.DrawString(Mid(txtNomeCliTB1.Text.Trim(), 1, 40), textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)

            If txtNomeCliTB1.Text.Trim().Length > 40 Then
                PosicaoDaLinha = PosicaoDaLinha + 15
                e.Graphics.DrawString(Mid(txtNomeCliTB1.Text.Trim(), 41, 40), textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)
            End If
                
        End If

        If ImprimirTransportadora = "S" Then
            PosicaoDaLinha = PosicaoDaLinha + 15
            e.Graphics.DrawString("Transportadora: " & cboxTransporteTB1.Text, textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)

        End If


        ' The customer literally named CONSUMIDOR is skipped. For anyone else the phone is looked
        ' up through the quote table or the order table, depending on the operation shown in
        ' cboxOperacaoTB1.
        If ImprimirTelefoneINI = "S" Then
            If txtNomeCliTB1.Text.Trim.ToUpper = "CONSUMIDOR" Then
                'verifica consumidor 
            Else

                ' This advances one line before the query, so a blank line is left even when no
                ' phone is found.
                PosicaoDaLinha = PosicaoDaLinha + 15
                If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                    Sql = "Select Telefone,codcli,codigo from telefones where CodCli  in(select cliente from orçamentos where número = ?)"

                Else
                    Sql = "Select Telefone,codcli,codigo from telefones where CodCli  in(select cliente from Pedidos where número = ?)"

                End If

                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                MyDr1 = cmd.ExecuteReader

                ' Only the first matching phone row is printed.
                If MyDr1.Read Then
                    If Not IsDBNull(MyDr1("Telefone")) Then
                        PosicaoDaLinha = PosicaoDaLinha + 15
                        e.Graphics.DrawString("Fone: " & MyDr1("Telefone"), textos, Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
                    End If
                End If
                ' The reader is closed here so the address query below can open its own reader on
                ' the same Conexao.
                MyDr1.Close()
            End If

        End If


        If ImprimirEnderecoINI = "S" Then
            If txtNomeCliTB1.Text.Trim.ToUpper = "CONSUMIDOR" Then
                'verifica consumidor 
            Else
                If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                    Sql = "Select Rua, Numero, Bairro, CEP, Cidade, Estado,complemento from enderecos where CodCli in(select cliente from orçamentos where número = ?)"

                Else
                    Sql = "Select Rua, Numero, Bairro, CEP, Cidade, Estado,complemento from enderecos where CodCli in(select cliente from Pedidos where número = ?)"
                End If


                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", UltimoPedido1)
                MyDr1 = cmd.ExecuteReader

                If MyDr1.Read Then

                    Dim vendatexto As String = MyDr1("Rua") & "," & MyDr1("Numero") & "," & MyDr1("Bairro") & "," & MyDr1("CEP") & "," & MyDr1("Cidade") & "," & MyDr1("Estado") & "," & MyDr1("complemento")
                    ' The joined address is printed in 45-character pieces and blank pieces are
                    ' skipped. A 70-character address prints characters 1 to 45 and 46 to 70, and
                    ' linha3 and linha4 are empty.
                    Dim linha1 As String = Mid(vendatexto, 1, 45)
                    Dim linha2 As String = Mid(vendatexto, 46, 45)
                    Dim linha3 As String = Mid(vendatexto, 92, 45)
                    Dim linha4 As String = Mid(vendatexto, 138, 45)

                    If linha1.Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 15
                        e.Graphics.DrawString(linha1, textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)
                    End If

                    If linha2.Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 15
                        e.Graphics.DrawString(linha2, textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)
                    End If
                    If linha3.Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 15
                        e.Graphics.DrawString(linha3, textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)
                    End If
                    If linha4.Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 15
                        e.Graphics.DrawString(linha4, textos, Brushes.Black, 5, PosicaoDaLinha, esquerda)
                    End If

                End If
                MyDr1.Close()

                
            End If
            

            

        End If

        PosicaoDaLinha = PosicaoDaLinha + 12
        e.Graphics.DrawString(linha, textos, Brushes.Black, 145, PosicaoDaLinha, centro)

        PosicaoDaLinha = PosicaoDaLinha + 12

        ' Replacing Venda gives text such as Pedido :123. It is drawn at leftMargin minus 95,
        ' which with a 100-unit left margin lands at x 5, the same column as the fixed-position
        ' text.
        e.Graphics.DrawString(Replace(cboxOperacaoTB1.Text, "Venda", "Pedido ") & ":" & UltimoPedido1, fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())

        e.Graphics.DrawString("     Data: " & Today, fonteCliente, Brushes.Black, 80, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString(TimeOfDay, fonteCliente, Brushes.Black, 200, PosicaoDaLinha, New StringFormat())


        PosicaoDaLinha = PosicaoDaLinha + 12
        e.Graphics.DrawString(linha, textos, Brushes.Black, 144, PosicaoDaLinha, centro)
        PosicaoDaLinha = PosicaoDaLinha + 12

        e.Graphics.DrawString("Produto", fonteCliente, Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString("Qte", fonteCliente, Brushes.Black, 65, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString("Unitário", fonteCliente, Brushes.Black, 100, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString("Desconto", fonteCliente, Brushes.Black, 140, PosicaoDaLinha, New StringFormat())
        e.Graphics.DrawString("Valor", fonteCliente, Brushes.Black, 210, PosicaoDaLinha, New StringFormat())


        PosicaoDaLinha = PosicaoDaLinha + 12
        e.Graphics.DrawString(linha, textos, Brushes.Black, 144, PosicaoDaLinha, centro)

        ' The result here is replaced on the next line, so the fixed 88 is what limits the loop.
        LinhasPorPagina = e.MarginBounds.Height / textos.GetHeight(e.Graphics)   'calculo de linhas que cabem na folha 

        LinhasPorPagina = 88   'numero de linhas que posso usar na pagina

        ' LinhaAtual restarts at 10 on every page and each printed item adds 2. Without wrapped
        ' descriptions, a page holds (88 - 10) / 2 = 39 items.
        LinhaAtual = 10             'Variável global para continuar a impresao 

        paginaAtual = 1   'Primeira pagina

        ' TDesconto restarts on every page, while TCompra is only added to in this method, never
        ' reset.
        TDesconto = 0  'Variavel total do desconto na pagina 

        cabecalho.Dispose()
        cabecalho = New Font("Arial", 7, FontStyle.Bold) 'Fontes

        fonteProduto.Dispose()
        fonteProduto = New Font("Arial", 10, FontStyle.Bold)   'Fontes

        cabecalho1.Dispose()
        cabecalho1 = New Font("Arial", 7, FontStyle.Bold)   'Fontes

        Outros.Dispose()
        Outros = New Font("Arial", 6)  'Fontes

        titulos.Dispose()
        titulos = New Font("Arial", 7) 'Fontes

        ' LinhaAtual is tested before MyDR.Read, so AndAlso never consumes a row when the page is
        ' already full. That row stays unread for the next page.
        While LinhaAtual < LinhasPorPagina AndAlso MyDR.Read

            ' This is decremented for every row read, including discount rows.
            ContaItensDoPedido = ContaItensDoPedido - 1
            Produto = MyDR("produto")
            Referencia = MyDR("estoque_referência")

            ' For quotes, the quote's own description is preferred and for orders the order's own
            ' description. In both cases it falls back to the product's description when that
            ' field is null or empty.
            If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
                If IsDBNull(MyDR("descriçãoOrçamento")) OrElse MyDR("descriçãoOrçamento") = "" Then
                    Descrição = MyDR("descriçãoProduto")
                Else
                    Descrição = MyDR("descriçãoOrçamento")
                End If
            Else
                If IsDBNull(MyDR("descriçãoPedido")) OrElse MyDR("descriçãoPedido") = "" Then
                    Descrição = MyDR("descriçãoProduto")
                Else
                    Descrição = MyDR("descriçãoPedido")
                End If
            End If

            Qte = MyDR("qte")
            Unitário = MyDR("Valor")
            Desconto = MyDR("Desconto")

            Vendedor = MyDR("Vendedor")
            Cliente = MyDR("nome")

            ' A row described as DESCONTO is a discount entry, not a product. It is not printed
            ' and is handled in the Else branch.
            If Trim(Descrição).ToUpper <> "DESCONTO" Then

                If ImprimirReferênciaINI = "S" Then
                    If Not Referencia Is Nothing Then
                        PosicaoDaLinha = PosicaoDaLinha + 12
                        e.Graphics.DrawString("Referência:", fonteCliente, Brushes.Black, 5, PosicaoDaLinha, New StringFormat())
                        e.Graphics.DrawString(Referencia.ToString(), fonteCliente, Brushes.Black, leftMargin - 30, PosicaoDaLinha, New StringFormat())
                    End If
                End If


                ' For a PRESENTE operation only the description, product code and quantity are
                ' printed. No prices are drawn and nothing is added to TCompra or TDesconto.
                If cboxOperacaoTB1.Text.ToUpper = "PRESENTE" Then

                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(Mid(Descrição, 1, 38).ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())
                    ' Descriptions wrap at 38 characters into at most two lines. A wrapped line
                    ' adds one more to LinhaAtual, so a 50-character description uses 3 units
                    ' instead of 2.
                    If Mid(Descrição, 39, 38).Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 12
                        LinhaAtual += 1
                        e.Graphics.DrawString(Mid(Descrição, 39, 38).ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())
                    End If
                    PosicaoDaLinha = PosicaoDaLinha + 12

                    e.Graphics.DrawString(Produto.ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())

                    e.Graphics.DrawString(Qte.ToString(), fonteCliente, Brushes.Black, 87, PosicaoDaLinha, direita)
                  
                Else
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(Mid(Descrição, 1, 38).ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())
                    If Mid(Descrição, 39, 38).Trim <> "" Then
                        PosicaoDaLinha = PosicaoDaLinha + 12
                        LinhaAtual += 1
                        e.Graphics.DrawString(Mid(Descrição, 39, 38).ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())
                    End If
                    PosicaoDaLinha = PosicaoDaLinha + 12
                    e.Graphics.DrawString(Produto.ToString(), fonteCliente, Brushes.Black, leftMargin - 95, PosicaoDaLinha, New StringFormat())
                    e.Graphics.DrawString(Qte.ToString(), fonteCliente, Brushes.Black, 87, PosicaoDaLinha, direita)

                    ' With NaoimprimirValor set to S, the prices are hidden, but the totals below
                    ' are still accumulated.
                    If Fu_le_Meuini("pedido", "NaoimprimirValor", 3).Trim.ToUpper = "S" Then
                        'paranaoimprimirvalor

                    Else

                        e.Graphics.DrawString(VB6.Format(CDbl(Unitário), "###,##0.00"), fonteCliente, Brushes.Black, 140, PosicaoDaLinha, direita)
                        e.Graphics.DrawString(VB6.Format(CDbl(Desconto), "###,##0.00"), fonteCliente, Brushes.Black, 195, PosicaoDaLinha, direita)
                        ' The line value is quantity times unit price minus discount,
                        ' right-aligned at x 245. For example, 3 × 10.00 − 2.00 prints 28.00.
                        e.Graphics.DrawString(VB6.Format(((Qte * Unitário) - Desconto), "###,##0.00").ToString(), fonteCliente, Brushes.Black, 245, PosicaoDaLinha, direita)

                    End If
                  
                    ' The running total uses the row's total column, rounded to two decimals by
                    ' FormatNumber, rather than the value printed above.
                    TCompra = FormatNumber(TCompra + MyDR("total"), 2)  'Pega o total dos produtos da nota 
                    TDesconto = TDesconto + Desconto  ' totaliza o desconto 

                End If



                ' Each item takes two counted lines: the description line and the code and
                ' quantity line.
                LinhaAtual += 2

            Else
                ' A discount row keeps its amount in Valor or, when that is zero, in desconto.
                ' That amount is subtracted from TDesconto, and the row is removed from the item
                ' count shown in lblTotalItens.
                If Unitário = 0 Then
                    Unitário = MyDR("desconto")
                End If
                TDesconto = TDesconto - Unitário
                lblTotalItens.Text = lblTotalItens.Text - 1

            End If
        End While
      
        paginaAtual += 1  'segunda pagina 
        ' Another page is requested only when the loop stopped because the line budget was used
        ' up. When MyDR runs out of rows first, printing ends.
        If LinhaAtual >= LinhasPorPagina Then e.HasMorePages = True Else e.HasMorePages = False

        ' The formats, pen and fonts are created on every page call, so they are released here
        ' before the next PrintPage call.
        centro.Dispose()
        esquerda.Dispose()
        direita.Dispose()
        cuschpen.Dispose()
        cabecalho.Dispose()
        fonteProduto.Dispose()
        cabecalho1.Dispose()
        Outros.Dispose()
        titulos.Dispose()
        textos.Dispose()
        Textos1.Dispose()
        fonteCliente.Dispose()
        minhafonte.Dispose()

    End Sub


    ''' <summary>
    ''' This handler has no body, so nothing happens here when the print job ends.
    ''' </summary>
    Private Sub End_Print(ByVal sender As System.Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
    End Sub

#End Region

End Class
