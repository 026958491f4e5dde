' Builds a CF-e sale XML for the orders selected in the cashier grid by streaming elements line by
' line into a temporary file, then reloading that file and returning it as one string.
' OrganizandoPedidos validates the selected rows, collects their order numbers in ListaPedidos and
' starts Gerando_XML_VendaManual. That method opens the shared writer objLogFile and calls the
' section builders in document order: identification, issuer, recipient, items with taxes, totals
' and payment. Every builder writes through that same writer, so each one can only run while it is
' open, and the call order fixes the element order in the file. Running totals for discount, tax,
' PIS and COFINS build up while items are written and are read later by TOTAIS.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml
Imports System.DateTime
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Drawing.Printing

Public Class cGeraXMLVenda_Manual
    ''' <summary>
    ''' Tax situation of the product being written, as read from SitTributária; the ICMS, PIS and
    ''' COFINS branches of MontandoxmlProdutos all read it.
    ''' </summary>
    Private cstFinal As String = ""
    ''' <summary>
    ''' Order numbers taken from the selected grid rows; the item and payment sections both loop
    ''' over it, and it is cleared only when a selection is rejected.
    ''' </summary>
    Private ListaPedidos As New List(Of String)
    Public TotalDesc As Decimal 'Criado para somar os descontos gerais.
    Public TotalImposto As Decimal
    ''' <summary>
    ''' Helper that works out per-order payment amounts for PAGAMENTO.
    ''' </summary>
    Private BuscaFormasPagtoTotais As New cTotais_e_FormasPagto

    ''' <summary>
    ''' Collects the selected orders and starts XML generation, but only if every selected row is
    ''' invoiced.
    ''' </summary>
    Public Sub OrganizandoPedidos()

        For Each item As DataGridViewRow In Caixa.DataGridView1.SelectedRows

            ' Column 5 must hold "1" for an invoiced order; one non-invoiced row rejects the whole
            ' selection.
            If Caixa.DataGridView1.Rows(item.Index).Cells(5).Value <> "1" Then
                MsgBox("Não é Possível Emitir Cupom Fiscal Para Pedidos Não Faturados!", MsgBoxStyle.Critical, "Atenção!")
                ' Emptied on rejection so order numbers added from earlier rows in this loop are
                ' not used later.
                ListaPedidos.Clear()
                Exit Sub
            End If
            ' Column 0 supplies the order number passed to the item and payment lookups.
            ListaPedidos.Add(Caixa.DataGridView1.Rows(item.Index).Cells(0).Value)

        Next

        ' Runs only after every selected row passed the check above.
        Gerando_XML_VendaManual()

    End Sub

    ''' <summary>
    ''' Writes the whole CF-e to SAT\xmlTempVenda.xml under PastaSistema, then reloads it and
    ''' returns its text, which is also stored in xmlVENDA.
    ''' </summary>
    Public Function Gerando_XML_VendaManual()

        'Apagando o XML se for encontrado um.
        File.Delete(PastaSistema & "SAT\xmlTempVenda.xml")
        ' File.Delete does not fail when the file is absent, so each run starts from an empty
        ' file; the writer opened here is the objLogFile every section method writes to.
        objLogFile = File.CreateText(PastaSistema & "SAT\xmlTempVenda.xml")
        ' The Finally block closes the writer even if a section throws, so the file is not left
        ' locked for the next sale.
        Try
        '------------------------------------------------------------------

        XML = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & "?>"
        objLogFile.WriteLine(XML)
        XML = "<CFe>"
        objLogFile.WriteLine(XML)
        ' Everything between this opening infCFe tag and the closing tags below comes from the
        ' section calls, in the order they are made.
        XML = "<infCFe versaoDadosEnt=" & Chr(34) & "0.06" & Chr(34) & ">"
        objLogFile.WriteLine(XML)

        'Montando Identificação
        IDE()

        'Montando Emitente
        EMITENTE()

        'Dados do Destinatário
        DESTINATARIO()

        'Montando Produtos e Impostos
        PRODUTOSeIMPOSTOS()

        'Montando Totais
        TOTAIS()

        'Montando Pagamento
        PAGAMENTO()

        XML = "</infCFe>"
        objLogFile.WriteLine(XML)
        XML = "</CFe>"
        objLogFile.WriteLine(XML)

        ' Flushes buffered lines before the Finally block closes the writer.
        objLogFile.Flush()
        Finally
        objLogFile.Close()
        End Try

        XML = ""

        'Carrregando a String XML com o texto salvo no XML como temp.
        Dim doc As New XmlDocument()
        ' Loading the file parses it, so malformed output raises an XmlException here rather than
        ' returning a broken string.
        doc.Load(PastaSistema & "SAT\xmlTempVenda.xml")

        ' InnerXml gives the whole document as one string, without the line breaks that WriteLine
        ' added.
        xmlVENDA = doc.InnerXml
        Return xmlVENDA
    End Function

    ''' <summary>
    ''' Writes the identification block: a fixed CNPJ, the signature read from the SAT section of
    ''' the ini file, and the register number.
    ''' </summary>
    Public Sub IDE()
        XML = "<ide>"
        objLogFile.WriteLine(XML)
        XML = "<CNPJ>11222333000181</CNPJ>"
        objLogFile.WriteLine(XML)
        XML = "<signAC>" & Fu_le_Meuini("SAT", "SignAC", 344) & "</signAC>"
        objLogFile.WriteLine(XML)
        ' The "#000" format pads the register number to three digits, so 10 becomes "010".
        XML = " <numeroCaixa>" & Format(10D, "#000") & "</numeroCaixa>"
        objLogFile.WriteLine(XML)
        XML = "</ide>"
        objLogFile.WriteLine(XML)
    End Sub

    Public Sub EMITENTE()
        ' Issuer CNPJ, state and municipal registrations all come from the SAT section of the ini
        ' file and are written without further formatting.
        Dim CNPJ As String = Fu_le_Meuini("SAT", "CNPJ", 15)
        Dim IE As String = Fu_le_Meuini("SAT", "InscricaoEstadual", 20)
        Dim IM As String = Fu_le_Meuini("SAT", "InscricaoMunicipal", 20)
        XML = "<emit>"
        objLogFile.WriteLine(XML)
        XML = "<CNPJ>" & CNPJ & "</CNPJ>"
        objLogFile.WriteLine(XML)
        XML = "<IE>" & IE & "</IE>"
        objLogFile.WriteLine(XML)
        XML = "<IM>" & IM & "</IM>"
        objLogFile.WriteLine(XML)
        XML = "<indRatISSQN>N</indRatISSQN>"
        objLogFile.WriteLine(XML)
        XML = "</emit>"
        objLogFile.WriteLine(XML)
    End Sub

    ''' <summary>
    ''' Writes the recipient block; dest is always written, and stays empty when no customer
    ''' document is known.
    ''' </summary>
    Public Sub DESTINATARIO()
        'CPF OU CNPJ DO DESTINATÁRIO
        XML = "<dest>"
        objLogFile.WriteLine(XML)
        If ImpCpfCnpj <> "" Then
            ' Strips hyphens and dots and saves the result back into the shared ImpCpfCnpj, so
            ' "123.456.789-01" becomes "12345678901".
            ImpCpfCnpj = Replace(ImpCpfCnpj, "-", "").Replace(".", "")

            ' After stripping, 11 characters are written as CPF and 14 as CNPJ; any other length
            ' leaves dest with no child.
            If Len(ImpCpfCnpj) = 11 Then
                'Montando o XML pra CPF do Cliente
                XML = "<CPF>" & ImpCpfCnpj & "</CPF>"
                objLogFile.WriteLine(XML)
            ElseIf Len(ImpCpfCnpj) = 14 Then
                'Montando XML pra CNPJ do Cliente.
                XML = "<CNPJ>" & ImpCpfCnpj & "</CNPJ>"
                objLogFile.WriteLine(XML)
            End If

        End If
        XML = "</dest>"
        objLogFile.WriteLine(XML)
        '------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Writes one det element per item of every listed order, skipping items whose product is the
    ''' discount product.
    ''' </summary>
    Public Sub PRODUTOSeIMPOSTOS()


        ' Item numbers restart at zero for each document and keep counting across all orders, so
        ' nItem is unique within the CF-e.
        numItem = 0 'Sequência pra cada Inserção de Novo Produto.

        For i As Integer = 0 To ListaPedidos.Count - 1

            ' After each call the inner loop reads ListaItensDoPedido for this order's items.
            BLLPedidoItens.ConsultarPedidoItens(ListaPedidos.Item(i))
            'Obtendo os itens do Pedido.
            For j As Integer = 0 To ListaItensDoPedido.Count - 1

                Dim Produto As String = ListaItensDoPedido.Item(j).produto

                ' Loads the product record, used both for the discount check and for the item and
                ' tax fields.
                ModelProdutos = BLLProdutos.ConsultarProdutos(Produto)

                ' A product described as DESCONTO is not written as an item; its discount only
                ' adds to TotalDesc, which TOTAIS writes as a subtotal discount.
                If Trim(ModelProdutos.Descricao) = "DESCONTO" Then
                    TotalDesc = TotalDesc + ListaItensDoPedido.Item(j).desconto
                Else
                    MontandoxmlProdutos(ModelProdutos, ListaItensDoPedido.Item(j))
                End If

            Next
        Next
        ' The item list is cleared once, after all orders have been processed.
        ListaItensDoPedido.Clear()
        '------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Writes a full det element for one order item, with product data, ICMS, PIS, PISST, COFINS
    ''' and COFINSST, and adds to the running tax totals.
    ''' </summary>
    Private Sub MontandoxmlProdutos(ByVal Produtos As Model_Produtos, ByVal PedidoItens As Model_PedidoItens)

        ' numItem is incremented before use, so the first item is nItem 1.
        numItem = numItem + 1 'Atribuindo o número dos itens na ordem.
        ' Trimmed so the Len and Mid checks below see only the code characters.
        cstFinal = Trim(Produtos.SitTributária)

        XML = "<det nItem='" & Trim(numItem) & "'>"
        objLogFile.WriteLine(XML)
        XML = "<prod>"
        objLogFile.WriteLine(XML)
        ' Code and description go through SecurityElement.Escape, so characters such as ampersand
        ' and angle brackets become XML entities.
        XML = "<cProd>" & System.Security.SecurityElement.Escape(Produtos.Codigo) & "</cProd>"
        objLogFile.WriteLine(XML)
        XML = "<xProd>" & System.Security.SecurityElement.Escape(Produtos.Descricao) & "</xProd>"
        objLogFile.WriteLine(XML)
        XML = "<NCM>" & Produtos.NCM & "</NCM>"
        objLogFile.WriteLine(XML)
        XML = "<CFOP>" & Produtos.cfop & "</CFOP>"
        objLogFile.WriteLine(XML)
        XML = "<uCom>" & Trim(Produtos.Unidade) & "</uCom>"
        objLogFile.WriteLine(XML)

        'numeric(11,4)
        XML = "<qCom>" & Replace(Format(PedidoItens.qte, "#.###0"), ",", ".") & "</qCom>"
        ' Format uses the current culture, so a comma decimal separator is swapped for a dot; the
        ' rightmost 0 forces four decimals, giving 2.5 as "2.5000".
        objLogFile.WriteLine(XML)

        'numeric(14,2)
        XML = "<vUnCom>" & Replace(Format(PedidoItens.valor, "###.##0"), ",", ".") & "</vUnCom>"
        ' "###.##0" forces three decimals, so a price of 12.5 is written as "12.500".
        objLogFile.WriteLine(XML)

        'A = Arredonda e T = truncamento
        XML = "<indRegra>A</indRegra>"
        objLogFile.WriteLine(XML)

        If PedidoItens.desconto <> 0 Then
            XML = "<vDesc>" & Replace(Format(PedidoItens.desconto, "##0.00"), ",", ".") & "</vDesc>"
            ' Per-item discounts are written as vDesc and also added to TotalDesc for the totals
            ' section.
            objLogFile.WriteLine(XML)

            'Somando o Desconto para ser Jogado Em Totais, após alguns cálculos.
            TotalDesc = TotalDesc + Format(PedidoItens.desconto, "##,##0.00")
        End If         'End If de desconto diferente de 0.

        XML = "</prod>"
        objLogFile.WriteLine(XML)

        'BLOCO DÉCIMO - Impostos - Por Produto
        XML = "<imposto>"
        objLogFile.WriteLine(XML)

        'ICMS
        XML = "<ICMS>"
        objLogFile.WriteLine(XML)


        ' A three-character code is read as one origin digit plus a two-digit CST; longer codes
        ' are read as origin plus a three-digit CSOSN, so "000" gives Orig 0 and CST 00, while
        ' "0102" gives Orig 0 and CSOSN 102.
        If Len(cstFinal) = 3 Then
            'ICMS00, ICMS20, ICMS90
            If Mid(cstFinal, 2, 2) = "00" Or Mid(cstFinal, 2, 2) = "20" Or Mid(cstFinal, 2, 2) = "90" Then
                ' CST 00, 20 and 90 share the ICMS00 group, with a fixed rate of 18.00.
                XML = "<ICMS00>"
                objLogFile.WriteLine(XML)
                XML = "<Orig>" & Mid(cstFinal, 1, 1) & "</Orig>"
                objLogFile.WriteLine(XML)
                XML = "<CST>" & Mid(cstFinal, 2, 2) & "</CST>"
                objLogFile.WriteLine(XML)
                XML = "<pICMS>18.00</pICMS>"
                objLogFile.WriteLine(XML)
                XML = "</ICMS00>"
                objLogFile.WriteLine(XML)
            End If      'Fim ICMS00, 20, 90

            'ICMS 40,41,50,60
            If Mid(cstFinal, 2, 2) = "40" Or Mid(cstFinal, 2, 2) = "41" Or Mid(cstFinal, 2, 2) = "50" Or Mid(cstFinal, 2, 2) = "60" Then
                ' CST 40, 41, 50 and 60 use the ICMS40 group, which carries no rate.
                XML = "<ICMS40>"
                objLogFile.WriteLine(XML)
                XML = "<Orig>" & Mid(cstFinal, 1, 1) & "</Orig>"
                objLogFile.WriteLine(XML)
                XML = "<CST>" & Mid(cstFinal, 2, 2) & "</CST>"
                objLogFile.WriteLine(XML)
                XML = "</ICMS40>"
                objLogFile.WriteLine(XML)
            End If      'FIM - ICMS 40,41,50,60
        Else
            'ICMS102, 300, 500
            If Mid(cstFinal, 2, 3) = "102" Or Mid(cstFinal, 2, 3) = "300" Or Mid(cstFinal, 2, 3) = "500" Then
                ' CSOSN 102, 300 and 500 all use the ICMSSN102 group; the code itself is written
                ' in CSOSN.
                XML = "<ICMSSN102>"
                objLogFile.WriteLine(XML)
                XML = "<Orig>" & Mid(cstFinal, 1, 1) & "</Orig>"
                objLogFile.WriteLine(XML)
                XML = "<CSOSN>" & Mid(cstFinal, 2, 3) & "</CSOSN>"
                objLogFile.WriteLine(XML)
                XML = "</ICMSSN102>"
                objLogFile.WriteLine(XML)
            End If      'Fim ICMS102, 300, 500

            'ICMS900
            If Mid(cstFinal, 2, 3) = "900" Then
                ' CSOSN 900 gets its own group with a rate of zero; any code not matched by a
                ' branch leaves ICMS empty.
                XML = "<ICMSSN900>"
                objLogFile.WriteLine(XML)
                XML = "<Orig>" & Mid(cstFinal, 1, 1) & "</Orig>"
                objLogFile.WriteLine(XML)
                XML = "<CSOSN>" & Mid(cstFinal, 2, 3) & "</CSOSN>"
                objLogFile.WriteLine(XML)
                XML = "<pICMS>0</pICMS>"
                objLogFile.WriteLine(XML)
                XML = "</ICMSSN900>"
                objLogFile.WriteLine(XML)
            End If      'Fim ICMS900

        End If

        ' Closes ICMS whichever branch, if any, wrote a child.
        XML = "</ICMS>"
        '------------------------------------------------------------------

        objLogFile.WriteLine(XML)

        'PIS
        XML = "<PIS>"
        objLogFile.WriteLine(XML)
        ' PIS rate string, reused in every PIS group that carries a rate.
        Dim Pis As String

        If Fu_le_Meuini("Geral", "Pis", 6) <> "" Then
            Pis = Replace(Fu_le_Meuini("Geral", "Pis", 6), ".", ",")
            ' A dot in the ini value becomes a comma before CDec and back to a dot after Format,
            ' so "0.65" is written as "0.6500"; an empty setting gives "0.0000".
            Pis = Replace(Format(CDec(Pis), "0.###0"), ",", ".")
        Else
            Pis = "0.0000"
        End If


        'PIS ALIQUOTA
        If Fu_le_Meuini("Geral", "CSTPis", 3) = "01" Then
            ' With PIS CST 01, items whose ICMS CST is 40, 41, 50 or 60 are written as not taxed
            ' with CST 06; all others get PISAliq with the unit price as base.
            If Mid(cstFinal, 2, 2) = "40" Or Mid(cstFinal, 2, 2) = "41" Or Mid(cstFinal, 2, 2) = "50" Or Mid(cstFinal, 2, 2) = "60" Then
                XML = "<PISNT>"
                objLogFile.WriteLine(XML)
                XML = "<CST>06</CST>"
                objLogFile.WriteLine(XML)
                XML = "</PISNT>"
                objLogFile.WriteLine(XML)
            Else
                XML = "<PISAliq>"
                objLogFile.WriteLine(XML)
                XML = "<CST>" & Fu_le_Meuini("Geral", "CSTPis", 3) & "</CST>"
                objLogFile.WriteLine(XML)
                XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
                objLogFile.WriteLine(XML)
                XML = "<pPIS>" & Pis & "</pPIS>"
                objLogFile.WriteLine(XML)
                XML = "</PISAliq>"
                objLogFile.WriteLine(XML)
            End If
        ElseIf Fu_le_Meuini("Geral", "CSTPis", 3) = "02" Then
            XML = "<PISAliq>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTPis", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
            objLogFile.WriteLine(XML)
            XML = "<pPIS>" & Pis & "</pPIS>"
            objLogFile.WriteLine(XML)
            XML = "</PISAliq>"
            objLogFile.WriteLine(XML)
        End If

        'PIS QUANTIDADE
        If Fu_le_Meuini("Geral", "CSTPis", 3) = "03" Then
            ' PIS CST 03 is written per quantity, using the item quantity with four decimals and a
            ' zero rate per unit.
            XML = "<PISQte>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTPis", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "<qBCProd>" & Replace(Format(PedidoItens.qte, "0.0000"), ",", ".") & "</qBCProd>"
            objLogFile.WriteLine(XML)
            XML = "<vAliqProd>0</vAliqProd>"
            objLogFile.WriteLine(XML)
            XML = "</PISQte>"
            objLogFile.WriteLine(XML)
        End If


        'PIS NTRIBUTAVEL
        If Fu_le_Meuini("Geral", "CSTPis", 3) = "04" Or Fu_le_Meuini("Geral", "CSTPis", 3) = "05" Or Fu_le_Meuini("Geral", "CSTPis", 3) = "06" Or Fu_le_Meuini("Geral", "CSTPis", 3) = "07" Or Fu_le_Meuini("Geral", "CSTPis", 3) = "08" Or Fu_le_Meuini("Geral", "CSTPis", 3) = "09" Then
            ' CSTs 04 to 09 write only the code in PISNT.
            XML = "<PISNT>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTPis", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "</PISNT>"
            objLogFile.WriteLine(XML)
        End If

        'PIS - ALIQUOTA - MERCANTIL
        If Fu_le_Meuini("Geral", "CSTPis", 3) = "49" Then
            ' CST 49 is also written as PISNT carrying its own code.
            XML = "<PISNT>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTPis", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "</PISNT>"
            objLogFile.WriteLine(XML)
        End If

        'PIS OUTROS
        If Fu_le_Meuini("Geral", "CSTPis", 3) = "99" Or Fu_le_Meuini("Geral", "CSTPis", 3) = Nothing Then
            ' In VB a string equals Nothing when it is empty, so a missing CSTPis setting also
            ' lands here and is written as CST 99; any other unlisted code leaves PIS with no
            ' child.
            XML = "<PISOutr>"
            objLogFile.WriteLine(XML)
            XML = "<CST>99</CST>"
            objLogFile.WriteLine(XML)

            'numeric(14,2)
            XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
            objLogFile.WriteLine(XML)

            XML = "<pPIS>" & Pis & "</pPIS>"
            objLogFile.WriteLine(XML)
            XML = "</PISOutr>"
            objLogFile.WriteLine(XML)
        End If          'PIS outros

        XML = "</PIS>"
        objLogFile.WriteLine(XML)
        '------------------------------------------------------------------

        'O PISST é obrigatório, mesmo sem infos para a sequencia..
        XML = "<PISST>"
        ' Writes PISST with empty base and rate in every item.
        objLogFile.WriteLine(XML)
        XML = "<vBC></vBC>"
        objLogFile.WriteLine(XML)
        XML = "<pPIS></pPIS>"
        objLogFile.WriteLine(XML)
        XML = "</PISST>"
        objLogFile.WriteLine(XML)

        'COFINS
        XML = "<COFINS>"
        objLogFile.WriteLine(XML)

        Dim Cofins As String
        ' Same conversion as the PIS rate: a dot becomes a comma for CDec and returns as a dot,
        ' with four decimals, or "0.0000" when the setting is empty.
        If Fu_le_Meuini("Geral", "Cofins", 6) <> "" Then
            Cofins = Replace(Fu_le_Meuini("Geral", "Cofins", 6), ".", ",")
            Cofins = Replace(Format(CDec(Cofins), "0.###0"), ",", ".")
        Else
            Cofins = "0.0000"
        End If

        'COFINS ALIQUOTA
        If Fu_le_Meuini("Geral", "CSTCofins", 3) = "01" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "02" Then
            ' COFINS CST 01 and 02 share one branch: items with ICMS CST 40, 41, 50 or 60 become
            ' COFINSNT with CST 06, all others COFINSAliq.
            If Mid(cstFinal, 2, 2) = "40" Or Mid(cstFinal, 2, 2) = "41" Or Mid(cstFinal, 2, 2) = "50" Or Mid(cstFinal, 2, 2) = "60" Then
                XML = "<COFINSNT>"
                objLogFile.WriteLine(XML)
                XML = "<CST>06</CST>"
                objLogFile.WriteLine(XML)
                XML = "</COFINSNT>"
                objLogFile.WriteLine(XML)
            Else
                XML = "<COFINSAliq>"
                objLogFile.WriteLine(XML)
                XML = "<CST>" & Fu_le_Meuini("Geral", "CSTCofins", 3) & "</CST>"
                objLogFile.WriteLine(XML)
                XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
                objLogFile.WriteLine(XML)
                XML = "<pCOFINS>" & Cofins & "</pCOFINS>"
                objLogFile.WriteLine(XML)
                XML = "</COFINSAliq>"
                objLogFile.WriteLine(XML)
            End If
        End If

        'CONFINS QUANTIDADE
        If Fu_le_Meuini("Geral", "CSTCofins", 3) = "03" Then
            ' For CST 03 the per-unit rate is the raw ini value with commas turned into dots, not
            ' the four-decimal Cofins string.
            XML = "<COFINSQte>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTCofins", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "<qBCProd>" & Replace(Format(PedidoItens.qte, "0.0000"), ",", ".") & "</qBCProd>"
            objLogFile.WriteLine(XML)
            ' Trim removes padding from the ini value before it is written.
            XML = "<vAliqProd>" & Replace(Trim(Fu_le_Meuini("Geral", "Cofins", 6)), ",", ".") & "</vAliqProd>"
            objLogFile.WriteLine(XML)
            XML = "</COFINSQte>"
            objLogFile.WriteLine(XML)
        End If

        'COFINS - NÃO TRIBUTADO
        If Fu_le_Meuini("Geral", "CSTCofins", 3) = "04" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "05" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "06" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "07" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "08" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = "09" Then
            XML = "<COFINSNT>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTCofins", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "</COFINSNT>"
            objLogFile.WriteLine(XML)
        End If

        'COFINS - MERCANTIL
        If Fu_le_Meuini("Geral", "CSTCofins", 3) = "49" Then
            ' CST 49 is written in a COFINSSN group.
            XML = "<COFINSSN>"
            objLogFile.WriteLine(XML)
            XML = "<CST>" & Fu_le_Meuini("Geral", "CSTCofins", 3) & "</CST>"
            objLogFile.WriteLine(XML)
            XML = "</COFINSSN>"
            objLogFile.WriteLine(XML)
        End If

        'COFINS OUTRAS
        If Fu_le_Meuini("Geral", "CSTCofins", 3) = "99" Or Fu_le_Meuini("Geral", "CSTCofins", 3) = Nothing Then
            ' An empty CSTCofins setting equals Nothing here as well, so it falls into COFINSOutr
            ' with CST 99.
            XML = "<COFINSOutr>"
            objLogFile.WriteLine(XML)
            XML = "<CST>99</CST>"
            objLogFile.WriteLine(XML)

            'numeric(14,2)
            XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
            objLogFile.WriteLine(XML)

            XML = "<pCOFINS>" & Cofins & "</pCOFINS>"
            objLogFile.WriteLine(XML)

            XML = "</COFINSOutr>"
            objLogFile.WriteLine(XML)
        End If

        XML = "</COFINS>"
        objLogFile.WriteLine(XML)
        '------------------------------------------------------------------

        'O COFINS ST é obrigatório mesmo sem infos para a sequencia.
        XML = "<COFINSST>"      'Imposto COFINS - ST
        objLogFile.WriteLine(XML)

        'numeric(14,2)
        XML = "<vBC>" & Replace(Format(PedidoItens.valor, "##0.00"), ",", ".") & "</vBC>"
        ' COFINSST always repeats the unit price as base and the COFINS rate, whatever branch
        ' wrote COFINS.
        objLogFile.WriteLine(XML)

        'numeric(3,2)
        XML = "<pCOFINS>" & Cofins & "</pCOFINS>"
        objLogFile.WriteLine(XML)

        XML = "</COFINSST>"
        objLogFile.WriteLine(XML)
        '------------------------------------------------------------------------------------------------

        'FIM Imposto
        XML = "</imposto>"
        objLogFile.WriteLine(XML)
        '----------------------------------------------------------

        TotalPIS = TotalPIS + ((PedidoItens.valor / 100) * Val(Replace(Trim(Fu_le_Meuini("Geral", "Pis", 6)), ",", ".")))
        ' Each total gains price divided by 100 times the ini rate; Val reads only a dot as
        ' decimal point, hence the comma swap, so price 10 at rate "1,65" adds 0.165.
        TotalCOFINS = TotalCOFINS + ((PedidoItens.valor / 100) * Val(Replace(Trim(Fu_le_Meuini("Geral", "Cofins", 6)), ",", ".")))

        ' Approximate tax is quantity times price times TributoST percent, rounded to two places
        ' as it builds up, so 2 units at 10 with 13.45 add 2.69.
        TotalImposto = Format(TotalImposto + ((PedidoItens.qte * PedidoItens.valor) * Produtos.TributoST / 100), "0.00")

        XML = "</det>"
        objLogFile.WriteLine(XML)
    End Sub

    ''' <summary>
    ''' Writes totals: the summed discount as a subtotal discount when non-zero, and the summed
    ''' approximate tax in vCFeLei12741.
    ''' </summary>
    Public Sub TOTAIS()
        XML = "<total>"
        objLogFile.WriteLine(XML)

        ' An empty format string gives the general form, which is "0" only for zero, so any
        ' non-zero discount such as 5.5 writes DescAcrEntr.
        If Format(TotalDesc, "") <> "0" Then
            XML = "<DescAcrEntr>"
            objLogFile.WriteLine(XML)
            XML = "<vDescSubtot>" & Replace(Format(TotalDesc, "##0.00"), ",", ".") & "</vDescSubtot>"
            objLogFile.WriteLine(XML)
            XML = "</DescAcrEntr>"
            objLogFile.WriteLine(XML)
        End If

        ' Formatted to two decimals with a dot for the XML; TotalImposto is reset to zero after
        ' this, while TotalDesc is not reset here.
        Dim vCfeLei As String = Replace(Format(TotalImposto, "0.00"), ",", ".")

        XML = "<vCFeLei12741>" & vCfeLei & "</vCFeLei12741>"
        objLogFile.WriteLine(XML)

        'Zerando pra começar o cáculo correto do próximo ítem de venda
        TotalImposto = Nothing

        XML = "</total>"
        objLogFile.WriteLine(XML)
    End Sub

    ''' <summary>
    ''' Writes one MP element per payment method with a non-zero amount, then zeroes the shared
    ''' payment amounts.
    ''' </summary>
    Public Sub PAGAMENTO()

        XML = "<pgto>"
        objLogFile.WriteLine(XML)

        ' Runs the payment lookup once for each listed order; the amounts checked below are read
        ' only after every order has been processed.
        For i As Integer = 0 To ListaPedidos.Count - 1
            BuscaFormasPagtoTotais.Relaciona_FormasPagto_e_Valores(ListaPedidos.Item(i))
        Next

        ' Each method with a non-zero amount adds its own MP element with a cMP/vMP pair.
        ' Codes: 01 cash, 03 credit card, 02 cheque, 99 other. "#00" pads them to two digits.
        If Dinheiro_SAT <> 0 Then   'DINHEIRO

            XML = "<MP>"
            objLogFile.WriteLine(XML)
            XML = "<cMP>" & Format(1D, "#00") & "</cMP>"
            objLogFile.WriteLine(XML)
            XML = "<vMP>" & Replace(Format(Dinheiro_SAT, "###0.00"), ",", ".") & "</vMP>"
            objLogFile.WriteLine(XML)
            XML = "</MP>"
            objLogFile.WriteLine(XML)
        End If
        If CartaoCredito_SAT <> 0 Then
            'CARTÕES DE CRÉDITO(MASTERCARD, VISA, ALELO)
            XML = "<MP>"
            objLogFile.WriteLine(XML)
            XML = "<cMP>" & Format(3D, "#00") & "</cMP>"
            objLogFile.WriteLine(XML)
            XML = "<vMP>" & Replace(Format(CartaoCredito_SAT, "###0.00"), ",", ".") & "</vMP>"
            objLogFile.WriteLine(XML)
            XML = "</MP>"
            objLogFile.WriteLine(XML)
        End If
        If Cheque_SAT <> 0 Then
            'CHEQUE
            XML = "<MP>"
            objLogFile.WriteLine(XML)
            XML = "<cMP>" & Format(2D, "#00") & "</cMP>"
            objLogFile.WriteLine(XML)
            XML = "<vMP>" & Replace(Format(Cheque_SAT, "###0.00"), ",", ".") & "</vMP>"
            objLogFile.WriteLine(XML)
            XML = "</MP>"
            objLogFile.WriteLine(XML)
        End If
        If Outros_SAT <> 0 Then
            'OUTROS
            XML = "<MP>"
            objLogFile.WriteLine(XML)
            XML = "<cMP>" & Format(99D, "#00") & "</cMP>"
            objLogFile.WriteLine(XML)
            XML = "<vMP>" & Replace(Format(Outros_SAT, "###0.00"), ",", ".") & "</vMP>"
            objLogFile.WriteLine(XML)
            XML = "</MP>"
            objLogFile.WriteLine(XML)
        End If


        XML = "</pgto>"
        objLogFile.WriteLine(XML)

        ' Setting the amounts to Nothing makes them zero, so the next document does not inherit
        ' this sale's payments.
        Dinheiro_SAT = Nothing
        CartaoCredito_SAT = Nothing
        Cheque_SAT = Nothing
        Outros_SAT = Nothing
    End Sub

End Class
