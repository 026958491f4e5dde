' Builds a sales-order printout as a PDF and opens it. ImprimindoPedidoOS reads the order number
' from txtPedNumTB1 and loads the order header through Opedidos.ConsultarPedidoItens. It then
' resolves the seller, representative, order type, client, phone, address and company with
' parameterized OleDb queries on Conexao, keeping the results in shared form fields. Next it draws
' two copies of the order, one below the other, on a single Root.Reports page. Each copy has a
' header block, an item table padded to a fixed height and a totals block, placed by a running
' vertical position n in millimetres. The page is saved under the application folder and opened
' with the system's default viewer.
Imports Root.Reports
Imports System.Data.OleDb
Imports System.Data
Imports Pedidos.Model.Validacao
Imports Pedidos.Model

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs the order number in txtPedNumTB1 and a filled order grid. The shared fields it fills,
    ''' such as iVendedorNome, iRazaoSocial and StatusPedido, are overwritten on every call, and
    ''' both printed copies read them.
    ''' </summary>
    Sub ImprimindoPedidoOS()


        ' When SelecionarImpressora is "S" the printer dialog is shown first. Its result is not
        ' checked, so the PDF is produced either way.
        If SelecionarImpressora = "S" Then
            ImprimeCupomDialog.ShowDialog()
        End If

        Dim ws_status As String = ""
        ' A fresh second connection used for the per-item location lookups; it is closed at the
        ' end of the method.
        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' An empty order grid ends the method before any query runs, restoring the normal cursor.
        If DataGridviewPedido1.Rows.Count = 0 Then Cursor = System.Windows.Forms.Cursors.Default : Exit Sub


        ' Loads the order's items by the typed number; a Nothing result ends the method with a
        ' message and the default cursor.
        ListadePedidos = Opedidos.ConsultarPedidoItens(txtPedNumTB1.Text)

        If ListadePedidos Is Nothing Then
            MsgBox("Pedido Não Encontrado. " & Err.Description)
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        ' Header values (date, seller, client, representative, customer order reference, notes and
        ' order type code) are taken from the first element only.
        iData = ListadePedidos(0).data
        iCvendedor = CStr(ListadePedidos(0).vendedor)
        iCodCliente = CStr(ListadePedidos(0).cliente)
        IcodRepresentante = ListadePedidos(0).Representante
        PedidoCliente = ListadePedidos(0).SeuPedido
        ObsPedido = ListadePedidos(0).obs
        StatusPedido = ListadePedidos(0).TipoPedido
        ' Looks up the seller's name by code, printing "Não Catalogado" when no row matches. Each
        ' reader is closed before the next command runs on the same connection.
        Sql = "Select Nome from vendedores where código = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", iCvendedor)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            iVendedorNome = MyDR.Item("nome")
        Else
            iVendedorNome = ("Não Catalogado")
        End If
        MyDR.Close()
        ' Same lookup on the vendedores table, this time for the representative's code.
        Sql = "Select Nome from vendedores where código = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", IcodRepresentante)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            NomeRepresentante = MyDR.Item("Nome")
        Else
            NomeRepresentante = ("Não Catalogado")
        End If
        MyDR.Close()

        ' StatusPedido & "" turns a Nothing type code into an empty string before it is bound. The
        ' code is then replaced by the trimmed type description, or by "Não Catalogado" when no
        ' row matches.
        Sql = "Select codigo,tipo from tipopedido where codigo = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", StatusPedido & "")
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            StatusPedido = Trim(MyDR.Item("tipo"))
        Else
            StatusPedido = ("Não Catalogado")
        End If
        MyDR.Close()

        ' One PDF report with a single page; both copies of the order are drawn on this page.
        Dim rep As Report = New Root.Reports.Report(New Root.Reports.PdfFormatter())
        Dim pg As Root.Reports.Page
        pg = New Root.Reports.Page(rep)
        Dim n, i As Integer
        i = 0
        n = 41

        ' Dir returns an empty string when the file is missing, so the 50 by 20 mm logo is added
        ' only if Imagens\Logo.jpg exists under the application folder.
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Dim ws_Logo = App_Path() & "\Imagens\Logo.jpg"
            Call pg.AddCB_MM(30, 20, New Root.Reports.RepImageMM(ws_Logo, 50, 20))
        End If

        ' The client lookup uses the shared CódigoCliente, which a match overwrites with the
        ' stored code that the phone and address queries then reuse. With no match, the text
        ' fields become empty and iEmail becomes DBNull, which later leaves out the email text and
        ' the Tipo field.
        Sql = "Select codigocliente,RazaoSocial,CgcCpf,Rg_inscr,Email,classificação from clientes where CodigoCliente = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", CódigoCliente)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            iRazaoSocial = MyDR.Item("RazaoSocial")
            iCgcCpf = MyDR.Item("CgcCpf")
            iRgInscr = MyDR.Item("rg_inscr")
            iEmail = MyDR.Item("email")
            CódigoCliente = MyDR.Item("codigocliente")
        Else
            iRazaoSocial = "" : iCgcCpf = "" : iRgInscr = "" : iEmail = DBNull.Value
        End If
        MyDR.Close()
        ' Only the first phone row found for the client is used; with none, phone and contact
        ' print empty.
        Sql = "Select Telefone, Contato from telefones where codcli = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", CódigoCliente)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            iTelefone = MyDR.Item("Telefone")
            iContato = MyDR.Item("Contato")

        Else
            iTelefone = "" : iContato = ""
        End If
        MyDR.Close()
        ' Only the first address row is used. Null columns become a single space (numero becomes
        ' 0) so the concatenations below work, and Trim later removes those spaces.
        Sql = "Select Rua, Numero, CEP, Estado, Bairro, Cidade,complemento from enderecos where codcli = ?"
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", CódigoCliente)
        If Conexao.State = ConnectionState.Closed Then
            cmd.Connection.Open()
        End If
        MyDR = cmd.ExecuteReader
        If MyDR.Read Then
            If IsDBNull(MyDR.Item("rua")) Then
                iRua = " "
            Else
                iRua = MyDR.Item("Rua")
            End If
            If IsDBNull(MyDR.Item("numero")) Then
                iNumero = 0
            Else
                iNumero = MyDR.Item("numero")
            End If
            If IsDBNull(MyDR.Item("CEP")) Then
                iCEP = " "
            Else
                iCEP = MyDR.Item("CEP")
            End If
            If IsDBNull(MyDR.Item("Estado")) Then
                iEstado = " "
            Else
                iEstado = MyDR.Item("Estado")
            End If
            If IsDBNull(MyDR.Item("Bairro")) Then
                iBairro = " "
            Else
                iBairro = MyDR.Item("Bairro")
            End If
            If IsDBNull(MyDR.Item("cidade")) Then
                iCidade = " "
            Else
                iCidade = MyDR.Item("cidade")
            End If
            If IsDBNull(MyDR.Item("complemento")) Then
                iComplemento = " "
            Else
                iComplemento = MyDR.Item("complemento")
            End If
        Else
            iRua = " " : iNumero = 0 : iCEP = " " : iEstado = " " : iBairro = " " : iCidade = " " : iComplemento = " "
        End If
        MyDR.Close()

        ' The company supplies the printed heading; without it the method stops before anything is
        ' drawn or saved.
        Empresa = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' t, tt and ttt use Arial at 2, 4 and 2 mm, with tt and ttt bold. pequeno, tpequeno and
        ' ttpequeno use built-in standard font 3 at 1.8, 2.5 and 3.2 mm.
        Dim tahoma As Root.Reports.FontDef = New Root.Reports.FontDef(rep, "Arial")
        Dim tahomaPeq As Root.Reports.FontDef = New Root.Reports.FontDef(rep, CType(3, Root.Reports.FontDef.StandardFont))
        Dim t As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahoma, 2)
        Dim tt As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahoma, 4)
        tt.bBold = True
        Dim ttt As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahoma, 2)
        ttt.bBold = True
        Dim linha As Root.Reports.PenPropMM = New Root.Reports.PenPropMM(rep, 0.2, Color.Black)
        Dim linhaForte As Root.Reports.PenPropMM = New Root.Reports.PenPropMM(rep, 0.4, Color.Black)

        Dim Traços As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"


        Dim pequeno As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahomaPeq, 1.8)
        Dim tpequeno As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahomaPeq, 2.5)
        Dim ttpequeno As Root.Reports.FontPropMM = New Root.Reports.FontPropMM(tahomaPeq, 3.2)
        ' n is the running vertical position in millimetres from the page top; each printed line
        ' adds between 2 and 5 to it.
        n = 4

        ' The print date and time sit at x = 190 mm, 3 mm apart, above the centred company name,
        ' address, phone and title lines.
        pg.AddLT_MM(190, n, New Root.Reports.RepString(t, Today))
        n = n + 3
        pg.AddLT_MM(190, n, New Root.Reports.RepString(t, TimeOfDay))
        n = n + 2
        pg.AddCB_MM(5, New Root.Reports.RepString(tt, Empresa.Nome))
        n = n + 3
        ' Trimmed address parts are joined as "street,number - district - city - state CEP:zip".
        Dim EnderecoEmpresa As String = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        pg.AddCB_MM(n, New Root.Reports.RepString(t, EnderecoEmpresa))
        n = n + 3
        pg.AddCB_MM(n, New Root.Reports.RepString(t, "Fone: " & Empresa.Fone & "   e-mail: " & Empresa.EndEntrega))
        n = n + 5
        pg.AddCB_MM(n, New Root.Reports.RepString(ttpequeno, "Pedido de Venda"))


        n = n + 4
        ' Each rule is 200 mm long, starting at x = 5 mm.
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 2
        ' The header rows use three columns at x = 5, 110 and 150 mm, and each row advances n by
        ' 4.
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Pedido:" & txtPedNumTB1.Text & " - " & ws_Classificação))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Vendedor:" & iVendedorNome))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Data:" & iData))
        n = n + 4 ' devido linha acima
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Cliente: " & CódigoCliente & " - " & iRazaoSocial))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Fone: " & iTelefone))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Contato: " & iContato))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Endereço: " & Trim(iRua) & ", " & Trim(iNumero) & " " & Trim(iComplemento)))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Cep: " & iCEP))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Estado: " & iEstado))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Bairro: " & iBairro))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Cidade: " & iCidade))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "CNPJ: " & iCgcCpf))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Inscr.Est: " & iRgInscr))

        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Representante: " & NomeRepresentante))

        n = n + 4
        ' The Tipo field is drawn only when the client has an email value.
        If IsDBNull(iEmail) Then
            pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "e-mail           "))
            pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Pedido Cliente: " & PedidoCliente))
        Else
            pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "e-mail           " & iEmail))
            pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Pedido Cliente: " & PedidoCliente))
            pg.AddLT_MM(149, n, New Root.Reports.RepString(t, " Tipo: " & StatusPedido))
        End If
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Obs: " & ObsPedido))

        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 3
        ' Operation, carrier and payment terms come from the form's combo boxes as currently
        ' shown, not from the database.
        pg.AddLT_MM(4, n, New Root.Reports.RepString(t, "Tipo de Operação: " & cboxOperacaoTB1.Text))
        pg.AddLT_MM(70, n, New Root.Reports.RepString(t, "Transportadora: " & cboxTransporteTB1.Text))
        pg.AddLT_MM(130, n, New Root.Reports.RepString(t, "Condição Pagto:" & cboxCondPagtoTB1.Text))

        n = n + 3
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))

        n = n + 2
        ' Column headers for the item table; their x positions match the values each row draws
        ' below.
        pg.AddLT_MM(5, n, New Root.Reports.RepString(pequeno, "Qtde"))
        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, "Código"))
        pg.AddLT_MM(40, n, New Root.Reports.RepString(pequeno, "Descrição"))
        ' The fourth column shows the stock location when Fu_le_Meuini("Pedido", "ImprimirLocal",
        ' 3) upper-cases to "S", and the NCM code otherwise. The same test decides what each row
        ' prints there.
        If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
            pg.AddLT_MM(140, n, New Root.Reports.RepString(pequeno, "Local"))
        Else
            pg.AddLT_MM(140, n, New Root.Reports.RepString(pequeno, "NCM"))

        End If
        pg.AddLT_MM(150, n, New Root.Reports.RepString(pequeno, " "))
        pg.AddLT_MM(156, n, New Root.Reports.RepString(pequeno, " Valor Unitário"))
        pg.AddLT_MM(176, n, New Root.Reports.RepString(pequeno, "Desconto"))
        pg.AddLT_MM(199, n, New Root.Reports.RepString(pequeno, "Total"))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))


        ' Conexao must be open here because the item reader below runs directly on it.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        If ws_ordemPedido Is Nothing Then
            ws_ordemPedido = " produto,estoque_local "
        End If

        'rotina que acessa o arquivo de produtos para pegar descrição do item

        Sql = "SELECT estoque_descrição,descrição,produto,estoque_codbarras,estoque_tabela,valor,qte,desconto, qte*valor-desconto As Total,estoque_local,ncm FROM"
        ' Joins pedidos to produtos on the product code. Total is computed per row as
        ' qte*valor-desconto, so 3 × 10.00 − 2.00 gives 28.00.
        Sql = Sql & " pedidos,produtos WHERE número = ?  And produto = estoque_codigo  "
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", txtPedNumTB1.Text)
        MyDR = cmd.ExecuteReader()
        n = n + 3
        ' Total starts at 0 and sums the quantities of printed rows for the "Itens" count.
        ' DescontoTotal sums the discounts of every row.
        Dim Total As Decimal = Nothing
        DescontoTotal = 0
        'preenche detalhes do pedido
        ContaItens = 20
        ' ContaItens starts at 20 and drops by one per row read, so the padding loop below keeps
        ' the table 20 rows of 3 mm tall. With 5 rows, 15 blank rows add 45 mm; past 20 rows it
        ' goes negative and no padding is added.
        While MyDR.Read
            ContaItens = (ContaItens - 1)

            ' A row with a discount and a zero price only adds its discount to DescontoTotal. It
            ' is not printed, counted in Total or given a line, yet it still lowers ContaItens.
            If MyDR.Item("desconto") > 0 And MyDR.Item("valor") = 0 Then
                DescontoTotal = DescontoTotal + MyDR.Item("desconto")
            Else
                If MyDR.Item("desconto") > 0 And MyDR.Item("valor") > 0 Then
                    DescontoTotal = DescontoTotal + MyDR.Item("desconto")
                End If
                ' Quantities add up, so rows with qte 2 and 3 give "5 Itens".
                Total = Total + (MyDR.Item("qte"))

                ' A null barcode becomes empty; otherwise the barcode is trimmed and a space is
                ' appended.
                If IsDBNull(MyDR.Item("estoque_codbarras")) Then
                    CodBarras = ""
                Else

                    CodBarras = Trim(MyDR.Item("estoque_codbarras")) & " "
                End If
                ' The quantity is right-aligned at 13 mm so it ends before the code column at 18
                ' mm.
                pg.AddRT_MM(13, n, New Root.Reports.RepString(pequeno, MyDR.Item("QTE")))
                ' When Fu_le_Meuini("Pedido", "imprimirbarras", 3) upper-cases to "S" and the
                ' product has a barcode, the code column shows characters 9 to 13 of that barcode.
                ' For a 13-character barcode these are its last five characters. Otherwise the
                ' column shows the product code.
                If UCase(Fu_le_Meuini("Pedido", "imprimirbarras", 3)) = "S" Then
                    If Not Trim(CodBarras) = "" Then
                        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, Mid(CodBarras, 9, 5)))
                    Else
                        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, MyDR.Item("Produto")))
                    End If
                Else
                    pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, MyDR.Item("Produto")))

                End If
                ' The description is cut to its first 60 characters.
                pg.AddLT_MM(40, n, New Root.Reports.RepString(pequeno, Mid(MyDR.Item("estoque_descrição"), 1, 60)))
                If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
                    ' MyDR is still open on Conexao during this lookup, so it goes through the
                    ' separate ConexaoGarmevio connection.
                    If ConexaoGarmevio.State = ConnectionState.Closed Then
                        ConexaoGarmevio.Open()
                    End If
                    Sql = "SELECT código,descrição FROM localização WHERE código = ?"
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoGarmevio)
                    ' Finds the location description by the item's estoque_local; when none
                    ' matches, the column stays blank for that row.
                    cmd.Parameters.AddWithValue("?", MyDR.Item("estoque_local"))
                    MydrLocal = cmd.ExecuteReader()
                    If MydrLocal.Read Then
                        pg.AddRightMM(148, n, New Root.Reports.RepString(pequeno, MydrLocal.Item("descrição")))
                    End If
                    MydrLocal.Close()
                Else
                    ' A null NCM prints as an empty string.
                    pg.AddRightMM(148, n, New Root.Reports.RepString(pequeno, If(IsDBNull(MyDR.Item("ncm")), "", CStr(MyDR.Item("ncm")))))
                End If

                ' Amounts print with two decimals and thousands grouping, with separators set by
                ' the current culture, so 1234.5 shows as 1,234.50 or 1.234,50.
                pg.AddRightMM(173, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor"), "###,##0.00")))
                pg.AddRightMM(187, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("desconto"), "###,##0.00")))

                pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("Total"), "###,##0.00")))
                n = n + 3
            End If
        End While

        ' Closing Conexao ends the item query before the totals query reopens the connection.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
        ' Each pass moves n down 3 mm; the empty string drawn adds no visible text.
        For I = 1 To ContaItens
            n = n + 3
            pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, ""))
        Next
        n = n + 2


        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))


ReadTotal:
        ' The Do runs once: Exit Do follows the row with lançamento = 0 having been read and the
        ' totals drawn. When no such row comes back, or the query throws, the connection is
        ' closed and the totals are left out.
        Do
            ' The row with lançamento = 0 supplies the totals: its valor prints as Total and its
            ' desconto as Descontos. SubTotal adds DescontoTotal back, so valor 90.00 with
            ' DescontoTotal 10.00 prints SubTotal 100.00 and Total 90.00.
            Sql = "Select Qte, valor, desconto from pedidos where número = ? and  lançamento = 0 "

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            Try
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", txtPedNumTB1.Text)
                'Calcula total de itens na Nota

                MyDR = cmd.ExecuteReader
                If MyDR.Read Then
                    n = n + 3
                    pg.AddLT_MM(5, n, New Root.Reports.RepString(pequeno, "VIDROS NÃO TEM GARANTIA"))
                    ' Here Total is the quantity sum from the item loop, not a money amount.
                    pg.AddRightMM(140, n, New Root.Reports.RepString(pequeno, Total & " Itens"))
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "SubTotal"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor") + DescontoTotal, "###,##0.00")))

                    n = n + 3
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "Descontos"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("desconto"), "###,##0.00")))
                    n = n + 3
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "Total"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor"), "###,##0.00")))
                    MyDR.Close()
                    Exit Do
                End If
            Catch ex As Exception
                MsgBox("Erro Na Leitura do Total do Pedido. " & Err.Description)

            End Try
            Conexao.Close()
            Exit Do
        Loop

        ' The second copy starts 8 mm below the first copy's totals, on the same page.
        n = n + 4
        ' Resets the quantity sum to 0, so the second copy's "Itens" count does not include the
        ' first copy's.
        Total = Nothing
        n = n + 4
        ' The second copy's header repeats the first one's fields and layout, positioned relative
        ' to n.
        pg.AddLT_MM(190, n, New Root.Reports.RepString(t, Today))
        n = n + 3
        pg.AddLT_MM(190, n, New Root.Reports.RepString(t, TimeOfDay))
        n = n + 2
        pg.AddCB_MM(n, New Root.Reports.RepString(tt, Empresa.Nome))
        n = n + 3
        EnderecoEmpresa = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        pg.AddCB_MM(n, New Root.Reports.RepString(t, EnderecoEmpresa))
        n = n + 3
        pg.AddCB_MM(n, New Root.Reports.RepString(t, "Fone: " & Empresa.Fone & "   e-mail: " & Empresa.EndEntrega))
        n = n + 5
        pg.AddCB_MM(n, New Root.Reports.RepString(ttpequeno, "Pedido de Venda"))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 2
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Pedido:" & txtPedNumTB1.Text & " - " & ws_Classificação))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Vendedor:" & iVendedorNome))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Data:" & iData))
        n = n + 4 ' devido linha acima
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Cliente: " & CódigoCliente & " - " & iRazaoSocial))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Fone: " & iTelefone))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Contato: " & iContato))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Endereço: " & Trim(iRua) & ", " & Trim(iNumero) & " " & Trim(iComplemento)))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Cep: " & iCEP))
        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Estado: " & iEstado))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Bairro: " & iBairro))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Cidade: " & iCidade))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "CNPJ: " & iCgcCpf))
        pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Inscr.Est: " & iRgInscr))

        pg.AddLT_MM(150, n, New Root.Reports.RepString(t, "Representante: " & NomeRepresentante))

        n = n + 4
        If IsDBNull(iEmail) Then
            pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "e-mail           "))
            pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Pedido Cliente: " & PedidoCliente))
        Else
            pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "e-mail           " & iEmail))
            pg.AddLT_MM(110, n, New Root.Reports.RepString(t, "Pedido Cliente: " & PedidoCliente))
            pg.AddLT_MM(149, n, New Root.Reports.RepString(t, " Tipo: " & StatusPedido))
        End If
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepString(t, "Obs: " & ObsPedido))

        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 3
        pg.AddLT_MM(4, n, New Root.Reports.RepString(t, "Tipo de Operação: " & cboxOperacaoTB1.Text))
        pg.AddLT_MM(70, n, New Root.Reports.RepString(t, "Transportadora: " & cboxTransporteTB1.Text))
        pg.AddLT_MM(130, n, New Root.Reports.RepString(t, "Condição Pagto:" & cboxCondPagtoTB1.Text))

        n = n + 3
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 2
        pg.AddLT_MM(5, n, New Root.Reports.RepString(pequeno, "Qtde"))
        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, "Código"))
        pg.AddLT_MM(40, n, New Root.Reports.RepString(pequeno, "Descrição"))
        If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
            pg.AddLT_MM(140, n, New Root.Reports.RepString(pequeno, "Local"))
        Else
            pg.AddLT_MM(140, n, New Root.Reports.RepString(pequeno, "NCM"))

        End If
        pg.AddLT_MM(150, n, New Root.Reports.RepString(pequeno, " "))
        pg.AddLT_MM(156, n, New Root.Reports.RepString(pequeno, " Valor Unitário"))
        pg.AddLT_MM(176, n, New Root.Reports.RepString(pequeno, "Desconto"))
        pg.AddLT_MM(199, n, New Root.Reports.RepString(pequeno, "Total"))
        n = n + 4
        pg.AddLT_MM(5, n, New Root.Reports.RepLineMM(linha, 200, 0))


        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        If ws_ordemPedido Is Nothing Then
            ws_ordemPedido = " produto,estoque_local "
        End If

        'rotina que acessa o arquivo de produtos para pegar descrição do item

        Sql = "SELECT estoque_descrição,descrição,produto,estoque_codbarras,estoque_tabela,valor,qte,desconto, qte*valor-desconto As Total,estoque_local,ncm FROM"
        Sql = Sql & " pedidos,produtos WHERE número = ?  And produto = estoque_codigo  "
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("?", txtPedNumTB1.Text)
        MyDR = cmd.ExecuteReader()
        n = n + 3

        ' DescontoTotal is reset so the second SubTotal sums only this pass over the items.
        DescontoTotal = 0
        'preenche detalhes do pedido
        ContaItens = 20
        ' Same item loop as the first copy, with ContaItens reset to 20 for its own padding.
        While MyDR.Read
            ContaItens = (ContaItens - 1)

            If MyDR.Item("desconto") > 0 And MyDR.Item("valor") = 0 Then
                DescontoTotal = DescontoTotal + MyDR.Item("desconto")
            Else
                If MyDR.Item("desconto") > 0 And MyDR.Item("valor") > 0 Then
                    DescontoTotal = DescontoTotal + MyDR.Item("desconto")
                End If
                Total = Total + (MyDR.Item("qte"))

                If IsDBNull(MyDR.Item("estoque_codbarras")) Then
                    CodBarras = ""
                Else

                    CodBarras = Trim(MyDR.Item("estoque_codbarras")) & " "
                End If
                pg.AddRT_MM(13, n, New Root.Reports.RepString(pequeno, MyDR.Item("QTE")))
                If UCase(Fu_le_Meuini("Pedido", "imprimirbarras", 3)) = "S" Then
                    If Not Trim(CodBarras) = "" Then
                        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, Mid(CodBarras, 9, 5)))
                    Else
                        pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, MyDR.Item("Produto")))
                    End If
                Else
                    pg.AddLT_MM(18, n, New Root.Reports.RepString(pequeno, MyDR.Item("Produto")))

                End If
                pg.AddLT_MM(40, n, New Root.Reports.RepString(pequeno, Mid(MyDR.Item("estoque_descrição"), 1, 60)))
                If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
                    If ConexaoGarmevio.State = ConnectionState.Closed Then
                        ConexaoGarmevio.Open()
                    End If
                    Sql = "SELECT código,descrição FROM localização WHERE código = ?"
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoGarmevio)
                    cmd.Parameters.AddWithValue("?", MyDR.Item("estoque_local"))
                    MydrLocal = cmd.ExecuteReader()
                    If MydrLocal.Read Then
                        ' In this copy the fourth column and the three amount columns are drawn 2
                        ' mm below the row's quantity, code and description.
                        pg.AddRightMM(148, n + 2, New Root.Reports.RepString(pequeno, MydrLocal.Item("descrição")))
                    End If
                    MydrLocal.Close()
                Else
                    pg.AddRightMM(148, n + 2, New Root.Reports.RepString(pequeno, If(IsDBNull(MyDR.Item("ncm")), "", CStr(MyDR.Item("ncm")))))
                End If

                pg.AddRightMM(173, n + 2, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor"), "###,##0.00")))
                pg.AddRightMM(187, n + 2, New Root.Reports.RepString(pequeno, Format(MyDR.Item("desconto"), "###,##0.00")))

                pg.AddRightMM(205, n + 2, New Root.Reports.RepString(pequeno, Format(MyDR.Item("Total"), "###,##0.00")))
                n = n + 3
            End If
        End While

        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
        For I = 1 To ContaItens
            n = n + 3
            pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, ""))
        Next
        ' The closing rule is drawn 2 mm under the last padded row, then n moves down 3 mm.
        pg.AddLT_MM(5, n + 2, New Root.Reports.RepLineMM(linha, 200, 0))
        n = n + 3

ReadTotal2:
        ' Same single-pass totals read as in the first copy. On success MyDR is left open, and
        ' Conexao is closed further down.
        Do
            Sql = "Select Qte, valor, desconto from pedidos where número = ? and  lançamento = 0 "

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            Try
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", txtPedNumTB1.Text)
                'Calcula total de itens na Nota

                MyDR = cmd.ExecuteReader
                If MyDR.Read Then
                    n = n + 3
                    pg.AddLT_MM(5, n, New Root.Reports.RepString(pequeno, "VIDROS NÃO TEM GARANTIA"))
                    pg.AddRightMM(140, n, New Root.Reports.RepString(pequeno, Total & " Itens"))
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "SubTotal"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor") + DescontoTotal, "###,##0.00")))

                    n = n + 3
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "Descontos"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("desconto"), "###,##0.00")))
                    n = n + 3
                    pg.AddLT_MM(170, n, New Root.Reports.RepString(pequeno, "Total"))
                    pg.AddRightMM(205, n, New Root.Reports.RepString(pequeno, Format(MyDR.Item("valor"), "###,##0.00")))
                    Exit Do
                End If
            Catch ex As Exception
                MsgBox("Erro Na Leitura do Total do Pedido. " & Err.Description)

            End Try
            Conexao.Close()
            Exit Do
        Loop



        Try
            ' The file name includes the machine name, so each workstation writes its own PDF in
            ' the application folder. Process.Start opens it with the viewer tied to .pdf files. A
            ' failure in saving or opening shows a message, and the method carries on.
            rep.Save(App_Path() & "\pedidos-" & Environment.MachineName & ".pdf")
            System.Diagnostics.Process.Start(App_Path() & "\pedidos-" & Environment.MachineName & ".pdf")
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        ' Conexao can still be open here after a successful second totals read; both connections
        ' are closed before the cursor is restored.
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
        ConexaoGarmevio.Close()

        Cursor = System.Windows.Forms.Cursors.Default

    End Sub

End Class
