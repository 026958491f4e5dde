' Prints receipts for orders and quotes from the form's current number, with behaviour chosen by
' the operation combo and by settings read through Fu_le_Meuini. ImprimindoCupomPedido runs the
' main flow: it confirms with the user, loads the items, prints one or more copies through the
' VB6-style routines or an ESC/POS routine, then marks the order as printed and logs it.
' Begin_Print is a print-start handler that reloads the items, opens an OleDb reader in the
' form-level MyDR and resets the page and total counters. Prepara_cupom builds fixed-width text
' lines for the items, saves them to a text file and sends the same lines to a VB6-compatible
' Printer.
Imports Encoding = System.Text.Encoding
Imports System.IO
Imports System.Drawing.Printing
Imports System.Text
Imports System.Drawing
Imports Pedidos.Model
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form


    'Carrega os objetos 

    'Itens do pedido em html

#Region "CUPOM"

    Private Sub ImprimindoCupomPedido()

        ' Only NOTA operations ask for confirmation; every other operation goes straight on to
        ' loading the data.
        If cboxOperacaoTB1.Text.ToUpper = "NOTA" Then
            If MsgBox("Deseja Imprimir?", vbQuestion + vbYesNo, "ATENÇÃO!") = vbNo Then
                Exit Sub
            End If
        End If

        If cboxOperacaoTB1.Text.ToUpper = "ORÇAMENTO" Then
            ' A result of Nothing means the quote does not exist, so the method returns before any
            ' printing or dialog.
            ListaOrçaItens = OOrça_Itens.ConsultarOrçamentoPorNúmero(txtPedNumTB1.Text)
            If ListaOrçaItens Is Nothing Then
                MsgBox("Orçamento não encontrado.", vbCritical)
                Exit Sub
            End If

            ' Text printing needs ImprimirTexto to be "S" in any case, but the printer dialog
            ' below shows only for an uppercase "S"; when text printing is off, a quote prints
            ' nothing.
            If Fu_le_Meuini("Pedido", "ImprimirTexto", 3).Trim.ToUpper = "S" Then
                If Fu_le_Meuini("Pedido", "SelecionarImpressora", 3).Trim = "S" Then
                    ' Cancelling the printer dialog stops the whole print, including the printed
                    ' flag and the log entry.
                    If ImprimeCupomDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                End If
                ImprimirCupomOrçamento_VB6()
            Else

            End If
        Else

            ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
            If ListadePedidos Is Nothing Then
                MsgBox("Pedido não encontrado.", vbCritical)
                Exit Sub
            End If
            ' Only the first item's Impresso flag is checked; the flag is set to '1' by the update
            ' further down after a successful text print.
            If ListadePedidos.Item(0).Impresso = "1" Then
                If MsgBox("Pedido já impresso, deseja reimprimir ?", vbQuestion + vbYesNo) = vbNo Then
                    Exit Sub
                End If
            End If

            If Fu_le_Meuini("Pedido", "ImprimirTexto", 3).Trim.ToUpper = "S" Then
                If Fu_le_Meuini("Pedido", "SelecionarImpressora", 3).Trim = "S" Then
                    If ImprimeCupomDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                End If
                ' Val turns the Copias setting into a number, so "3" prints three times and "0",
                ' "1" or non-numeric text prints once; "2.5" runs the Double loop for conta 1 and
                ' 2.
                If Val(Fu_le_Meuini("Pedido", "Copias", 3)) > 1 Then
                    Dim copias As Double
                    Dim conta As Double
                    copias = Val(Fu_le_Meuini("Pedido", "Copias", 3))
                    For conta = 1 To copias
                        ImprimirCupomPedido_VB6()

                    Next
                Else
                    ImprimirCupomPedido_VB6()
                End If
                'Imprimindo segunda via para o cliente
                If Fu_le_Meuini("pedido", "ImprimirSegundaViaCliente", 3).Trim.ToUpper = "S" Then
                    ImprimirCupomPedido_VB6()
                End If

                ' Val makes a non-numeric order number become 0 in the SQL; the returned list
                ' replaces ListadePedidos.
                ListadePedidos = Opedidos.AtualizarPedido("update pedidos set impresso='1' where número =" & Val(txtPedNumTB1.Text))
                MeuLog.log(String.Format(Now() & " - " & "Pedido impresso : " & txtPedNumTB1.Text & " usuário: " & NomeDoUsuário), ModuloPedidos.App_Path() & "LOGwalleg.dat")


            Else
                ' With text printing off, only the MP4200TH driver setting prints anything,
                ' through the ESC/POS routine; other drivers print nothing.
                If Fu_le_Meuini("pedido", "DriverDeImpressora", 50) = "MP4200TH" Then
                    ImprimirCupomEscPos()
                Else

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Has the PrintEventArgs handler signature and leaves its results in form-level fields
    ''' (ContaItensDoPedido, Conexao, MyDR and the counters) rather than returning them.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        'Recupera o número do pedido
        UltimoPedido1 = txtPedNumTB1.Text.Trim

        If cboxOperacaoTB1.Text.ToUpper = "ORÇAMENTO" Then
            ListaOrçaItens = OOrça_Itens.ConsultarOrçamentoPorNúmero(UltimoPedido1)
            If ListaOrçaItens Is Nothing Then
                MsgBox("Pedido não encontrado(Lista).", vbCritical)
                Exit Sub
            End If
            ContaItensDoPedido = ListaOrçaItens.Count

        Else
            ListadePedidos = Opedidos.ConsultarPedido(UltimoPedido1)
            If ListadePedidos Is Nothing Then
                MsgBox("Pedido não encontrado(Lista).", vbCritical)
                Exit Sub
            End If
            ContaItensDoPedido = ListadePedidos.Count

        End If


        ' The connection and the reader opened below are not closed in this method.
        Conexao = New OleDbConnection(ConnectionString)
        'se for orçamento usa outro comando
        If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
            ' For quotes, today's date and time go into the SQL as literal text, while
            ' observations, customer name and seller come in as parameters.
            MySql = "SELECT   Produto,estoque_descrição as descriçãoProduto,orça_itens.descricao as DescriçãoOrçamento,estoque_referência,qte,valor,descto as desconto,'" & Today & "' as data ,'" & TimeOfDay & "' as Hora,"
            'CODIGO PARA ALTERAR O TEXTO DAS OBSERVAÇÕES
            MySql += " ? as OBS,? as Nome,? as Vendedor  "

            MySql += ",qte*valor as Total,lançamento "
            MySql += " FROM orça_itens,produtos   WHERE número = ? AND produtos.estoque_codigo = orça_itens.produto  order by lançamento"
        Else
            MySql = "SELECT  Produto,estoque_descrição as descriçãoProduto,pedidos.descrição as DescriçãoPedido,estoque_referência,qte,pedidos.valor,desconto,vendedor,nome,pedidos.lançamento,data,hora "
            MySql += " ,qte*pedidos.valor as total "
            MySql += " FROM Pedidos,produtos"
            ' Rows with lançamento of 0 or less are left out of the order items.
            MySql += " WHERE número = ? And produtos.estoque_codigo = pedidos.produto and lançamento >0  order by pedidos.lançamento "
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb parameters are matched by position, not by name, so the three quote values must
        ' come first and the number last, in the order of the ? marks.
        If cboxOperacaoTB1.Text.Trim.ToUpper = "ORÇAMENTO" Then
            cmd.Parameters.AddWithValue("?", txtObsTB1.Text.Trim & " ")
            cmd.Parameters.AddWithValue("?", txtNomeCliTB1.Text.Trim)
            cmd.Parameters.AddWithValue("?", cboxVendedorTB1.Text)
        End If
        cmd.Parameters.AddWithValue("?", Val(UltimoPedido1))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()
        ' An empty result returns before the counters are reset.
        If Not MyDR.HasRows Then
            MsgBox("Itens do Pedido/Orçamento não encontrados. ", vbCritical)
            Exit Sub
        End If

        ' Resetting these means each print run starts at page 1 with zero purchase and discount
        ' totals.
        paginaAtual = 1
        xXx = 0
        TCompra = 0
        TDesconto = 0
    End Sub
#End Region

    Private Sub Prepara_cupom()
        'Criando um arquivo texto com o nome cupom-nomedamaquina-numero_do_pedido, antes de abrir o arquivo verifica 
        'se ele já existe.


        'Preparando o arquivo de saída
        'Carrega os itens do pedido
        WListadePedidos = OWpedidos.ConsultarPedidoItens(txtPedNumTB1.Text.Trim)
        If WListadePedidos Is Nothing Then
            MsgBox("Pedido/Orçamento não localizado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The path is App_Path\backup\cupom-MACHINE-NUMBER.txt; deleting it first keeps a reprint
        ' from appending to the old receipt.
        NomeArquivoImp = ModuloPedidos.App_Path() & "\" & "backup\cupom-" & Environment.MachineName & "-" & txtPedNumTB1.Text.Trim & ".txt"
        If File.Exists(NomeArquivoImp) Then
            File.Delete(NomeArquivoImp)
        End If


        Dim myText As List(Of String)
        myText = New List(Of String)
        Dim nomeArquivoSaida As String = ModuloPedidos.App_Path & NomeArquivoImp


        myText.Add(String.Format(Empresa.Nome))
        myText.Add(New String("-"c, 80))
        myText.Add(String.Format(txtNomeCliTB1.Text))
        myText.Add(New String("-"c, 80))
        myText.Add(String.Format(cboxOperacaoTB1.Text.Trim.ToUpper & " : " & txtPedNumTB1.Text & " - Data: " & Today))

        myText.Add(New String("-"c, 80))
        myText.Add(String.Format("Descricao                          "))
        myText.Add(String.Format("Código               Qte       Unitário    Desconto       Total"))
        myText.Add(New String("-"c, 80))
        Dim total As Decimal = 0

        Dim i As Integer
        For i = 0 To WListadePedidos.Count - 1
            ' Descriptions are cut to 45 characters so each one fits on its own line.
            myText.Add(String.Format(Mid(WListadePedidos.Item(i).Descrição, 1, 45)))
            ' The line total is qte times valor, rounded to 2 decimals; the discount is shown but
            ' not subtracted.
            total = FormatNumber((WListadePedidos(i).qte *
                                          WListadePedidos(i).valor), 2)
            ' Each espaço pads a value to right-align it in a fixed column: quantity 2 formats as
            ' "2.000" (length 5), giving 2 spaces for 7 columns. Strings.Space throws on a
            ' negative count, so a wider value fails.
            espaço1 = 7 - Len(VB6.Format(WListadePedidos.Item(i).qte, "##0.000"))
            espaço2 = 10 - Len(VB6.Format(WListadePedidos.Item(i).valor, "###,##0.00"))
            espaço3 = 10 - Len(VB6.Format(WListadePedidos.Item(i).desconto, "###,##0.00"))
            espaço4 = 10 - Len(VB6.Format(total, "###,##0.00"))
            ' A value of 1234.5 formats as "1,234.50" (length 8), so it gets 2 pad spaces in its
            ' 10 columns.
            myText.Add(WListadePedidos.Item(i).produto & Space(15) & Strings.Space(espaço1) &
                       VB6.Format(WListadePedidos.Item(i).qte, "##0.000") & Strings.Space(espaço2) & VB6.Format(WListadePedidos.Item(i).valor, "###,##0.00") & Strings.Space(espaço3) & VB6.Format(WListadePedidos.Item(i).desconto, "###,##0.00") & Strings.Space(espaço4) & VB6.Format(total, "###,##0.00"))
        Next
        myText.Add(New String("-"c, 80))
        espaço1 = 7 - Len(FormatNumber(lblTotalItens.Text, 3))
        espaço2 = 10 - Len(FormatNumber(lblTotalPedido.Text, 2))
        ' The item count is shown with 2 decimals, and the order total is padded by espaço2 to 10
        ' columns.
        myText.Add(String.Format("TOTAL " & Strings.Space(20) & FormatNumber(lblTotalItens.Text, 2) & " item(s)" & Strings.Space(espaço2) & FormatNumber(lblTotalPedido.Text, 2)))
        myText.Add(New String("-"c, 80))
        ' Observations come from the first item, so this line needs at least one item in the list.
        myText.Add(String.Format(WListadePedidos.Item(0).obs))

        'Escreve o arquivo final para a impressora.
        Dim objsw As StreamWriter

        ' If the output file exists it is appended to; otherwise it is created when its folder
        ' exists, and failing that NomeArquivoImp is appended to, which creates that file if it is
        ' absent.
        If File.Exists(nomeArquivoSaida) Then
            objsw = File.AppendText(nomeArquivoSaida)
        Else
            If Directory.Exists(Path.GetDirectoryName(nomeArquivoSaida)) Then
                objsw = File.CreateText(nomeArquivoSaida)
            Else
                objsw = File.AppendText(NomeArquivoImp)
            End If
        End If
        'Arquivo de saída  TXT
        For Each linha As String In myText
            objsw.WriteLine(linha)
        Next

        objsw.Flush()
        objsw.Close()
        'Fim arquivo saída
        'ARQUIVO SAIDA IMPRESSORA
        Dim printer As New Printer

        For Each texto As String In myText
            ' Bold is switched on only for a line that starts with "Pedido: " and switched off
            ' again after it prints.
            If texto.IndexOf("Pedido: ") = 0 Then printer.FontBold = True
            printer.Print(texto)
            If texto.IndexOf("Pedido:") = 0 Then printer.FontBold = False
        Next
        ' EndDoc sends all the lines queued on the Printer as one job.
        printer.EndDoc()

    End Sub

End Class
