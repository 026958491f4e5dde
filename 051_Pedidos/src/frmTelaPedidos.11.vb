' Builds the A4 quote (orçamento) for the quote shown on the form as a PDF, saves it under the
' application folder and opens it. A single method does the whole job top-down. It reads the
' company header from the empresa table, then the quote, its type, the client, phone and address
' rows, the payment condition and the carrier. It then lays out one line per item with page
' breaks, adds totals, a signature block and a footer. Query text, commands, readers, both
' connections and the header values live in shared members, so each query overwrites the previous
' Sql, cmd and MyDR.
Imports System.Data.OleDb
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits Form

    Public Sub ImprimindoOrçamentoA4()

        Dim Endereco As String

        ' The printer dialog is shown before the empty-grid check, so it still appears even when
        ' nothing will be printed.
        If SelecionarImpressora = "S" Then ImprimeCupomDialog.ShowDialog() 'Imprimir em outra impressora     
        ' With no rows in the order grid the method returns before any report, connection or file
        ' is created.
        If Me.DataGridviewPedido1.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Each Page constructed with this report is attached to it, and p always refers to the
        ' page currently being filled; it is replaced when the item list overflows.
        Dim report As New Root.Reports.Report(New Root.Reports.PdfFormatter())
        Dim p As New Root.Reports.Page(report)
        Dim font As New Root.Reports.FontDef(report, "Arial")
        Dim font2 As New Root.Reports.FontDef(report, Root.Reports.FontDef.StandardFont.CourierOblique)
        Dim Endereco1 As String
        Dim i As Integer

        ' Font sizes are in millimetres: fs1 (2 mm) for labels and values, fs2 (4 mm bold) for the
        ' company name, Fonte2 (1.8 mm) for column headers, Fonte3 (2.5 mm) for item rows and
        ' totals, and font4 (3.2 mm) for the title.
        Dim fs1 As New Root.Reports.FontPropMM(font, 2)
        Dim fs2 As New Root.Reports.FontPropMM(font, 4) : fs2.bBold = True
        Dim fs3 As New Root.Reports.FontPropMM(font, 2) : fs3.bBold = True
        Dim pn1 As New Root.Reports.PenPropMM(report, 0.2, System.Drawing.Color.Black)
        Dim pn2 As New Root.Reports.PenPropMM(report, 0.4, System.Drawing.Color.Black)
        Dim iCor As String
        iCor = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        Dim Fonte2 As Root.Reports.FontProp = New Root.Reports.FontPropMM(font2, 1.8)
        Dim Fonte3 As Root.Reports.FontProp = New Root.Reports.FontPropMM(font2, 2.5)
        Dim font4 As Root.Reports.FontProp = New Root.Reports.FontPropMM(font2, 3.2)

        Dim Pagina As Integer

        Pagina = 0

        i = 41
     
        Dim Txt As String
        Dim q As Decimal
        Dim NumeroOrçamento As String

        'Logo 
        If Dir(ModuloPedidos.App_Path() & "\Imagens\Logo.jpg") <> "" Then
            ' The logo is drawn only when Dir finds the file; Dir returns an empty string for a
            ' missing file, so a missing image just leaves the space blank.
            Dim cminho As String = ModuloPedidos.App_Path() & "\Imagens\Logo.jpg"
            p.AddCB_MM(30, 20, New Root.Reports.RepImageMM(cminho, 50.0, 20.0)) 'Primeira coluna(4.5),Segunda linha(1.5),camino,largura
        End If


        ' The company connection is opened only if closed and is closed again once the header has
        ' been drawn.
        If ConexaoEmpresa.State = ConnectionState.Closed Then
            ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
            ConexaoEmpresa.Open()
        End If

        Sql = "select * from empresa where código=1"

        cmd = New OleDbCommand(Sql, ConexaoEmpresa)
        MyDrEmpresa = cmd.ExecuteReader
        If MyDrEmpresa.Read Then
            ' Pads the trimmed company name with spaces to 50 characters, e.g. a 12-character name
            ' gets 38 trailing spaces.
            CodEmpresa = Trim(MyDrEmpresa("Empresa")) & Space(50 - Len(Trim(MyDrEmpresa("Empresa"))))
        End If

        i = 10

        ' The company block is stacked at y = 5, 9 and 12 mm, with the title at 18 mm, all
        ' centred; fields are read from the empresa row with código 1.
        p.AddCB_MM(5, New Root.Reports.RepString(fs2, MyDrEmpresa("Empresa")))

        Endereco1 = Trim(MyDrEmpresa("endereço")) & "," & Trim(MyDrEmpresa("numero")) & " - " & Trim(MyDrEmpresa("bairro")) & " - " & Trim(MyDrEmpresa("cidade")) & " - " & Trim(MyDrEmpresa("estado")) & " CEP:" & Trim(MyDrEmpresa("cep"))

        p.AddCB_MM(9, New Root.Reports.RepString(fs1, Endereco1))

        Endereco = "Fone: " & Trim(MyDrEmpresa("Fone"))
        ' The e-mail is taken from the EndEntrega column and is appended only when that column is
        ' not null.
        If Not IsDBNull(MyDrEmpresa("EndEntrega")) Then Endereco = Endereco & " e-mail: " & Trim(MyDrEmpresa("EndEntrega"))

        p.AddCB_MM(12, New Root.Reports.RepString(fs1, Endereco))
        p.AddCB_MM(18, New Root.Reports.RepString(font4, "Orçamento "))
        p.AddLT_MM(190, 7, New Root.Reports.RepString(fs1, TimeOfDay))
        p.AddLT_MM(190, 4, New Root.Reports.RepString(fs1, Today))


        If ConexaoEmpresa.State = ConnectionState.Open Then
            ConexaoEmpresa.Close()
        End If

        ' Horizontal rules are 200 mm long from x = 5, spanning the printable width used
        ' throughout the page.
        p.AddLT_MM(5, 20, New Root.Reports.RepLineMM(pn1, 200, 0))

        ' The header labels form a grid with rows every 4 mm (y 22 to 38) and columns at x 5, 90
        ' and 150; their values are drawn later at x 21, 107 and 163.
        p.AddLT_MM(5, 22, New Root.Reports.RepString(fs1, "Número:"))
        p.AddLT_MM(90, 22, New Root.Reports.RepString(fs1, "Vendedor:"))
        p.AddLT_MM(150, 22, New Root.Reports.RepString(fs1, "Data:"))

        p.AddLT_MM(5, 26, New Root.Reports.RepString(fs1, "Cliente:"))
        p.AddLT_MM(90, 26, New Root.Reports.RepString(fs1, "Fone:"))
        p.AddLT_MM(150, 26, New Root.Reports.RepString(fs1, "Contato:"))

        p.AddLT_MM(5, 30, New Root.Reports.RepString(fs1, "Endereço:"))
        p.AddLT_MM(90, 30, New Root.Reports.RepString(fs1, "Cep:"))
        p.AddLT_MM(150, 30, New Root.Reports.RepString(fs1, "Estado:"))


        p.AddLT_MM(5, 34, New Root.Reports.RepString(fs1, "Bairro:"))
        p.AddLT_MM(90, 34, New Root.Reports.RepString(fs1, "Cidade:"))


        p.AddLT_MM(5, 38, New Root.Reports.RepString(fs1, "CNPJ:"))
        p.AddLT_MM(90, 38, New Root.Reports.RepString(fs1, "Inscr.Est:"))
        p.AddLT_MM(150, 38, New Root.Reports.RepString(fs1, "Representante:"))



        ' An empty quote-number box falls back to UltimoOrçamento1.
        If tbPedido1.CanFocus Then
            If txtPedNumTB1.Text = "" Then
                NumeroOrçamento = UltimoOrçamento1
            Else
                NumeroOrçamento = txtPedNumTB1.Text
            End If
        End If

        ' OleDb binds parameters by position, not by name, so the order of AddWithValue calls must
        ' match the order of the ? markers.
        Sql = "Select * from orçamentos where número = ?"

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@numero", Val(NumeroOrçamento))
        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()

        MyDR = cmd.ExecuteReader
        ' If the quote row is missing, these shared fields keep whatever they held from an earlier
        ' call.
        If MyDR.Read Then
            iData = MyDR("data")
            iCvendedor = MyDR("vendedor")
            iCodCliente = MyDR("cliente")
            ObsPedido = MyDR("Obs")
            PedidoCliente = MyDR("anotação3")
            DataEntregaOrçamento = Trim(MyDR("prazo"))
            StatusPedido = MyDR("label22")
        End If
        MyDR.Close()


        ' The vendedor value stored on the quote is printed as it is; no lookup to a seller name
        ' is done.
        iVendedorNome = iCvendedor

        Sql = "Select codigo,tipo from tipopedido where codigo = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        ' If() substitutes an empty string when StatusPedido is Nothing; the type code is then
        ' replaced by its description, or by "Não Catalogado" when no tipopedido row matches.
        cmd.Parameters.AddWithValue("@codigo", If(StatusPedido, ""))
        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            StatusPedido = Trim(MyDR!tipo)
        Else
            StatusPedido = "Não Catalogado"
        End If
        MyDR.Close()

        Sql = "Select codigocliente,RazaoSocial,CgcCpf,Rg_inscr,Email from clientes where CodigoCliente = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@codcli", Val(iCodCliente))
        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            iRazaoSocial = MyDR("RazaoSocial")
            iCgcCpf = MyDR("CgcCpf")
            iRgInscr = MyDR("rg_inscr")
            iEmail = MyDR("email")
            CódigoCliente = MyDR("codigocliente")
        Else
            ' For an unknown client, iEmail is set to DBNull so that the e-mail line later takes
            ' its null branch.
            iRazaoSocial = "" : iCgcCpf = "" : iRgInscr = "" : iEmail = DBNull.Value
        End If
        MyDR.Close()

        Sql = "Select Telefone, Contato from telefones where codcli = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@codcli", Val(iCodCliente))
        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()

        MyDR = cmd.ExecuteReader
        ' Only the first phone row found for the client is used.
        If MyDR.Read Then
            iTelefone = MyDR("Telefone")
            iContato = MyDR("Contato")
        Else
            iTelefone = "" : iContato = ""
        End If
        MyDR.Close()

        Sql = "Select Rua, Numero, CEP, Estado, Bairro, Cidade,complemento from enderecos where codcli = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@codcli", Val(iCodCliente))
        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()

        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            ' A client code of 0 prints a blank address even when an enderecos row exists; when no
            ' row exists at all, the address fields become single spaces and name, phone and
            ' contact are cleared as well.
            If iCodCliente = 0 Then
                iRua = ""
                iNumero = ""
                iCEP = ""
                iEstado = ""
                iBairro = ""
                iCidade = ""
                iComplemento = ""
            Else
                iRua = MyDR("Rua")
                iNumero = MyDR("numero")
                iCEP = MyDR("CEP")
                iEstado = MyDR("Estado")
                iBairro = MyDR("Bairro")
                iCidade = MyDR("cidade")
                iComplemento = MyDR("complemento")
            End If
        Else
            iRua = " "
            iNumero = " "
            iCEP = " "
            iEstado = " "
            iBairro = " "
            iCidade = " "
            iComplemento = " "
            iRazaoSocial = ""
            iTelefone = ""
            iContato = ""
        End If
        MyDR.Close()

        p.AddLT_MM(21, 22, New Root.Reports.RepString(fs1, NumeroOrçamento))
        p.AddLT_MM(107, 22, New Root.Reports.RepString(fs1, iVendedorNome))
        p.AddLT_MM(163, 22, New Root.Reports.RepString(fs1, iData))
 

        p.AddLT_MM(21, 26, New Root.Reports.RepString(fs1, CódigoCliente & " - " & iRazaoSocial))
        ' Reader values may be DBNull, so each field prints a placeholder pattern instead when
        ' null.
        If IsDBNull(iTelefone) Then
            p.AddLT_MM(107, 26, New Root.Reports.RepString(fs1, "(xxx)xxxx-xxxx"))
        Else
            p.AddLT_MM(107, 26, New Root.Reports.RepString(fs1, iTelefone))
        End If
        If IsDBNull(iContato) Then
            p.AddLT_MM(162.5, 26, New Root.Reports.RepString(fs1, ""))
        Else
            p.AddLT_MM(162.5, 26, New Root.Reports.RepString(fs1, iContato))
        End If
        ' The "XXX" placeholder is used only when both street and number are null.
        If IsDBNull(iRua) And IsDBNull(iNumero) Then
            p.AddLT_MM(21, 30, New Root.Reports.RepString(fs1, "XXX"))
        Else
            p.AddLT_MM(21, 30, New Root.Reports.RepString(fs1, Trim(iRua) & ", " & Trim(iNumero) & " " & Trim(iComplemento)))
        End If
        If IsDBNull(iCEP) Then
            p.AddLT_MM(107, 30, New Root.Reports.RepString(fs1, "_____-___"))
        Else
            p.AddLT_MM(107, 30, New Root.Reports.RepString(fs1, iCEP))
        End If

        If IsDBNull(iEstado) Then
            p.AddLT_MM(163, 30, New Root.Reports.RepString(fs1, "XX"))
        Else
            p.AddLT_MM(163, 30, New Root.Reports.RepString(fs1, iEstado))
        End If

        If IsDBNull(iBairro) Then
            p.AddLT_MM(21, 34, New Root.Reports.RepString(fs1, "XXX"))
        Else
            p.AddLT_MM(21, 34, New Root.Reports.RepString(fs1, iBairro))
        End If
        If IsDBNull(iCidade) Then
            p.AddLT_MM(107, 34, New Root.Reports.RepString(fs1, "XXX"))
        Else
            p.AddLT_MM(107, 34, New Root.Reports.RepString(fs1, iCidade))
        End If
        ' A null CNPJ/CPF prints as an empty string.
        p.AddLT_MM(21, 38, New Root.Reports.RepString(fs1, If(IsDBNull(iCgcCpf), "", CStr(iCgcCpf))))
        If IsDBNull(iRgInscr) Then
            p.AddLT_MM(107, 38, New Root.Reports.RepString(fs1, "xx.xxx.xxx-x"))
        Else
            p.AddLT_MM(107, 38, New Root.Reports.RepString(fs1, iRgInscr))
        End If

        p.AddLT_MM(173, 38, New Root.Reports.RepString(fs1, NomeRepresentante))


        ' Without an e-mail, the client order reference moves to x = 89 and the order type is not
        ' printed at all.
        If IsDBNull(iEmail) Then
            p.AddLT_MM(5, 41, New Root.Reports.RepString(fs1, "e-mail   : "))
            p.AddLT_MM(89, 41, New Root.Reports.RepString(fs1, " Pedido Cliente: " & PedidoCliente))
        Else
            p.AddLT_MM(5, 41, New Root.Reports.RepString(fs1, "e-mail   : " & iEmail))
            p.AddLT_MM(107, 41, New Root.Reports.RepString(fs1, "Pedido Cliente: " & PedidoCliente))
            p.AddLT_MM(149, 41, New Root.Reports.RepString(fs1, " Tipo: " & StatusPedido))
        End If

        p.AddLT_MM(5, 45, New Root.Reports.RepString(fs1, "Obs: " & ObsPedido))
        p.AddLT_MM(5, 48, New Root.Reports.RepLineMM(pn1, 200, 0)) 'Linha

        p.AddLT_MM(4, 51, New Root.Reports.RepString(fs1, "Condição Pagto:"))            'Condições de Pagamento
        p.AddLT_MM(150, 51, New Root.Reports.RepString(fs1, "Data Entrega: " & DataEntregaOrçamento))

        p.AddLT_MM(4, 61, New Root.Reports.RepString(fs1, "Transportadora:"))  '''Transportadora
        p.AddLT_MM(150, 61, New Root.Reports.RepString(fs1, "Fone:"))

        ' The payment condition is looked up only when the combo box has text. The text-stored
        ' condition code is converted with Val inside the SQL to match the numeric condição
        ' código.
        If cboxCondPagtoTB1.Text.Trim <> "" Then

            Sql = "SELECT  condições.descrição, orçamentos.Condições FROM condições, orçamentos  "
            Sql = Sql & "WHERE  val(orçamentos.condições) = condições.código And orçamentos.número = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", Val(NumeroOrçamento))
            MyDR = cmd.ExecuteReader
            If MyDR.Read Then
                p.AddLT_MM(30, 51, New Root.Reports.RepString(fs1, MyDR("descrição")))
            Else
                ' A missing condition stops the whole printout: the connection is closed and no
                ' PDF is saved.
                MsgBox("Orçamento Não Localizado(verificar Condições de pagamento)", MsgBoxStyle.Critical)
                Conexao.Close()
                Exit Sub
            End If
            MyDR.Close()
        End If

        ' The carrier is matched the same way, through the numeric value of anotação1, and
        ' placeholders are printed when no carrier matches.
        Sql = "SELECT DISTINCT transportadora.empresa, transportadora.fone1, orçamentos.anotação1 FROM transportadora, orçamentos "
        Sql = Sql & "WHERE val(orçamentos.anotação1) = transportadora.código And orçamentos.número = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@numero", Val(NumeroOrçamento))
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            p.AddLT_MM(29, 61, New Root.Reports.RepString(fs1, MyDR("empresa")))
            If Not IsDBNull(MyDR("fone1")) Then p.AddLT_MM(161, 61, New Root.Reports.RepString(fs1, MyDR("fone1")))
        Else
            p.AddLT_MM(29, 61, New Root.Reports.RepString(fs1, "xxxxxx"))
            p.AddLT_MM(161, 61, New Root.Reports.RepString(fs1, "(xxx)xxxx-xxxx"))
        End If
        MyDR.Close()

        p.AddLT_MM(5, 66, New Root.Reports.RepLineMM(pn1, 200, 0)) 'Linha
        p.AddLT_MM(5, 67, New Root.Reports.RepLineMM(pn1, 200, 0)) 'Linha

        'REPORT Itens
        p.AddLT_MM(5, 69, New Root.Reports.RepString(Fonte2, "Qtde"))
        ' The column header x positions match the x positions used for the item values below.
        p.AddLT_MM(18, 69, New Root.Reports.RepString(Fonte2, "Código"))
        p.AddLT_MM(40, 69, New Root.Reports.RepString(Fonte2, "Descrição"))

        p.AddLT_MM(140, 69, New Root.Reports.RepString(Fonte2, "Local"))
        p.AddLT_MM(150, 69, New Root.Reports.RepString(Fonte2, " "))
        p.AddLT_MM(156, 69, New Root.Reports.RepString(Fonte2, " Valor Unitário"))
        p.AddLT_MM(176, 69, New Root.Reports.RepString(Fonte2, "Desconto"))
        p.AddLT_MM(199, 69, New Root.Reports.RepString(Fonte2, "Total"))


        p.AddLT_MM(5, 73, New Root.Reports.RepLineMM(pn1, 200, 0)) 'Linha
        p.AddLT_MM(5, 74, New Root.Reports.RepLineMM(pn1, 200, 0)) 'Linha

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        ' The inner join on produto = estoque_codigo lists only items with a matching product row,
        ' in lançamento order. Total is qte*valor minus discount, e.g. 3 × 10.00 − 2.00 = 28.00.
        Sql = "SELECT orça_itens.descricao,produto,estoque_codbarras,estoque_tabela,valor,qte,descto as desconto, qte*valor-desconto As Total,estoque_local FROM"
        Sql = Sql & " orça_itens,produtos WHERE número = ?  And produto = estoque_codigo order by lançamento  "

        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@numero", Val(NumeroOrçamento))
        MyDR = cmd.ExecuteReader

        ' Item rows start at y = 76 mm, just below the double rule at 73/74, and advance 5 mm
        ' each.
        i = 76
        q = 0
        ' DescontoTotal collects the positive discounts of the listed lines and is added back to
        ' form the subtotal.
        DescontoTotal = 0

        Do While MyDR.Read

            ' A line with a positive discount and zero unit value counts only as a discount: it is
            ' neither printed nor added to the quantity.
            If MyDR("desconto") > 0 And MyDR("valor") = 0 Then
                DescontoTotal = DescontoTotal + MyDR("desconto")
            Else
                If MyDR("desconto") > 0 And MyDR("valor") > 0 Then
                    DescontoTotal = DescontoTotal + MyDR("desconto")
                End If

                ' q sums quantities, not lines, so two lines with qte 3 and 1.5 give "4.5 Itens".
                q = q + MyDR("qte")
                Dim iDescricao1 As String = MyDR("descricao")
                Dim iPrdId As String = MyDR("Produto")

                ' A null bar code is stored in the shared CodBarras as an empty string.
                If IsDBNull(MyDR("estoque_codbarras")) Then
                    CodBarras = ""
                Else
                    CodBarras = MyDR("estoque_codbarras")
                End If

                p.AddRT_MM(13, i, New Root.Reports.RepString(Fonte3, MyDR("QTE"))) 'Qtde
                p.AddLT_MM(18, i, New Root.Reports.RepString(Fonte3, iPrdId)) 'Cod
                ' Descriptions are cut to their first 60 characters to fit before the Local
                ' column.
                p.AddLT_MM(40, i, New Root.Reports.RepString(Fonte3, Mid(iDescricao1, 1, 60))) 'Descrição
                ' Reassigning cmd here does not affect the outer loop, because MyDR was already
                ' produced by the earlier command; a second reader on the same connection is
                ' opened for each item's location.
                Sql = "SELECT código,descrição FROM localização WHERE código = ?"
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("@local", MyDR("estoque_local"))
                MydrLocal = cmd.ExecuteReader
                If MydrLocal.Read Then
                    ' The right-aligned columns are drawn at i + 2, and the left-aligned ones at
                    ' i.
                    p.AddRightMM(148, i + 2, New Root.Reports.RepString(Fonte3, MydrLocal("descrição")))
                End If
                MydrLocal.Close()

                ' The format mask "###,##0.00" gives grouped thousands and two decimals, e.g.
                ' 1234.5 becomes 1,234.50 (separators follow the current culture).
                p.AddRightMM(173, i + 2, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("valor"), "###,##0.00")))
                p.AddRightMM(187, i + 2, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("desconto"), "###,##0.00")))
                p.AddRightMM(205, i + 2, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("Total"), "###,##0.00")))
                i = i + 5

                ' The break fires only on an exact match, which happens because i moves in 5 mm
                ' steps. The first page holds 42 lines (76 + 5 × 42 = 286), and later pages,
                ' starting at 6, hold 56 lines (6 + 5 × 56 = 286).
                If i = 286 Then

                    p.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pn1, 200, 0))
                    Pagina = Pagina + 1
                    ' The footer lands at y = 292, the same height as the final page footer.
                    p.AddCB_MM(197, i + 6, New Root.Reports.RepString(fs1, "Página. " & Pagina))
                    p.AddCB_MM(18, i + 6, New Root.Reports.RepString(fs1, "Orçamento: " & NumeroOrçamento))
                    ' The filled page stays in the report, and drawing continues on a fresh page
                    ' from the top.
                    p = New Root.Reports.Page(report)
                    i = 6

                End If
            End If

        Loop
        MyDR.Close()

        ' The closing rule sits 5 mm below the last item row, on whichever page is current.
        p.AddLT_MM(5, i + 5, New Root.Reports.RepLineMM(pn1, 200, 0))


        'ROTINA DE SUBTOTAIS DO ORÇAMENTO
        Sql = "SELECT sum(qte) as qte ,sum(valor) as valor ,sum(descto) as desconto,sum((valor*qte)-descto) as total" & vbTab & "FROM `orça_itens` where número = ?"

        ' The totals query sums orça_itens alone, without the product join. SubTotal is the summed
        ' line totals plus the loop's DescontoTotal, e.g. 28.00 + 2.00 = 30.00, while the printed
        ' discount is the SQL sum of descto.
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", Val(NumeroOrçamento))
            MyDR = cmd.ExecuteReader
            If MyDR.Read Then
                p.AddRightMM(188, i + 9, New Root.Reports.RepString(Fonte3, "SubTotal    R$ "))
                p.AddRightMM(188, i + 13, New Root.Reports.RepString(Fonte3, "Descontos    R$ "))
                p.AddRightMM(188, i + 17, New Root.Reports.RepString(Fonte3, "Total     R$ "))

                p.AddRightMM(205, i + 9, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("total") + DescontoTotal, "###,##0.00")))
                p.AddRightMM(205, i + 13, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("desconto"), "###,##0.00")))
                p.AddRightMM(205, i + 17, New Root.Reports.RepString(Fonte3, VB6.Format(MyDR("total"), "###,##0.00")))
                p.AddRightMM(156, i + 9, New Root.Reports.RepString(Fonte3, q & " Itens"))

            End If
            MyDR.Close()

        Catch ex As Exception
            ' A failure here only shows a message; the rest of the page is still drawn and the PDF
            ' is still saved.
            MsgBox("Erro Na Leitura do Total do Orçamento. " & Err.Description)
        End Try

        ' The signature block is positioned relative to i so that it follows the items. The client
        ' name comes from the form's text box, not from the clientes query.
        p.AddLT_MM(5, i + 20, New Root.Reports.RepLineMM(pn1, 200, 0))
        p.AddLT_MM(5, i + 22, New Root.Reports.RepString(Fonte3, "Cliente: " & txtNomeCliTB1.Text))      'Nome Cliente
        p.AddLT_MM(5, i + 27, New Root.Reports.RepString(Fonte3, "RG: " & iRgInscr))
        p.AddLT_MM(5, i + 45, New Root.Reports.RepLineMM(pn1, 80, 0))
        p.AddLT_MM(5, i + 50, New Root.Reports.RepString(Fonte3, "ASSINATURA E NOME LEGÍVEL DO CLIENTE"))

        ' The last page gets its footer at fixed positions, and the page counter makes its number
        ' one more than the number of earlier breaks.
        p.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pn1, 200, 0))
        Pagina = Pagina + 1
        p.AddCB_MM(197, 292, New Root.Reports.RepString(fs1, "Página. " & Pagina))
        p.AddCB_MM(18, 292, New Root.Reports.RepString(fs1, "Orçamento: " & NumeroOrçamento))

        ' The file name joins the quote number and the user code with no separator, e.g. quote 152
        ' and user 7 give "orçamento-1527.pdf".
        Txt = App_Path() & "\orçamento-" & NumeroOrçamento & CódigoDoUsuário & ".pdf"
        Try
            report.Save(Txt)
            ' Process.Start opens the saved file with the program associated with PDF files; a
            ' failure to save or open shows the message instead.
            System.Diagnostics.Process.Start(Txt)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Orçamento, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        ' A log line with the current time and quote number is written after the file handling,
        ' whether or not opening succeeded.
        log(String.Format(Now & " - Orçamento A4 Impresso " & NumeroOrçamento), App_Path() & "LOGwalleg.dat")

        ' The main connection is closed only on this normal exit path and on the payment-condition
        ' exit.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()

    End Sub

End Class
