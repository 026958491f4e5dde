' Lists the invoices issued between Data1 and Data2 for the model chosen in ComboModeloNFe, either
' as a landscape PDF or as an Excel sheet. ConsultaDoRelatório only builds the SQL text in the
' shared MySql field, so each button handler must call it before opening its own OleDb reader on
' that text. The PDF handler draws one row per invoice, adds a subtotal line whenever the day of
' emission changes and pages by a millimetre cursor. It ends with a grand-total line and saves the
' file under App_Path\Arquivos. The Excel handler copies every column of the same query into a
' sheet and saves it in the same folder.
Imports System.Data.Oledb
Imports GerarBoleto
Imports BarcodeLib
Imports Root.Reports
Imports System.ComponentModel

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

#Region "Relatorio PDF"

    ''' <summary>
    ''' Puts in MySql the query of the invoices issued between Data1 and Data2 for the model chosen
    ''' in ComboModeloNFe (the PDF and Excel lists).
    ''' </summary>
    Private Sub ConsultaDoRelatório()
        Conexao = New OleDbConnection(ConnectionString)
        ' The SQL branch quotes the dates as strings, joins natureza and keeps only natures whose
        ' listarRelatorios is 1. It also returns an extra ListarRelatorios column. The other
        ' branch uses #date# literals and has no natureza join, so the Excel sheet gets one column
        ' fewer there.
        If TipoBcoDados = "SQL" Then
            MySql = "select f.número,Natureza,p.datarecebida as DataEntrega, f.emissão,c.razaosocial,f.totalnota as Total,p.rastreio,p.fretecobrado,f.qtevolume,f.seupedido as PedCli,f.pedido,f.pesoBruto,f.Frete,f.cidade,f.estado "
            MySql += ",T.EMpresa as Transportadora,f.icmsubst as ICMSST,f.obs,f.baseicms,f.valoricms as ICMS,f.totalprodutos as Produtos ,f.vicmsufdest,f.vFCPSTRet,f.desconto,f.cliente,N.ListarRelatorios  "
            MySql += " from fatura f,clientes c,transportadora t,pedidos p ,natureza N "
            MySql = MySql & " where f.emissão >='" & ConverteDataSQL(Data1.Value) & "' And f.emissão <= '" & ConverteDataSQL(Data2.Value) & "' And f.cliente = c.codigocliente And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0 and f.flag='0'  "
            ' The first two characters of the combo pick the set: "55" keeps every nature except
            ' NFC-e, and any other value keeps only NFC-e.
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql += " and natureza <> 'NFC-e' and f.natureza=N.código and N.listarRelatorios = 1 "
            Else
                MySql += " and natureza = 'NFC-e' and f.natureza=N.código and N.listarRelatorios = 1 "
            End If
            ' The PDF list depends on this ordering, because it closes a day's subtotal as soon as
            ' the day of emissão differs from the previous row's day.
            MySql += " order by f.emissão,f.número "
        Else
            MySql = "select f.número,Natureza,p.datarecebida as DataEntrega, f.emissão,c.razaosocial,f.totalnota as Total,p.rastreio,p.fretecobrado,f.qtevolume,f.seupedido as PedCli,f.pedido,f.pesoBruto,f.Frete,f.cidade,f.estado "
            MySql += ",T.EMpresa as Transportadora,f.icmsubst as ICMSST,f.obs,f.baseicms,f.valoricms as ICMS,f.totalprodutos as Produtos ,f.vicmsufdest,f.vFCPSTRet,f.desconto,f.cliente "
            MySql += " from fatura f,clientes c,transportadora t,pedidos p"
            MySql = MySql & " where f.emissão >=#" & ConverteDataSQL(Data1.Value) & "# And f.emissão <= #" & ConverteDataSQL(Data2.Value) & "# And f.cliente = c.codigocliente And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0 and f.flag='0'  "
            If Mid(ComboModeloNFe.Text, 1, 2) = "55" Then
                MySql += " and natureza <> 'NFC-e' "
            Else
                MySql += " and natureza = 'NFC-e' "
            End If
            MySql += " order by f.emissão,f.número "

        End If
    End Sub

    ''' <summary>
    ''' Builds the PDF invoice list. It draws the company header, then reads the query row by row.
    ''' Each row is printed and added to both the day accumulators and the grand-total accumulators.
    ''' The last day's subtotal and the grand totals are printed after the reader runs out. The
    ''' report is then saved and opened.
    ''' </summary>
    Private Sub RelatórioPDF_Click(sender As Object, e As System.EventArgs) Handles RelatórioPDF.Click

        Dim BancoDados As New Global.NotaFiscal.BLL.Empresa
        Dim datasetEmpresa As New Global.NotaFiscal.Model.Empresa

        ' The company record supplies the name, address, phone and e-mail printed in the header.
        datasetEmpresa = BancoDados.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        ' Must run before cmd.CommandText is set, since it is what fills MySql.
        ConsultaDoRelatório()

        ' The reader uses its own connection, opened here and closed after the totals are drawn.
        Dim con As New OleDbConnection
        con.ConnectionString = ConnectionString
        Dim cmd As OleDbCommand = con.CreateCommand

        Dim DadosFatura As OleDbDataReader
        con.Open()
        cmd.CommandText = MySql
        DadosFatura = cmd.ExecuteReader

        Cursor = Cursors.WaitCursor

        ' Every Page created with rep becomes part of this single PDF, so a page break only needs
        ' a new Page(rep).
        Dim rep As New Root.Reports.Report(New Root.Reports.PdfFormatter)

        Dim pg As New Root.Reports.Page(rep)
        pg.SetLandscape()

        Dim font1 As Root.Reports.FontDef
        font1 = New Root.Reports.FontDef(rep, "Arial")

        Dim font2 As Root.Reports.FontDef
        font2 = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.CourierOblique)

        Dim fp As New Root.Reports.FontPropMM(font1, 2)
        Dim fp_Titulo As New Root.Reports.FontPropMM(font1, 4)
        fp_Titulo.bBold = True
        Dim fp_Negrito As New Root.Reports.FontPropMM(font1, 2)
        fp_Negrito.bBold = True
        Dim pp As New Root.Reports.PenPropMM(rep, 0.2, Color.Black)
        Dim pp_Grossa As New Root.Reports.PenPropMM(rep, 0.4, Color.Black)
        Dim fp_Courier As Root.Reports.FontProp = New Root.Reports.FontPropMM(font2, 1.5)
        Dim fp_Cabecalho As Root.Reports.FontProp = New Root.Reports.FontPropMM(font2, 2.5)
        Dim fp_CourierGrande As New Root.Reports.FontPropMM(font2, 3.2)
        Dim fontBarras As New Root.Reports.FontDef(rep, "c39hrp36dltt")
        Dim fp_Fixa As New Root.Reports.FontPropMM(New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.Courier), 5)
        Dim Tamanho As String = 10
        Dim CodigoBarras As New BarcodeLib.Barcode

        ' x is the horizontal position in mm of the receivables on a row, and j is the page
        ' counter. Linha is the vertical cursor in mm and is reset to 10 before anything is drawn.
        Dim x As Integer = 0
        Dim j As Integer = 0
        Dim Linha As Integer = 41

        ' These nine accumulators hold grand totals for the whole period. The ...Dia variables
        ' below hold the same amounts for the current day only.
        Dim TotalNotas As Decimal = 0
        Dim Produtos As Decimal = 0
        Dim Frete As Decimal = 0
        Dim ICMS As Decimal = 0
        Dim BaseIcms As Decimal = 0
        Dim IcmsSt As Decimal = 0
        Dim VicmsUfDest As Decimal = 0
        Dim FCPSTRet As Decimal = 0
        Dim Desconto As Decimal = 0
        Dim TotNotasDia As Decimal = 0
        Dim MTDia As String = ""
        Dim TotNotas As Decimal
        Dim IcmsDia As Decimal
        Dim BaseIcmsDia As Decimal
        Dim IcmsStDia As Decimal
        Dim VicmsUfDestDia As Decimal
        Dim FCPSTRetDia As Decimal
        Dim FreteDia As Decimal
        Dim ProdutosDia As Decimal
        Dim DescontoDia As Decimal

        Dim arquivo As String

        ' The logo is drawn only when Imagens\Logo.jpg exists beside the application.
        If Dir(App_Path() & "\Imagens\Logo.jpg", vbNormal) <> "" Then
            arquivo = (App_Path() & "\Imagens\Logo.jpg")
            pg.AddCB_MM(30, 20, New Root.Reports.RepImageMM(arquivo, 50, 20))
        End If
        Linha = 10
        pg.AddCB_MM(5, New Root.Reports.RepString(fp_Titulo, datasetEmpresa.Razao))

        Dim emRodape As String = Trim(datasetEmpresa.Endereço) & "," & Trim(datasetEmpresa.Numero) & " - " & Trim(datasetEmpresa.Bairro) & " - " & Trim(datasetEmpresa.Cidade) & " - " & Trim(datasetEmpresa.Estado) & " CEP:" & Trim(datasetEmpresa.Cep)
        pg.AddCB_MM(9, New Root.Reports.RepString(fp, emRodape))

        Dim telRodape As String = "Fone: " & Trim(datasetEmpresa.Fone)
        ' The EndEntrega field is what gets printed as the e-mail line, and only when it is not
        ' null.
        If Not IsDBNull(datasetEmpresa.EndEntrega) Then
            pg.AddCB_MM(12, New Root.Reports.RepString(fp, " e-mail: " & Trim(datasetEmpresa.EndEntrega)))
        End If
        ' Time and date of printing go at the right margin, 5 mm apart.
        pg.AddLT_MM(270, Linha, New Root.Reports.RepString(fp, TimeOfDay))
        pg.AddLT_MM(270, Linha + 5, New Root.Reports.RepString(fp, Today))
        Linha += 10
        pg.AddCB_MM(140, Linha, New Root.Reports.RepString(fp_Cabecalho, "Notas Fiscais do período de " & Data1.Value.ToShortDateString & " a " & Data2.Value.ToShortDateString))

        Linha += 2
        pg.AddLT_MM(5, Linha, New Root.Reports.RepLineMM(pp, 280, 0))

        Linha += 1

        ' The spacing in this header text is tuned by hand to sit over the x positions used by the
        ' AddLT_MM/AddRT_MM calls in the loop. Moving a column means changing both.
        pg.AddLT_MM(5, Linha, New Root.Reports.RepString(fp_Courier, "Nota               Emissão       Cliente                                                                                                            Pedido   Cidade                                Estado                   Produtos                 Frete            Desconto          Base ICMS               ICMS             IcmsST         IcmsUFDest       FCPSTRet                         Total"))
        Linha += 3

        pg.AddLT_MM(5, Linha, New Root.Reports.RepLineMM(pp, 280, 0))

        Linha += 3
        ' Each row takes 3 mm, plus 3 mm when receivables are listed under it. A day subtotal adds
        ' 6 mm.
        While DadosFatura.Read = True

            ' MTDia holds the day of the month as a string. The first row seeds it, so no subtotal
            ' is printed before the first invoice.
            If MTDia = "" Then MTDia = DateAndTime.Day(DadosFatura("emissão"))
            ' For example, two invoices on day 3 totalling 100 and 50 followed by one on day 4:
            ' reading the day-4 row prints 150.00 in the Total column and zeroes the day
            ' accumulators. It then moves down 6 mm before the day-4 row is drawn.
            If MTDia <> DateAndTime.Day(DadosFatura("emissão")) Then
                pg.AddRT_MM(155, Linha, New Root.Reports.RepString(fp_Courier, Format(ProdutosDia, "###,##0.00")))
                pg.AddRT_MM(170, Linha, New Root.Reports.RepString(fp_Courier, Format(FreteDia, "###,##0.00")))
                pg.AddRT_MM(185, Linha, New Root.Reports.RepString(fp_Courier, Format(DescontoDia, "###,##0.00")))
                pg.AddRT_MM(200, Linha, New Root.Reports.RepString(fp_Courier, Format(BaseIcmsDia, "###,##0.00")))
                pg.AddRT_MM(215, Linha, New Root.Reports.RepString(fp_Courier, Format(IcmsDia, "###,##0.00")))
                pg.AddRT_MM(230, Linha, New Root.Reports.RepString(fp_Courier, Format(IcmsStDia, "###,##0.00")))
                pg.AddRT_MM(245, Linha, New Root.Reports.RepString(fp_Courier, Format(VicmsUfDestDia, "###,##0.00")))
                pg.AddRT_MM(260, Linha, New Root.Reports.RepString(fp_Courier, Format(FCPSTRetDia, "###,##0.00")))
                pg.AddRT_MM(280, Linha, New Root.Reports.RepString(fp_Courier, Format(TotNotasDia, "###,##0.00")))
                MTDia = DateAndTime.Day(DadosFatura("emissão"))
                TotNotasDia = 0
                TotNotas = 0
                IcmsDia = 0
                BaseIcmsDia = 0
                IcmsStDia = 0
                VicmsUfDestDia = 0
                FCPSTRetDia = 0
                FreteDia = 0
                ProdutosDia = 0
                DescontoDia = 0
                Linha += 6
            End If
            ' These amounts are added without a null check, so the query must return them
            ' non-null. Only vFCPSTRet is guarded.
            TotNotasDia += DadosFatura("total")
            TotNotas += DadosFatura("total")
            IcmsDia += DadosFatura("icms")
            BaseIcmsDia += DadosFatura("baseicms")
            IcmsStDia += DadosFatura("icmsst")
            VicmsUfDestDia += DadosFatura("vicmsUfDest")
            ' A null vFCPSTRet adds nothing to the totals and leaves that cell blank on the row.
            If Not IsDBNull(DadosFatura("vFCPSTRet")) Then
                FCPSTRetDia += DadosFatura("vFCPSTRet")
            End If
            FreteDia += DadosFatura("frete")
            ProdutosDia += DadosFatura("produtos")
            DescontoDia += DadosFatura("desconto")

            pg.AddLT_MM(5, Linha, New Root.Reports.RepString(fp_Courier, DadosFatura("Número")))

            ' For SQL the emission value is read as text laid out year-month-day, and its pieces
            ' are rearranged to day/month/year. Otherwise its first 10 characters are printed as
            ' they come.
            If NotaFiscalEletronica.TipoBcoDados = "SQL" Then
                pg.AddLT_MM(15, Linha, New Root.Reports.RepString(fp_Courier, Mid(DadosFatura("Emissão"), 9, 2) & "/" & Mid(DadosFatura("Emissão"), 6, 2) & "/" & Mid(DadosFatura("Emissão"), 1, 4)))
            Else
                pg.AddLT_MM(15, Linha, New Root.Reports.RepString(fp_Courier, Mid(DadosFatura("Emissão"), 1, 10)))
            End If

            ' The client name is cut to 45 characters so it stays left of the Pedido column at 98
            ' mm.
            pg.AddLT_MM(26, Linha, New Root.Reports.RepString(fp_Courier, Mid(DadosFatura("RazaoSocial"), 1, 45)))
            pg.AddLT_MM(98, Linha, New Root.Reports.RepString(fp_Courier, DadosFatura("pedido")))
            pg.AddLT_MM(106, Linha, New Root.Reports.RepString(fp_Courier, DadosFatura("cidade")))
            pg.AddLT_MM(133, Linha, New Root.Reports.RepString(fp_Courier, DadosFatura("estado")))
            ' Amounts are right-aligned at 155 to 280 mm, the same x positions used by the
            ' day-subtotal and grand-total lines.
            pg.AddRT_MM(155, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("produtos"), "###,##0.00")))
            pg.AddRT_MM(170, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("frete"), "###,##0.00")))
            pg.AddRT_MM(185, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("desconto"), "###,##0.00")))
            pg.AddRT_MM(200, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("baseicms"), "###,##0.00")))
            pg.AddRT_MM(215, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("icms"), "###,##0.00")))
            pg.AddRT_MM(230, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("icmsST"), "###,##0.00")))
            pg.AddRT_MM(245, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("vicmsUfDest"), "###,##0.00")))
            If Not IsDBNull(DadosFatura("vFCPSTRet")) Then
                pg.AddRT_MM(260, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("vFCPSTRet"), "###,##0.00")))
            End If
            pg.AddRT_MM(280, Linha, New Root.Reports.RepString(fp_Courier, Format(DadosFatura("total"), "###,##0.00")))
            ' The grand totals are never reset by day breaks, so they cover every row read.
            TotalNotas += DadosFatura("total")
            ICMS += DadosFatura("icms")
            BaseIcms += DadosFatura("baseicms")
            IcmsSt += DadosFatura("icmsst")
            VicmsUfDest += DadosFatura("vicmsUfDest")
            If Not IsDBNull(DadosFatura("vFCPSTRet")) Then
                FCPSTRet += DadosFatura("vFCPSTRet")
            End If
            Frete += DadosFatura("frete")
            Produtos += DadosFatura("produtos")
            Desconto += DadosFatura("desconto")

            Linha += 3
            ' When the NotaFiscal setting ListarRecebimentosEmFatura reads "S", the receivables
            ' for this client and invoice number are printed on one extra line.
            If Fu_le_Meuini("NotaFiscal", "ListarRecebimentosEmFatura", 3).Trim.ToUpper = "S" Then
                Recebimentos = ORecebimentos.ConsultarTítuloPorNúmeroOrigem(DadosFatura("cliente"), DadosFatura("Número").trim)
                If Not Recebimentos Is Nothing Then
                    x = 15
                    ' Each title takes 25 mm starting at 15 mm, so the first three sit at 15, 40
                    ' and 65 mm.
                    For y As Integer = 0 To Recebimentos.Count - 1
                        pg.AddLT_MM(x, Linha, New Root.Reports.RepString(fp_Courier, "Vcto: " & Recebimentos(y).Vencimento & " - " & Format(Recebimentos(y).Valor, "###,##0.00")))
                        x += 25
                    Next
                    Linha += 3
                End If
            End If
            ' Past 195 mm on the landscape page, the page number is drawn and a new landscape page
            ' is started. The column header and rule are repeated there, and the cursor restarts
            ' at 16 mm.
            If Linha > 195 Then
                pg.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pp, 280, 0))
                j = j + 1
                pg.AddCB_MM(280, Linha + 10, New Root.Reports.RepString(fp, "Página. " & j))
                pg.AddLT_MM(5, Linha, New Root.Reports.RepLineMM(pp, 280, 0))
                pg = New Root.Reports.Page(rep)
                pg.SetLandscape()
                Linha = 10
                pg.AddLT_MM(5, Linha, New Root.Reports.RepString(fp_Courier, "Nota               Emissão       Cliente                                                                                                            Pedido   Cidade                                Estado                   Produtos                 Frete            Desconto          Base ICMS               ICMS        IcmsST         IcmsUFDest       FCPSTRet                              Total"))
                Linha += 3
                pg.AddLT_MM(5, Linha, New Root.Reports.RepLineMM(pp, 280, 0))
                Linha += 3

            End If


        End While


        ' After the last row, a rule separates the detail from the two totals lines.
        Linha += 3
        pg.AddLT_MM(5, Linha, New Root.Reports.RepLineMM(pp, 280, 0))
        Linha += 3

        ' This is the subtotal of the last day, which the loop never prints because no later day
        ' follows. With no rows at all, both this line and the grand totals show 0,00.
        pg.AddRT_MM(155, Linha, New Root.Reports.RepString(fp_Courier, Format(ProdutosDia, "###,##0.00")))
        pg.AddRT_MM(170, Linha, New Root.Reports.RepString(fp_Courier, Format(FreteDia, "###,##0.00")))
        pg.AddRT_MM(185, Linha, New Root.Reports.RepString(fp_Courier, Format(DescontoDia, "###,##0.00")))
        pg.AddRT_MM(200, Linha, New Root.Reports.RepString(fp_Courier, Format(BaseIcmsDia, "###,##0.00")))
        pg.AddRT_MM(215, Linha, New Root.Reports.RepString(fp_Courier, Format(IcmsDia, "###,##0.00")))
        pg.AddRT_MM(230, Linha, New Root.Reports.RepString(fp_Courier, Format(IcmsStDia, "###,##0.00")))
        pg.AddRT_MM(245, Linha, New Root.Reports.RepString(fp_Courier, Format(VicmsUfDestDia, "###,##0.00")))
        pg.AddRT_MM(260, Linha, New Root.Reports.RepString(fp_Courier, Format(FCPSTRetDia, "###,##0.00")))
        pg.AddRT_MM(280, Linha, New Root.Reports.RepString(fp_Courier, Format(TotNotasDia, "###,##0.00")))

        Linha += 6
        ' The grand-total line sits 6 mm below the last day's subtotal.
        pg.AddRT_MM(155, Linha, New Root.Reports.RepString(fp_Courier, Format(Produtos, "###,##0.00")))
        pg.AddRT_MM(170, Linha, New Root.Reports.RepString(fp_Courier, Format(Frete, "###,##0.00")))
        pg.AddRT_MM(185, Linha, New Root.Reports.RepString(fp_Courier, Format(Desconto, "###,##0.00")))
        pg.AddRT_MM(200, Linha, New Root.Reports.RepString(fp_Courier, Format(BaseIcms, "###,##0.00")))
        pg.AddRT_MM(215, Linha, New Root.Reports.RepString(fp_Courier, Format(ICMS, "###,##0.00")))
        pg.AddRT_MM(230, Linha, New Root.Reports.RepString(fp_Courier, Format(IcmsSt, "###,##0.00")))
        pg.AddRT_MM(245, Linha, New Root.Reports.RepString(fp_Courier, Format(VicmsUfDest, "###,##0.00")))
        pg.AddRT_MM(260, Linha, New Root.Reports.RepString(fp_Courier, Format(FCPSTRet, "###,##0.00")))
        pg.AddRT_MM(280, Linha, New Root.Reports.RepString(fp_Courier, Format(TotalNotas, "###,##0.00")))

        If con.State = ConnectionState.Open Then
            con.Close()
        End If

        ' The new page created here is not set to landscape, unlike the ones made inside the loop.
        If Linha > 280 Then
            pg.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pp, 280, 0))
            j = j + 1
            pg.AddCB_MM(197, Linha + 6, New Root.Reports.RepString(fp, "Página. " & j))
            pg = New Root.Reports.Page(rep)
            Linha = 6
        End If

        ' A closing rule and the page number go on whichever page is current.
        pg.AddLT_MM(5, Linha + 5, New Root.Reports.RepLineMM(pp, 280, 0))
        j = j + 1
        pg.AddCB_MM(197, 292, New Root.Reports.RepString(fp, "Página. " & j))
        pg.AddCB_MM(18, 292, New Root.Reports.RepString(fp, "Pedido: " & "ABA"))


        Try
            ' EliminaPontoseBarras is applied to today's date and time of day, so each run writes
            ' a new file name in Arquivos.
            Dim MyFileNmfe As String = App_Path() & "\Arquivos\ListaFatura-" & EliminaPontoseBarras(Today & TimeOfDay) & ".pdf"
            rep.Save(MyFileNmfe)
            ' The saved PDF is opened with whatever program the system associates with .pdf files.
            ' Failure to save or open lands in the message below.
            System.Diagnostics.Process.Start(MyFileNmfe)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do relatório, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lista Excel: the invoices of the PDF list's query, one a row under its column names, written
    ''' through Excel as NCM's list is, saved in App_Path\Arquivos and opened.
    ''' </summary>
    Private Sub RelatórioNfeExcel_Click(sender As Object, e As EventArgs) Handles RelatórioNfeExcel.Click
        ' Excel is started hidden and gets a new workbook whose first sheet is renamed NFe.
        Cursor = Cursors.WaitCursor
        Dim xls As New Microsoft.Office.Interop.Excel.Application
        xls.Visible = False
        Dim xlsOBJ = xls.Workbooks.Add
        Dim xlsPAG = xlsOBJ.Sheets(1)
        xlsPAG.Name = "NFe"
        ' Rebuilds MySql with the same filter and ordering as the PDF list.
        ConsultaDoRelatório()
        Dim con As New OleDbConnection(ConnectionString)
        Dim cmd As New OleDbCommand(MySql, con)
        con.Open()
        Dim DadosFatura As OleDbDataReader = cmd.ExecuteReader
        Dim Arquivo As Integer = 1
        ' Row 1 holds the column names returned by the query, aliases included. Arquivo is the
        ' sheet row counter.
        For Coluna As Integer = 0 To DadosFatura.FieldCount - 1
            xlsPAG.Cells(Arquivo, Coluna + 1).Value = DadosFatura.GetName(Coluna)
        Next
        ' Each invoice goes on the next row, one cell per query column, with values copied as the
        ' reader returns them.
        Do While DadosFatura.Read
            Arquivo += 1
            For Coluna As Integer = 0 To DadosFatura.FieldCount - 1
                xlsPAG.Cells(Arquivo, Coluna + 1).Value = DadosFatura(Coluna)
            Next
        Loop
        con.Close()
        ' Only columns A to Z are auto-fitted, which covers the query's column count.
        xlsPAG.Columns("A:Z").AutoFit()
        ' The extension is .xls when the produtos setting VersaoExcel reads "2003", and .xlsx for
        ' any other value.
        Dim cMovtoArquivoDestino As String = App_Path() & "\Arquivos\ListaFatura-" & EliminaPontoseBarras(Today & TimeOfDay) & If(Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "2003", ".xls", ".xlsx")
        Try
            xlsOBJ.SaveAs(cMovtoArquivoDestino)
            xlsOBJ.Close()
            Process.Start(cMovtoArquivoDestino)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try
        ' Quit runs after the Try block whether the save succeeded or not, so the hidden Excel
        ' instance is always told to exit.
        xls.Quit()
        Cursor = Cursors.Default
    End Sub

#End Region


End Class
