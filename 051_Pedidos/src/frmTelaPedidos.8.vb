' Prints an order slip through the VB6-compatible Printer object. The order's rows are loaded by
' the number typed in txtPedNumTB1, then the header, seller, client, carrier, item lines, totals,
' notes, footer and optional signature block are written in that order. Most sections are switched
' on or off, or styled, by keys read with Fu_le_Meuini from the "pedido" section, where "S" in any
' case enables an option. Lookup results and running totals are kept in shared fields that each
' run overwrites or resets. The job is committed with EndDoc and logged only when nothing throws;
' otherwise it is discarded and the exception rethrown.
Imports System.Data.OleDb
Imports Pedidos.BLL.Utils
Imports Pedidos.BLL.BLLBase
Imports Pedidos.BLL
Imports Pedidos.Model
Imports Pedidos.DAL.DALBase.Utils
Imports Pedidos.DAL.BaseSQL
Imports Pedidos.DAL.DALBase
Imports Pedidos.DAL
Imports System.Data.SqlClient
Imports BarcodeLib
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row 0 of ListadePedidos supplies the header data (number, date, seller, client, notes), and
    ''' each row with lançamento &gt; 0 becomes a product or discount line.
    ''' </summary>
    Public Sub ImprimirCupomPedido_VB6()
        Dim ws_nome As String = ""
        ' An unknown order number returns before the Printer is created, so nothing reaches the
        ' spooler.
        ListadePedidos = Opedidos.ConsultarPedido(txtPedNumTB1.Text)
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido não encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim printer = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer()
        ' The Try covers everything from font setup to EndDoc, so any failure in between cancels
        ' the whole job.
        Try
        If Fu_le_Meuini("pedido", "FontePedido", 100).Trim <> "" Then
            printer.FontName = Fu_le_Meuini("pedido", "FontePedido", 100).Trim
            ' Val returns 0 for a blank or non-numeric size, and 0 equals Nothing here, so such a
            ' size falls back to 9.
            If Val(Fu_le_Meuini("pedido", "TamanhoFontePedido", 4).Trim) = Nothing Then
                printer.FontSize = 9
            Else
                printer.FontSize = Val(Fu_le_Meuini("pedido", "TamanhoFontePedido", 4).Trim)
            End If
            If Fu_le_Meuini("pedido", "FonteNegrito", 3).Trim.ToUpper = "S" Then
                printer.FontBold = True
            Else
                printer.FontBold = False
            End If

        Else
            ' Used when no font name is configured; the size and bold keys are then ignored.
            printer.FontName = "times New roman"
            printer.FontSize = 9
            printer.FontBold = True
        End If

        ' Up to five header lines are printed, and blank keys are skipped so they leave no empty
        ' lines.
        If Fu_le_Meuini("pedido", "cabped1", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabped1", 50).Trim)
        If Fu_le_Meuini("pedido", "cabped2", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabped2", 50).Trim)
        If Fu_le_Meuini("pedido", "cabped3", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabped3", 50).Trim)
        If Fu_le_Meuini("pedido", "cabped4", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabped4", 50).Trim)
        If Fu_le_Meuini("pedido", "cabped5", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabped5", 50).Trim)

        'cabeçalho do pedido
        printer.Print(ws_hifem)
        ' The time printed is the current time of day, not a time stored with the order.
        printer.Print(cboxOperacaoTB1.Text & " : " & ListadePedidos(0).número & "   " & ListadePedidos(0).data & "   " & TimeOfDay)
        'imprimir vendedor
        If Fu_le_Meuini("pedido", "ImprimeVendedor", 3).Trim.ToUpper = "S" Then

            Vendedores = OVendedores.ConsultarvendedorPorCódigo(ListadePedidos(0).vendedor)
            If Vendedores IsNot Nothing Then
                printer.Print("Vendedor: " & ListadePedidos(0).vendedor & " " & Vendedores.Nome)
            End If
        End If
        printer.Print(ws_hifem)
        'dados cadastrais do cliente
        Cliente = OClientes.ConsultarClientePorCódigo(ListadePedidos(0).cliente)
        If Cliente IsNot Nothing Then
            ' Address and phone are nested in this block, so they print only when the client
            ' exists and ImprimirCliente is on.
            If Fu_le_Meuini("pedido", "ImprimirCliente", 3).Trim.ToUpper = "S" Then
                ws_nome = "Cliente: " & ListadePedidos(0).cliente & " " & Cliente.RazaoSocial
                ' The name is split into at most two 45-character lines; for example, a
                ' 100-character string prints characters 1-45 and 46-90 and drops the last 10.
                printer.Print(Mid(ws_nome, 1, 45))
                If ws_nome.Length > 45 Then
                    printer.Print(Mid(ws_nome, 46, 45))
                End If
                'imprimir endereço
                If Fu_le_Meuini("pedido", "ImprimirEndereco", 3).Trim.ToUpper = "S" Then
                    Endereço = OEndereço.ConsultarEndereçoPorCódigo(ListadePedidos(Nothing).cliente, "1")
                    If Endereço IsNot Nothing Then
                        ' Street, number and district, then ZIP, city and state, each print on up
                        ' to two 40-character lines, and text past 80 characters is cut.
                        ws_linha = Endereço.Rua & " " & Endereço.Numero & " " & Endereço.Bairro
                        If ws_linha.Length > 40 Then
                            printer.Print(Mid(ws_linha, 1, 40))
                            printer.Print(Mid(ws_linha, 41, 40))
                        Else
                            printer.Print(Mid(ws_linha, 1, 40))
                        End If
                        ws_linha = Endereço.CEP & " " & Endereço.Cidade & " " & Endereço.Estado
                        If ws_linha.Length > 40 Then
                            printer.Print(Mid(ws_linha, 1, 40))
                            printer.Print(Mid(ws_linha, 41, 40))
                        Else
                            printer.Print(Mid(ws_linha, 1, 40))
                        End If
                    End If
                End If

                'imprimir telefone 
                If Fu_le_Meuini("pedido", "ImprimirTelefone", 3).Trim.ToUpper = "S" Then
                    Telefones = Otelefone.ConsultarTelefonePorCódigo(ListadePedidos(0).cliente)
                    If Telefones IsNot Nothing Then
                        printer.Print("Fone: " & Telefones.Telefone)
                    End If
                End If
            End If
        End If
        printer.Print(ws_hifem)
        ' imprimir transportadora
        printer.Print("Transporte: " & cboxTransporteTB1.Text)
        printer.Print(ws_hifem)
        ' These headings line up with the TAB columns 0, 25, 35, 51 and 69 used for the item
        ' lines.
        If Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S" Then
            printer.Print("Produto          Qtde                   ")
        Else
            printer.Print("Produto          Qtde        Unitário       Descto        Total  ")
        End If
        printer.Print(ws_hifem)
        ' The accumulators are reset on each run; TotalDesconto is summed below but not printed by
        ' this method.
        TotalPedido = 0
        totalQte = 0
        'imprimir detalhado do pedido
        TotalDesconto = 0   ' soma de todos os descontos passados de pedido em pedido
        Dim ws_codigoProduto As String

        ' Rows with lançamento of 0 or less are skipped entirely.
        For Ab = 0 To ListadePedidos.Count - 1
            If ListadePedidos(Ab).lançamento > 0 Then  'produtos
                ' A row counts as a discount when its description contains "DESCONTO"; the
                ' subtotal so far is printed before the discount is applied.
                If ListadePedidos(Ab).Descrição.Trim.ToUpper.Contains("DESCONTO") Then
                    printer.Print(TAB(0), "Sub Total ", TAB(69), Support.Format(TotalPedido, "Standard"))
                    ' The desconto field is used when nonzero, otherwise valor holds the discount,
                    ' and either sign reduces the total: with a subtotal of 100 and desconto -5,
                    ' it prints 5.00 and TotalPedido becomes 95; desconto 5 gives the same result.
                    If ListadePedidos(Ab).desconto <> 0 Then
                        If ListadePedidos(Ab).desconto < 0 Then
                            TotalDesconto += ListadePedidos(Ab).desconto * -1
                            printer.Print(TAB(0), "Desconto", TAB(69), Support.Format(ListadePedidos(Ab).desconto * -1, "Standard"))
                            ' FormatNumber rounds to two decimals, and the result is converted
                            ' back to a number when it is added.
                            TotalPedido += FormatNumber(ListadePedidos(Ab).desconto, 2)
                        Else
                            TotalPedido -= FormatNumber(ListadePedidos(Ab).desconto, 2)
                            TotalDesconto += ListadePedidos(Ab).desconto
                            printer.Print(TAB(0), "Desconto", TAB(69), Support.Format(ListadePedidos(Ab).desconto, "Standard"))
                        End If
                    Else
                        ' In this branch a negative valor is printed with its minus sign, while
                        ' TotalDesconto still receives its absolute value.
                        If ListadePedidos(Ab).valor < 0 Then
                            TotalDesconto += ListadePedidos(Ab).valor * -1
                            printer.Print(TAB(0), "Desconto", TAB(69), Support.Format(ListadePedidos(Ab).valor, "Standard"))
                            TotalPedido += FormatNumber(ListadePedidos(Ab).valor, 2)
                        Else
                            TotalDesconto += ListadePedidos(Ab).valor
                            printer.Print(TAB(0), "Desconto", TAB(69), Support.Format(ListadePedidos(Ab).valor, "Standard"))
                            TotalPedido -= FormatNumber(ListadePedidos(Ab).valor, 2)
                        End If
                    End If
                Else
                    ' An empty description is filled from the product catalog, and the text is
                    ' written into the loaded row.
                    If ListadePedidos(Ab).Descrição.Trim = "" Then
                        Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos(Ab).produto)
                        If Produtos IsNot Nothing Then ListadePedidos(Ab).Descrição = Produtos.estoque_descrição
                    End If
                    ' The description wraps at 40 characters onto at most two lines; Descrição2
                    ' below follows the same rule.
                    If Len(ListadePedidos(Ab).Descrição) > 40 Then
                        printer.Print(TAB(0), Mid(ListadePedidos(Ab).Descrição, 1, 40))
                        printer.Print(TAB(0), Mid(ListadePedidos(Ab).Descrição, 41, 40))
                    Else
                        printer.Print(TAB(0), ListadePedidos(Ab).Descrição)
                    End If
                    If ListadePedidos(Ab).Descrição2.Trim <> "" Then
                        If ListadePedidos(Ab).Descrição2.Length > 40 Then
                            printer.Print(TAB(0), Mid(ListadePedidos(Ab).Descrição2, 1, 40))
                            printer.Print(TAB(0), Mid(ListadePedidos(Ab).Descrição2, 41, 40))
                        Else
                            printer.Print(TAB(0), ListadePedidos(Ab).Descrição2)
                        End If
                    End If
                    ' The product is looked up again to choose the printed code: "00000" when it
                    ' is not found, otherwise the reference or the code depending on
                    ' imprimirreferencia.
                    Produtos = OProdutos.ConsultarProdutoPorCódigo(ListadePedidos(Ab).produto)
                    If Produtos Is Nothing Then
                        ws_codigoProduto = "00000"
                    Else
                        If Fu_le_Meuini("pedido", "imprimirreferencia", 3).Trim.ToUpper = "S" Then
                            ws_codigoProduto = Produtos.estoque_referência
                        Else
                            ws_codigoProduto = Produtos.estoque_codigo
                        End If
                    End If
                    ' Only the quantity is printed, and TotalPedido is not accumulated in this
                    ' mode, so only the item count is shown at the end.
                    If Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S" Then
                        printer.Print(TAB(0), ws_codigoProduto, TAB(25), ListadePedidos(Ab).qte)
                    Else
                        ' Example: qte 3, valor 10.00 and desconto 2 print 10.00, (2.00) and
                        ' 28.00, and 28.00 is added to the total; with no discount, "(0.00)" is
                        ' printed and the line total is 30.00.
                        If ListadePedidos(Ab).desconto > 0 Then
                            TotalPedido += FormatNumber((ListadePedidos(Ab).qte * ListadePedidos(Ab).valor) - ListadePedidos(Ab).desconto, 2)
                            printer.Print(TAB(0), ws_codigoProduto, TAB(25), ListadePedidos(Ab).qte, TAB(35), Support.Format(ListadePedidos(Ab).valor, "Standard"), TAB(51), "(" & Support.Format(ListadePedidos(Ab).desconto, "Standard") & ")", TAB(69), Support.Format((ListadePedidos(Ab).qte * ListadePedidos(Ab).valor) - ListadePedidos(Ab).desconto, "Standard"))
                        Else
                            TotalPedido += FormatNumber(ListadePedidos(Ab).qte * ListadePedidos(Ab).valor, 2)
                            printer.Print(TAB(0), ws_codigoProduto, TAB(25), ListadePedidos(Ab).qte, TAB(35), Support.Format(ListadePedidos(Ab).valor, "Standard"), TAB(51), "(" & Support.Format(0, "Standard") & ")", TAB(69), Support.Format(ListadePedidos(Ab).valor * ListadePedidos(Ab).qte, "Standard"))
                        End If
                    End If
                    ' Only product rows add to totalQte; discount rows are not counted.
                    totalQte += ListadePedidos(Ab).qte
                End If

            End If
        Next
        printer.Print(ws_hifem)
        ' The totals print at size 12 unless the bold-total option raises them to 16.
        printer.FontSize = 12
        If Fu_le_Meuini("pedido", "naoimprimirvalor", 3).Trim.ToUpper = "S" Then
            printer.Print(totalQte & " item(s)")
        Else
            ' FonteNegritoTotal prints the count and total in bold at size 16, then restores the
            ' configured size; FormatNumber with -1 takes the decimal places from the regional
            ' settings.
            If Fu_le_Meuini("pedido", "FonteNegritoTotal", 3).Trim.ToUpper = "S" Then
                printer.FontBold = True
                printer.FontSize = 16
                printer.Print(totalQte & " item(s)")
                printer.Print("Total R$ ", FormatNumber(TotalPedido, -1))
                printer.FontSize = Val(Fu_le_Meuini("pedido", "TamanhoFontePedido", 4).Trim)

            Else
                printer.FontBold = False
                printer.Print(totalQte & " item(s)")
                printer.Print("Total R$ ", FormatNumber(TotalPedido, -1))

            End If
        End If
        ' The size is set back to 9 for the remaining lines, whatever size was configured.
        printer.FontSize = 9

        printer.Print(ws_hifem)
        ' The notes come from row 0 and print on at most two 40-character lines.
        If Fu_le_Meuini("pedido", "ImprimirObsdopedido", 3).Trim.ToUpper = "S" Then
            ws_linha = ListadePedidos(0).obs
            If ws_linha.Length > 40 Then
                printer.Print(Mid(ws_linha, 1, 40))
                printer.Print(Mid(ws_linha, 41, 40))
            Else
                printer.Print(Mid(ws_linha, 1, 40))
            End If
        End If
        ' Up to five footer lines are printed, and blank keys are skipped.
        If Fu_le_Meuini("pedido", "cabrod1", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabrod1", 50).Trim)
        If Fu_le_Meuini("pedido", "cabrod2", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabrod2", 50).Trim)
        If Fu_le_Meuini("pedido", "cabrod3", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabrod3", 50).Trim)
        If Fu_le_Meuini("pedido", "cabrod4", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabrod4", 50).Trim)
        If Fu_le_Meuini("pedido", "cabrod5", 50).Trim.Length > 0 Then printer.Print(Fu_le_Meuini("pedido", "cabrod5", 50).Trim)

        ' The blank lines leave room above the rule for a handwritten signature.
        If Fu_le_Meuini("pedido", "ImprimirAssinatura", 3).Trim.ToUpper = "S" Then
            printer.Print()
            printer.Print()
            printer.Print()
            printer.Print()
            printer.Print(ws_hifem)
            printer.Print("                       ASSINATURA")
            printer.Print()
            printer.Print()
        End If

        ' EndDoc sends the finished page to the printer.
        printer.EndDoc()
        Catch
            ' KillDoc discards the partly built job, and Throw rethrows the original exception, so
            ' the log line below is skipped.
            printer.KillDoc()
            Throw
        End Try
        ' This runs only after a successful EndDoc and records the time and the order number taken
        ' from the text box.
        MeuLog.log(String.Format(Now & " - Pedido Impresso " & txtPedNumTB1.Text), App_Path() & "LOGwalleg.dat")
    End Sub


End Class
