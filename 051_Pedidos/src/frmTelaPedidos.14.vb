' Builds an A4 PDF of the sales orders chosen on FrmRelatóriosPedidos, with one block of pages per
' order, then saves and opens it. ImprimindoRelatórioPedidoA4 turns the form's filters into extra
' SQL clauses and gets the order list from Opedidos, either by date period or by number range. For
' each order it runs lookups on the shared Conexao for seller, representative, order type,
' customer, phone, address, region, payment condition, operation and carrier, and then lists the
' items. Results pass through fields declared outside this method, such as iRazaoSocial,
' StatusPedido and MyDR, so each order overwrites what the previous one left. Conexao is closed
' after each order's items and reopened by the next order's first lookups. Any error while
' building pages closes it and rethrows before anything is saved.
Imports System.Data.OleDb
Imports System.IO
Imports Pedidos.Wspredis
Imports com.Bematech.Impressora
Imports Root.Reports
Imports System.Drawing.Color
Imports BarcodeLib
Imports Pedidos.Model
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTelaPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects FrmRelatóriosPedidos to hold the chosen filters with CheckPeríodo or Checkfaixa
    ''' checked; otherwise it warns and returns before any page is built.
    ''' </summary>
    Sub ImprimindoRelatórioPedidoA4()
        '*********************************** Relatório em PDF
        Dim Descrição As String
        Descrição = ""
        ModuloPedidos.ConexaoGarmevio = New OleDbConnection(ModuloPedidos.ConnectionString)
        ' The printer dialog is shown modally only when SelecionarImpressora is "S"; the report is
        ' built after it closes.
        If ModuloPedidos.SelecionarImpressora = "S" Then
            ImprimeCupomDialog.ShowDialog()
        End If

        '*************************************
        Dim SQLLIMPA As String
        ' SQLLIMPA collects optional filter clauses, each starting with " and ", which the
        ' Opedidos query methods receive as a suffix; e.g. customer 15 and product 220 give " and
        ' cliente=15 and produto=220".
        SQLLIMPA = ""

        ' Val yields 0 for empty or non-numeric text, so such fields add no clause and only
        ' positive codes filter.
        If Val(FrmRelatóriosPedidos.txtCodCli.Text) > 0 Then SQLLIMPA = " and cliente=" & Val(FrmRelatóriosPedidos.txtCodCli.Text)
        If Val(FrmRelatóriosPedidos.TxtProduto.Text) > 0 Then SQLLIMPA = SQLLIMPA + " and produto=" & Val(FrmRelatóriosPedidos.TxtProduto.Text.Trim)
        ' For the combos, a SelectedValue of 0 means no filter, the same as an empty code field.
        If FrmRelatóriosPedidos.ComboVendedor.SelectedValue > 0 Then SQLLIMPA = SQLLIMPA + " and vendedor=" & FrmRelatóriosPedidos.ComboVendedor.SelectedValue
        ' The region filter also adds the join condition pedidos.cliente=clientes.codigocliente,
        ' so this clause names the clientes table alongside pedidos.
        If FrmRelatóriosPedidos.ComboRegião.SelectedValue > 0 Then SQLLIMPA = SQLLIMPA + " and pedidos.cliente=clientes.codigocliente and clientes.regiao =" & FrmRelatóriosPedidos.ComboRegião.SelectedValue
        If FrmRelatóriosPedidos.ComboTransportadora.SelectedValue > 0 Then SQLLIMPA = SQLLIMPA + " and transporte=" & FrmRelatóriosPedidos.ComboTransportadora.SelectedValue
        ' The type test looks at the combo's Text but inserts its SelectedValue; & "" turns
        ' Nothing into an empty string, and Replace doubles single quotes so the value stays
        ' inside the SQL literal.
        If FrmRelatóriosPedidos.ComboTipo.Text.Trim <> "" Then SQLLIMPA = SQLLIMPA + " and tipopedido='" & Replace(FrmRelatóriosPedidos.ComboTipo.SelectedValue & "", "'", "''") & "'"
        '*************************************
        '07/08/2017

        If FrmRelatóriosPedidos.ComboStatus.Text <> "" Then SQLLIMPA = SQLLIMPA + " and statuspedido='" & Replace(FrmRelatóriosPedidos.ComboStatus.SelectedValue & "", "'", "''") & "'"
        '**************************************************
        '08/01/2010
        Dim DataIni As String, DataFin As String
        ' Reorders the short date string by fixed positions and expects a dd/mm/yyyy layout:
        ' characters 7 to 10 are the year, 4 to 5 the month and 1 to 2 the day, which gives
        ' yyyy/mm/dd for the query.
        DataIni = Mid(FrmRelatóriosPedidos.PeríodoInicial.Value.ToShortDateString, 7, 4) & "/" & Mid(FrmRelatóriosPedidos.PeríodoInicial.Value.ToShortDateString, 4, 2) & "/" & Mid(FrmRelatóriosPedidos.PeríodoInicial.Value.ToShortDateString, 1, 2)
        DataFin = Mid(FrmRelatóriosPedidos.PeríodoFinal.Value.ToShortDateString, 7, 4) & "/" & Mid(FrmRelatóriosPedidos.PeríodoFinal.Value.ToShortDateString, 4, 2) & "/" & Mid(FrmRelatóriosPedidos.PeríodoFinal.Value.ToShortDateString, 1, 2)

        ' The period checkbox wins when both are checked; the number range is used only when the
        ' period box is clear.
        If FrmRelatóriosPedidos.CheckPeríodo.Checked Then
            ListadePedidos = Opedidos.ConsultarListaDePedidosPorData(DataIni, DataFin, SQLLIMPA)
        ElseIf FrmRelatóriosPedidos.Checkfaixa.Checked Then
            ' The range bounds are passed as the raw text box contents, without conversion.
            ListadePedidos = Opedidos.ConsultarListaDePedidosPorNúmero(FrmRelatóriosPedidos.TxtPedidoInicial.Text, FrmRelatóriosPedidos.TxtPedidoFinal.Text, SQLLIMPA)
        Else
            MsgBox("Selecionar tipo de filtro.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Nothing returned by the query methods is treated as no matching orders.
        If ListadePedidos Is Nothing Then
            MsgBox("Não existem pedidos para o filtro informado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' More than 500 orders aborts before any page is built, which keeps the report size and
        ' the number of per-order lookups bounded.
        If ListadePedidos.Count > 500 Then
            MsgBox("Número excessivo de pedidos: " & ListadePedidos.Count & ", selecionar período/faixa menor.", MsgBoxStyle.Critical) : Exit Sub
        End If


        ' The wait cursor is reset in the Catch below and again at the end of the method.
        Me.Cursor = Cursors.WaitCursor

        ' A single Report collects every page of every order; it becomes a file only at Save,
        ' after the loop.
        Dim objImpressao As New Root.Reports.Report(New Root.Reports.PdfFormatter())

        ' Arial (fd) is used for the header titles and Times Roman (fd1) for the body; sizes are
        ' in millimetres, e.g. fp1 at 1.8 for item rows, fp2 at 2.5 for notes and the signature
        ' area, and fp4 at 3.2 for the document title.
        Dim fd As New FontDef(objImpressao, "Arial")
        Dim fd1 As New FontDef(objImpressao, FontDef.StandardFont.TimesRoman)
        Dim fpTitulo As New FontPropMM(fd, 2.0)
        Dim fpTituloBig As New FontPropMM(fd, 4.0)
        fpTituloBig.bBold = True
        Dim fpTituloSmalBig As New FontPropMM(fd, 2.0)
        fpTituloSmalBig.bBold = True
        Dim ppEspLinha As New PenPropMM(objImpressao, 0.2, Color.Black)
        Dim ppBordaGrossa As New PenPropMM(objImpressao, 0.4, Color.Black)


        Dim arquivo As String
        Dim Linha As String = ("------------------------------------------------------------------------------------------------------------------------------------------------------------------")
        Dim cont As Integer
        Dim fp1, fp2, fp4 As FontProp

        Dim Detalhe As Integer

        fp1 = New FontPropMM(fd1, 1.8)
        fp2 = New FontPropMM(fd1, 2.5)

        fp4 = New FontPropMM(fd1, 3.2)


        ' ConexaoEmpresa is recreated from ConnectionStringEmpresa and opened only when it is
        ' closed; an open one is kept as it is.
        If ModuloPedidos.ConexaoEmpresa.State = ConnectionState.Closed Then
            ModuloPedidos.ConexaoEmpresa = New OleDbConnection(ModuloPedidos.ConnectionStringEmpresa)
            ModuloPedidos.ConexaoEmpresa.Open()
        End If

        ' Any exception while building pages closes Conexao, restores the cursor and is rethrown,
        ' so no PDF is saved or opened for a partial run.
        Try
        ' Each order starts on a fresh page; further pages for the same order are created only
        ' inside the item loop, when rows overflow.
        For cont = 0 To ListadePedidos.Count - 1
            Dim page1 As New Root.Reports.Page(objImpressao)
            Dim paginas As Integer
            ' paginas numbers the pages within the current order, so the footer count restarts at
            ' 1 for every order.
            paginas = 0

            Detalhe = 41
            Dim texto As String

            ' DISPLAY LOGOMARCA
            If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
                arquivo = App_Path() & "\Imagens\Logo.jpg"
                page1.AddCB_MM(30, 20, New Root.Reports.RepImageMM(arquivo, 50, 20))
            End If

            ' CodEmpresa gets the trimmed company name right-padded with spaces to 50 characters.
            CodEmpresa = Trim(Empresa.Nome) & Space(50 - Len(Trim(Empresa.Nome)))

            Detalhe = 10

            ' DISPLAY NOME DA EMPRESA
            page1.AddCB_MM(5, (New Root.Reports.RepString(fpTituloBig, Empresa.Nome)))
            ' The company address line joins street, number, district, city, state and postal
            ' code, each one trimmed.
            Dim EndEmpresa As String = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
            page1.AddCB_MM(9, (New Root.Reports.RepString(fpTitulo, EndEmpresa)))

            ' DISPLAY FONE DA EMPRESA
            texto = "Fone: " & Trim(Empresa.Fone)

            ' EndEntrega is printed as the company e-mail and is skipped when it holds DBNull.
            If Not IsDBNull(Empresa.EndEntrega) Then
                texto = texto & " e-mail: " & Trim(Empresa.EndEntrega)
            End If
            page1.AddCB_MM(12, (New Root.Reports.RepString(fpTitulo, texto)))

            ' DISPLAY TITULO DO PEDIDO
            page1.AddCB_MM(18, (New Root.Reports.RepString(fp4, "Pedido de Venda")))

            ' The print time and date go at the top right, above the header rule drawn at 20.
            page1.AddLT_MM(190, 7, (New Root.Reports.RepString(fpTitulo, TimeOfDay)))
            page1.AddLT_MM(190, 4, (New Root.Reports.RepString(fpTitulo, Today)))


            page1.AddLT_MM(5, 20, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            'TITULOS CABEÇALHO
            page1.AddLT_MM(5, 22, (New Root.Reports.RepString(fpTitulo, "Pedido:")))
            page1.AddLT_MM(110, 22, (New Root.Reports.RepString(fpTitulo, "Vendedor:")))
            page1.AddLT_MM(150, 22, (New Root.Reports.RepString(fpTitulo, "Data:")))

            page1.AddLT_MM(5, 26, (New Root.Reports.RepString(fpTitulo, "Cliente:")))
            page1.AddLT_MM(110, 26, (New Root.Reports.RepString(fpTitulo, "Fone:")))
            page1.AddLT_MM(150, 26, (New Root.Reports.RepString(fpTitulo, "Contato:")))

            page1.AddLT_MM(5, 30, (New Root.Reports.RepString(fpTitulo, "Endereço:")))
            page1.AddLT_MM(150, 30, (New Root.Reports.RepString(fpTitulo, "Cep:")))
            page1.AddLT_MM(175, 30, (New Root.Reports.RepString(fpTitulo, "Estado:")))

            page1.AddLT_MM(5, 34, (New Root.Reports.RepString(fpTitulo, "Bairro:")))
            page1.AddLT_MM(110, 34, (New Root.Reports.RepString(fpTitulo, "Cidade:")))
            page1.AddLT_MM(5, 38, (New Root.Reports.RepString(fpTitulo, "CNPJ:")))
            page1.AddLT_MM(110, 38, (New Root.Reports.RepString(fpTitulo, "Inscr.Est:")))
            page1.AddLT_MM(150, 38, (New Root.Reports.RepString(fpTitulo, "Representante:")))


            ' DISPLAY AS INFORMAÇÕES DO PEDIDO
            iData = ListadePedidos(cont).data
            iCvendedor = ListadePedidos(cont).vendedor
            iCodCliente = ListadePedidos(cont).cliente
            IcodRepresentante = ListadePedidos(cont).Representante

            PedidoCliente = ListadePedidos(cont).SeuPedido
            ObsPedido = ListadePedidos(cont).obs
            StatusPedido = ListadePedidos(cont).TipoPedido
            ' Each lookup from here opens Conexao through cmd.Connection when it is closed. This
            ' is needed because the connection is closed at the end of every previous order. A
            ' missing seller row prints "Não Catalogado".
            Sql = "Select Nome from vendedores where código = " & iCvendedor & ""
            cmd = New OleDbCommand(Sql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                iVendedorNome = MyDR("nome")
            Else
                iVendedorNome = "Não Catalogado"
            End If
            MyDR.Close()

            ' The representative is looked up in the same vendedores table as the seller and uses
            ' the same fallback.
            Sql = "Select Nome from vendedores where código = " & (IcodRepresentante) & ""
            cmd = New OleDbCommand(Sql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                NomeRepresentante = MyDR("Nome")
            Else
                NomeRepresentante = "Não Catalogado"
            End If
            MyDR.Close()

            ' This query binds the code as a positional OleDb parameter; & "" turns a Nothing code
            ' into an empty string.
            Sql = "Select codigo,tipo from tipopedido where codigo = ?"
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", StatusPedido & "")
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                StatusPedido = Trim(MyDR("tipo"))
            Else
                StatusPedido = "Não Catalogado"
            End If
            MyDR.Close()


            ' Columns are stored straight from the reader, so iCgcCpf, iRgInscr and iEmail may
            ' hold DBNull, which the IsDBNull tests further down handle. When no customer row
            ' exists, the fields are blanked and the order's own customer code is shown.
            Sql = "Select codigocliente,RazaoSocial,CgcCpf,Rg_inscr,Email,classificação from clientes where CodigoCliente = " & iCodCliente & ""
            cmd = New OleDbCommand(Sql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If

            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                iRazaoSocial = MyDR("RazaoSocial")
                iCgcCpf = MyDR("CgcCpf")
                iRgInscr = MyDR("rg_inscr")
                iEmail = MyDR("email")

                CódigoCliente = MyDR("codigocliente")
            Else
                iRazaoSocial = ""
                iCgcCpf = ""
                iRgInscr = ""
                iEmail = ""
                CódigoCliente = iCodCliente
            End If
            MyDR.Close()

            ' Only the first phone row is used; with none, a placeholder number and an empty
            ' contact are shown.
            Sql = "Select Telefone, Contato from telefones where codcli = " & iCodCliente & ""
            cmd = New OleDbCommand(Sql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If

            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                iTelefone = MyDR("Telefone")
                iContato = MyDR("Contato")

            Else
                iTelefone = "(xxx)xxxx-xxxx"
                iContato = ""
            End If
            MyDR.Close()

            ' Only the first address row is used. Every null column becomes a single space, or 0
            ' for the number, and the same defaults apply when no row exists.
            Sql = "Select Rua, Numero, CEP, Estado, Bairro, Cidade,complemento from enderecos where codcli = " & iCodCliente & ""
            cmd = New OleDbCommand(Sql, Conexao)
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If

            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                If IsDBNull(MyDR("rua")) Then
                    iRua = " "
                Else
                    iRua = MyDR("Rua")
                End If

                If IsDBNull(MyDR("numero")) Then
                    iNumero = 0
                Else
                    iNumero = MyDR("numero")
                End If

                If IsDBNull(MyDR("CEP")) Then
                    iCEP = " "
                Else
                    iCEP = MyDR("CEP")
                End If

                If IsDBNull(MyDR("Estado")) Then
                    iEstado = " "
                Else
                    iEstado = MyDR("Estado")
                End If

                If IsDBNull(MyDR("Bairro")) Then
                    iBairro = " "
                Else
                    iBairro = MyDR("Bairro")
                End If

                If IsDBNull(MyDR("cidade")) Then
                    iCidade = " "
                Else
                    iCidade = MyDR("cidade")
                End If
                If IsDBNull(MyDR("complemento")) Then
                    iComplemento = " "
                Else
                    iComplemento = MyDR("complemento")
                End If

            Else
                iRua = " "
                iNumero = 0
                iCEP = " "
                iEstado = " "
                iBairro = " "
                iCidade = " "
                iComplemento = " "
            End If
            MyDR.Close()

            page1.AddLT_MM(21, 22, (New Root.Reports.RepString(fpTitulo, CStr(ListadePedidos(cont).número))))
            page1.AddLT_MM(123, 22, (New Root.Reports.RepString(fpTitulo, CStr(iVendedorNome))))
            page1.AddLT_MM(163, 22, (New Root.Reports.RepString(fpTitulo, CStr(iData))))

            'CÓDIGO DE BARRAS número DO PEDIDO
            Dim b As New Barcode(ListadePedidos(cont).número, BarcodeLib.TYPE.CODE39)
            ' The order number is encoded as Code 39, shown in PictureBox1 at 300 by 150 pixels
            ' and saved as a JPG under App_Path\tmp, which must exist. Any older file for the same
            ' order is deleted first, and the saved file is then placed at the top right of the
            ' page.
            PictureBox1.Image = b.Encode(BarcodeLib.TYPE.CODE39, ListadePedidos(cont).número, 300, 150)
            If File.Exists(ModuloPedidos.App_Path() & "\tmp\pedidosBARRAS" & ListadePedidos(cont).número & ".JPG") Then
                File.Delete(ModuloPedidos.App_Path() & "\tmp\pedidosBARRAS" & ListadePedidos(cont).número & ".JPG")
            End If
            b.SaveImage(ModuloPedidos.App_Path() & "\tmp\pedidosBARRAS" & ListadePedidos(cont).número & ".JPG", SaveTypes.JPG)

            page1.AddLT_MM(136, 2, New Root.Reports.RepImage(ModuloPedidos.App_Path() & "\tmp\pedidosBARRAS" & ListadePedidos(cont).número & ".jpg", 150, 50))

            ' The customer name is cut to 65 characters so it fits before the phone column at 120.
            page1.AddLT_MM(21, 26, (New Root.Reports.RepString(fp1, CStr(CódigoCliente) & " - " & Mid(iRazaoSocial, 1, 65))))
            If IsDBNull(iTelefone) Then
                page1.AddLT_MM(120, 26, (New Root.Reports.RepString(fp1, "(xxx)xxxx-xxxx")))
            Else
                page1.AddLT_MM(120, 26, (New Root.Reports.RepString(fp1, CStr(iTelefone))))
            End If

            If IsDBNull(iContato) Then
                page1.AddLT_MM(162.5, 26, (New Root.Reports.RepString(fp1, "")))
            Else
                page1.AddLT_MM(162.5, 26, (New Root.Reports.RepString(fp1, CStr(iContato))))
            End If

            If IsDBNull(iRua) And IsDBNull(iNumero) Then
                page1.AddLT_MM(21, 30, (New Root.Reports.RepString(fp1, "XXX")))
            Else
                ' Street, number and complement share one line; Trim on the numeric iNumero turns
                ' it into text.
                page1.AddLT_MM(21, 30, (New Root.Reports.RepString(fp1, Trim(iRua) & ", " & Trim(iNumero) & " " & Trim(iComplemento))))
            End If

            If IsDBNull(iCEP) Then
                page1.AddLT_MM(157, 30, (New Root.Reports.RepString(fp1, "_____-___")))
            Else
                page1.AddLT_MM(157, 30, (New Root.Reports.RepString(fp1, iCEP)))

            End If

            If IsDBNull(iEstado) Then
                page1.AddLT_MM(185, 30, (New Root.Reports.RepString(fp1, "XX")))
            Else
                page1.AddLT_MM(185, 30, (New Root.Reports.RepString(fp1, CStr(iEstado))))
            End If

            If IsDBNull(iBairro) Then
                page1.AddLT_MM(21, 34, (New Root.Reports.RepString(fp1, "XXX")))
            Else
                page1.AddLT_MM(21, 34, (New Root.Reports.RepString(fp1, CStr(iBairro))))
            End If

            If IsDBNull(iCidade) Then
                page1.AddLT_MM(120, 34, (New Root.Reports.RepString(fp1, "XXX")))
            Else
                page1.AddLT_MM(120, 34, (New Root.Reports.RepString(fp1, CStr(iCidade))))
            End If

            ' The inline If prints an empty string for a null tax number instead of passing DBNull
            ' to CStr, which would throw.
            page1.AddLT_MM(21, 38, (New Root.Reports.RepString(fp1, If(IsDBNull(iCgcCpf), "", CStr(iCgcCpf)))))
            If IsDBNull(iRgInscr) Then
                page1.AddLT_MM(122, 38, (New Root.Reports.RepString(fp1, "xx.xxx.xxx-x")))
            Else
                page1.AddLT_MM(122, 38, (New Root.Reports.RepString(fp1, CStr(iRgInscr))))
            End If

            page1.AddLT_MM(173, 38, (New Root.Reports.RepString(fp1, NomeRepresentante)))

            ' With no e-mail, only the label and the customer's own order number are printed; the
            ' order type description appears only in the branch that has an e-mail.
            If IsDBNull(iEmail) Then
                page1.AddLT_MM(5, 42, (New Root.Reports.RepString(fp1, "e-mail           ")))
                page1.AddLT_MM(110, 42, (New Root.Reports.RepString(fp1, ("Pedido Cliente: " + PedidoCliente))))
            Else
                page1.AddLT_MM(5, 42, (New Root.Reports.RepString(fp1, ("e-mail             " & iEmail))))
                page1.AddLT_MM(110, 42, (New Root.Reports.RepString(fp1, ("Pedido Cliente: " + PedidoCliente))))
                page1.AddLT_MM(149, 42, (New Root.Reports.RepString(fp1, " Tipo: " + StatusPedido)))
            End If


            page1.AddLT_MM(5, 48, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            ' DISPLAY TIPO DE PREÇO - CONDIÇÃO DE PAGTO - REPRESENTANTE - REGIÃO
            page1.AddLT_MM(4, 51, (New Root.Reports.RepString(fpTitulo, "Condição Pagto:")))

            ' From here to the item query, commands run without the open check and rely on Conexao
            ' having been opened by the lookups above. The region is printed only when the
            ' customer's region code matches a regiao row.
            Sql = "SELECT DISTINCt descricao ,codigo from regiao,clientes  "
            Sql = Sql + "WHERE  codigo = clientes.regiao and codigocliente= " & (ListadePedidos(cont).cliente) & ""
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then

                page1.AddLT_MM(150, 51, (New Root.Reports.RepString(fpTitulo, ("Região: " & MyDR("descricao")))))
            End If
            MyDR.Close()

            page1.AddLT_MM(4, 56, (New Root.Reports.RepString(fpTitulo, "Tipo de Operação:")))
            page1.AddLT_MM(4, 61, (New Root.Reports.RepString(fpTitulo, "Transportadora:")))
            page1.AddLT_MM(150, 61, (New Root.Reports.RepString(fpTitulo, "Fone:")))

            ' Payment condition, operation and carrier are each read by joining pedidos on the
            ' current order number. When no row matches, the condition and operation print nothing
            ' and the carrier prints placeholders.
            Sql = "SELECT DISTINCt condições.descrição, pedidos.Condição FROM condições, pedidos  "
            Sql = Sql + "WHERE  pedidos.condição = condições.código And Pedidos.número = " & ListadePedidos(cont).número & ""
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                page1.AddLT_MM(30, 51, (New Root.Reports.RepString(fpTitulo, MyDR("descrição"))))
            End If
            MyDR.Close()

            Sql = "SELECT DISTINCT operação.descroperação, pedidos.operação FROM operação, pedidos  "
            Sql = Sql + "WHERE  pedidos.operação = operação.códigooperação And Pedidos.número = " & ListadePedidos(cont).número & ""
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                page1.AddLT_MM(31, 56, (New Root.Reports.RepString(fpTitulo, (MyDR("DescrOperação")))))
            End If
            MyDR.Close()

            Sql = "SELECT DISTINCT transportadora.empresa, transportadora.fone1, pedidos.transporte FROM transportadora, pedidos "
            Sql = Sql + "WHERE pedidos.transporte = transportadora.código And Pedidos.número = " & ListadePedidos(cont).número & ""
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then
                page1.AddLT_MM(29, 61, (New Root.Reports.RepString(fpTitulo, (MyDR("empresa")))))
                If Not IsDBNull(MyDR("fone1")) Then
                    page1.AddLT_MM(161, 61, (New Root.Reports.RepString(fpTitulo, (MyDR("fone1")))))
                End If
            Else
                page1.AddLT_MM(29, 61, (New Root.Reports.RepString(fpTitulo, "xxxxxx")))
                page1.AddLT_MM(161, 61, (New Root.Reports.RepString(fpTitulo, "(xxx)xxxx-xxxx")))
            End If
            MyDR.Close()

            ' DISPLAY LINHA SEPARADOR
            page1.AddLT_MM(5, 66, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            ' DISPLAY OS TITULOS DE DETALHE DO PEDIDO
            page1.AddLT_MM(5, 67, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))
            page1.AddLT_MM(5, 69, (New Root.Reports.RepString(fp1, "Código")))
            page1.AddLT_MM(15, 69, (New Root.Reports.RepString(fp1, "Descrição")))
            ' The ImprimirLocal setting, read through Fu_le_Meuini, switches the fourth column
            ' between stock location and NCM; the same setting is read again for every item row
            ' below.
            If UCase(Fu_le_Meuini("Pedido", "ImprimirLocal", 3)) = "S" Then
                page1.AddLT_MM(115, 69, (New Root.Reports.RepString(fp1, "Local")))
            Else
                page1.AddLT_MM(120, 69, (New Root.Reports.RepString(fp1, "NCM")))
            End If
            page1.AddLT_MM(135, 69, (New Root.Reports.RepString(fp1, "Qtde")))
            page1.AddLT_MM(150, 69, (New Root.Reports.RepString(fp1, "Peso")))
            page1.AddLT_MM(170, 69, (New Root.Reports.RepString(fp1, " Valor Unitário")))
            page1.AddLT_MM(199, 69, (New Root.Reports.RepString(fp1, "Total")))

            page1.AddLT_MM(5, 73, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))
            page1.AddLT_MM(5, 74, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            ' Abrir Pedidos

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            If ws_ordemPedido Is Nothing Then
                ws_ordemPedido = " produto,estoque_local "
            End If

            ' Items come from pedidos joined to produtos on produto = estoque_codigo, with Total
            ' worked out in SQL as qte*valor-desconto; e.g. qte 3, valor 10.00 and desconto 2.00
            ' give 28.00.
            Sql = "SELECT estoque_descrição,descrição,produto,estoque_codbarras,estoque_tabela,valor,qte,desconto, qte*valor-desconto As Total,estoque_local,ncm,estoque_pesoliq as peso FROM"
            Sql = Sql + " pedidos,produtos WHERE número = " & ListadePedidos(cont).número & " " & " And produto = estoque_codigo  "
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            ' Item rows start 76 mm down, below the column titles and the double rule at 73 and
            ' 74.
            Detalhe = 76
            Dim TotalQtdade As Decimal = 0
            DescontoTotal = 0
            ws_pesototal = 0

            While MyDR.Read
                ' A row with a discount but a zero price only adds to DescontoTotal; it is neither
                ' printed nor counted in quantity or weight. Every other row adds any positive
                ' discount and is printed.
                If MyDR.Item("desconto") > 0 And MyDR.Item("valor") = 0 Then
                    DescontoTotal = DescontoTotal + MyDR.Item("desconto")
                Else
                    If MyDR.Item("desconto") > 0 And MyDR.Item("valor") > 0 Then
                        DescontoTotal = DescontoTotal + MyDR.Item("desconto")
                    End If

                    TotalQtdade += MyDR("qte")

                    ' The order line's own description wins when it is present and not blank;
                    ' otherwise the product's stock description is used.
                    If IsDBNull(MyDR("descrição")) Then
                        Descrição = MyDR("estoque_descrição")
                    Else
                        If MyDR("descrição").trim = "" Then
                            Descrição = MyDR("estoque_descrição")
                        Else
                            Descrição = MyDR("descrição")
                        End If
                    End If

                    Dim CodProdXX As String = MyDR("Produto")
                    If IsDBNull(MyDR("estoque_codbarras")) Then
                        CodBarras = ""
                    Else
                        CodBarras = Trim(MyDR("estoque_codbarras")) & " "
                    End If

                    ' With imprimirbarras set to "S" and a barcode present, the code column shows
                    ' five characters starting at the ninth character of the barcode, e.g.
                    ' 1234567890123 shows 90123; otherwise it shows the product code.
                    If Fu_le_Meuini("Pedido", "imprimirbarras", 3).ToUpper = "S" Then
                        If Trim(CodBarras) <> "" Then
                            page1.AddLT_MM(5, Detalhe, (New Root.Reports.RepString(fp1, Mid(CodBarras, 9, 5))))
                        Else
                            page1.AddLT_MM(5, Detalhe, (New Root.Reports.RepString(fp1, CodProdXX)))
                        End If
                    Else
                        page1.AddLT_MM(5, Detalhe, (New Root.Reports.RepString(fp1, CodProdXX)))
                    End If

                    page1.AddLT_MM(15, Detalhe, (New Root.Reports.RepString(fp1, Mid(Descrição, 1, 60))))

                    If Fu_le_Meuini("Pedido", "ImprimirLocal", 3).ToUpper = "S" Then
                        ' The location description is read with a second reader while MyDR is
                        ' still open on the same connection, and it is printed only when a
                        ' localização row matches.
                        Sql = "SELECT código,descrição FROM localização WHERE código =" & MyDR("estoque_local")
                        cmd = New OleDbCommand(Sql, Conexao)
                        MydrLocal = cmd.ExecuteReader()
                        If MydrLocal.Read Then
                            page1.AddLT_MM(110, Detalhe, (New Root.Reports.RepString(fp1, MydrLocal("descrição"))))
                        End If
                        MydrLocal.Close()
                    Else
                        page1.AddLT_MM(120, Detalhe, (New Root.Reports.RepString(fp1, If(IsDBNull(MyDR("ncm")), "", CStr(MyDR("ncm"))))))
                    End If

                    ' Line weight is the unit net weight times the quantity, e.g. 0.5 and 4 give
                    ' 2, and it is summed into ws_pesototal for the totals row.
                    ws_peso = MyDR.Item("peso") * MyDR("QTE")
                    ws_pesototal += ws_peso

                    page1.AddRT_MM(140, Detalhe, (New Root.Reports.RepString(fp1, MyDR("QTE"))))
                    page1.AddRT_MM(155, Detalhe, (New Root.Reports.RepString(fp1, ws_peso)))

                    ' Price and line total are right-aligned at 185 and 205 and sit 2 mm lower
                    ' than the other columns of the row.
                    page1.AddRightMM(185, Detalhe + 2, (New Root.Reports.RepString(fp1, Format(MyDR("valor"), "###,##0.00"))))
                    page1.AddRightMM(205, Detalhe + 2, (New Root.Reports.RepString(fp1, Format(MyDR("Total"), "###,##0.00"))))
                    ' Each row takes 4 mm. The first page fits rows at 76 through 280, which is 52
                    ' rows. After the row at 280, Detalhe becomes 284: the page gets a rule at 289
                    ' and its footer at 294, and a new page starts at 6. Continuation pages fit
                    ' rows 6 through 278 (69 rows) and put their footer at 292. New pages repeat
                    ' no header.
                    Detalhe = Detalhe + 4
                    If Detalhe > 280 Then
                        page1.AddLT_MM(5, 289, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))
                        paginas = paginas + 1
                        Detalhe = Detalhe + 4
                        page1.AddCB_MM(197, Detalhe + 6, (New Root.Reports.RepString(fpTitulo, "Página. " & paginas)))
                        page1.AddCB_MM(18, Detalhe + 6, (New Root.Reports.RepString(fpTitulo, "Pedido: " & ListadePedidos(cont).número)))

                        page1 = New Root.Reports.Page(objImpressao)
                        Detalhe = 6
                    End If
                End If
            End While
            ' The reader is closed before Conexao. Conexao is closed after every order, which is
            ' why the next order's first lookups reopen it.
            MyDR.Close()


            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

            ' The totals row is drawn at Detalhe+3 on the page where the items ended. It shows the
            ' summed quantity, the summed weight and the order's stored valor, not a sum of the
            ' printed line totals.
            page1.AddLT_MM(5, Detalhe + 5, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            page1.AddRightMM(140, Detalhe + 3, (New Root.Reports.RepString(fp1, (CStr(TotalQtdade)))))
            page1.AddRightMM(155, Detalhe + 3, (New Root.Reports.RepString(fp1, CStr(ws_pesototal))))

            page1.AddRightMM(205, Detalhe + 3, (New Root.Reports.RepString(fp1, Format(ListadePedidos(cont).valor, "###,##0.00"))))

            page1.AddLT_MM(5, Detalhe + 20, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))

            ' Amarração da Observação
            page1.AddLT_MM(5, Detalhe + 22, (New Root.Reports.RepString(fp2, "Obs: " & Mid(ObsPedido, 1, 300))))
            page1.AddLT_MM(5, Detalhe + 26, (New Root.Reports.RepString(fp2, Mid(ObsPedido, 301, 300))))


            ' The signature block reaches Detalhe+52, so it follows the totals on the last item
            ' page.
            page1.AddLT_MM(5, Detalhe + 32, (New Root.Reports.RepString(fp2, "Cliente: " & iRazaoSocial)))

            page1.AddLT_MM(5, Detalhe + 50, (New Root.Reports.RepLineMM(ppEspLinha, 80.0, 0.0)))
            page1.AddLT_MM(5, Detalhe + 52, (New Root.Reports.RepString(fp2, "ASSINATURA E NOME LEGÍVEL DO CLIENTE")))
            ' The last page of each order gets the closing rule at 289 and the footer at 292,
            ' whatever value Detalhe reached.
            page1.AddLT_MM(5, 289, (New Root.Reports.RepLineMM(ppEspLinha, 200.0, 0.0)))
            paginas = paginas + 1
            page1.AddCB_MM(197, 292, (New Root.Reports.RepString(fpTitulo, "Página. " & paginas)))
            page1.AddCB_MM(18, 292, (New Root.Reports.RepString(fpTitulo, "Pedido: " & ListadePedidos(cont).número)))
        Next
        Catch
            ' Closing here keeps the shared connection from staying open after a failed order;
            ' Throw passes the original exception on to the caller.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            Me.Cursor = Cursors.Default
            Throw
        End Try

        Try
            ' The file name includes the machine name, so each workstation writes and overwrites
            ' its own pedidos-<machine>.pdf in App_Path; Process.Start opens it with the program
            ' associated with .pdf files.
            objImpressao.Save(ModuloPedidos.App_Path() & "\pedidos-" & Environment.MachineName & ".pdf")
            Process.Start(ModuloPedidos.App_Path() & "\pedidos-" & Environment.MachineName & ".pdf")
        Catch ex As Exception
            ' Err.Description carries the caught exception's message. The failure is only
            ' reported, not rethrown, so the cleanup below still runs and the cursor is restored.
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
