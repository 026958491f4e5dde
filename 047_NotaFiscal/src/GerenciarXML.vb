Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports Root.Reports
Imports System.Data.OleDb
Imports BarcodeLib

''' <summary>
''' Lists the period's invoices from fatura, excluding NFC-e, and checks each one's XML. It copies
''' the XMLs into a monthly folder, prints the PDF list, starts compactarpasta.ex and can build a
''' NOTFIS text from the selected rows.
''' </summary>
Public Class GerenciarXML
    ''' <summary>
    ''' Holds the whole NOTFIS text as one string. Button5_Click restarts it with "000", so each
    ''' click discards the previous content.
    ''' </summary>
    Dim ws_NOTFIS As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' For each grid row with a chave, makes sure the authorised XML is in the monthly folder and
    ''' writes the result into the XML column. The PDF list and compactarpasta.ex run only when no
    ''' XML is missing. Rows marked "XML não autorizado" do not count as missing, so they do not
    ''' stop the packing.
    ''' </summary>
    Private Sub verificar()
        Dim NomeXML As String
        Dim ContadorNaoEncontrado As Integer = 0

        If DataGridView1.RowCount = 0 Then
            MsgBox("Selecionar Filtro de Nota Fiscal.", vbCritical)
            Exit Sub
        End If

        contador = 0
        contadorNotas = 0
        Me.Cursor = Cursors.WaitCursor
        ' The month is zero-padded and the year is taken as it is, so month 3 gives a folder named
        ' "03-" followed by the four-digit year. It is made here, as File.Copy below does not make it.
        Dim PathColocarXML = App_Path() & "\Nfe\XML\" & Format(Month(Data1.Value), "00") & "-" & Year(Data1.Value) & "\"
        Directory.CreateDirectory(PathColocarXML)
        Label2.Text = PathColocarXML

        ' A copy of the rows: moving the current cell onto the new row below adds a row to the grid.
        For Each linha As DataGridViewRow In DataGridView1.Rows.Cast(Of DataGridViewRow).ToList()

            ' A null número, or the grid's blank new row, ends the whole pass, not just this row, so
            ' rows below it are never checked.
            If linha.IsNewRow OrElse IsDBNull(DataGridView1.Rows(linha.index).Cells("número").Value) Then Exit For
            ' Rows with a null or empty chave are skipped, but contadorNotas still counts them.
            If Not (IsDBNull(DataGridView1.Rows(linha.index).Cells("chave").Value) Or
                DataGridView1.Rows(linha.index).Cells("chave").Value.ToString = "") Then

                NomeXML = DataGridView1.Rows(linha.index).Cells("chave").Value.trim

                ' An XML already in the monthly folder is only checked again and never copied
                ' again. Otherwise the copy comes from PathResposta.
                If Not File.Exists(PathColocarXML & NomeXML & "-nfe.xml") Then

                    If File.Exists(PathResposta & "\" & NomeXML & "-nfe.xml") Then

                        If ProcuraNotas.VerificarXMLAutorizado(PathResposta & "\" & NomeXML & "-nfe.xml") = False Then
                            DataGridView1.Rows(linha.index).Cells("XML").Value = "XML não autorizado"
                            DataGridView1.Rows(linha.index).DefaultCellStyle.BackColor = Color.Red
                        Else
                            ' File.Copy does not overwrite. Here the target was checked just above
                            ' and is known to be absent.
                            File.Copy(PathResposta & "\" & NomeXML & "-nfe.xml", PathColocarXML & "\" & NomeXML & "-nfe.xml")
                            DataGridView1.Rows(linha.index).Cells("XML").Value = "OK"
                        End If

                    Else
                        ContadorNaoEncontrado += 1
                        DataGridView1.Rows(linha.index).Cells("XML").Value = "Não Encontrado"
                        DataGridView1.Rows(linha.index).DefaultCellStyle.BackColor = Color.Red
                    End If

                Else

                    If ProcuraNotas.VerificarXMLAutorizado(PathColocarXML & "\" & NomeXML & "-nfe.xml") = False Then
                        DataGridView1.Rows(linha.index).Cells("XML").Value = "XML não autorizado"
                        DataGridView1.Rows(linha.index).DefaultCellStyle.BackColor = Color.Red
                    Else
                        DataGridView1.Rows(linha.index).Cells("XML").Value = "OK"
                    End If

                    ' The cancellation event is only looked at for XMLs that were already in the
                    ' monthly folder when this pass started. An XML copied in this pass gets its
                    ' event on a later run.
                    If DataGridView1.Rows(linha.index).Cells("situação").Value.ToString = "C" Then

                        If File.Exists(PathEvento & "\" & "110111" & NomeXML & "01-proceventoNFE.xml") Then
                            ' The event is copied only when absent, so running the check again
                            ' does not make File.Copy fail.
                            If Not File.Exists(PathColocarXML & "\" & "110111" & NomeXML & "01-proceventoNFE.xml") Then
                                File.Copy(PathEvento & "\" & "110111" & NomeXML & "01-proceventoNFE.xml", PathColocarXML & "\" & "110111" & NomeXML & "01-proceventoNFE.xml")
                            End If
                            DataGridView1.Rows(linha.index).Cells("XML").Value = DataGridView1.Rows(linha.index).Cells("XML").Value & " - Evento de cancelamento"
                        Else
                            DataGridView1.Rows(linha.index).Cells("XML").Value = DataGridView1.Rows(linha.index).Cells("XML").Value & " -Não encontrado Evento"
                        End If

                    End If

                End If

            End If

            DataGridView1.Refresh()
            ' This counts every row visited, with or without a chave, and is the figure shown in
            ' the message below.
            contadorNotas += 1

            ' Moving the current cell keeps the grid scrolled to the row being processed.
            DataGridView1.CurrentCell = DataGridView1.Rows(linha.index + 1).Cells(1)
        Next

        Me.Cursor = Cursors.Default

        ' Only missing XMLs block the PDF and the packing tool.
        If ContadorNaoEncontrado > 0 Then
            MsgBox("Atenção!! Foram verificados " & contadorNotas & " notas, sendo que " & ContadorNaoEncontrado & " XMLs não foram encontrados, verificar pendência e tentar novamente.", vbCritical)

        Else

            If File.Exists(App_Path() & "\compactarpasta.ex") Then
                ' The ini entry and the PDF are written before Shell, so both exist when the tool
                ' starts. Shell returns without waiting for the tool.
                EscreveIni("EnvioXML", "ModoEnvio", "NFe-e")
                ListaFaturaPDF()
                Shell(App_Path() & "\compactarpasta.ex NF-e", AppWinStyle.NormalFocus)
            Else
                MsgBox("Verificar compactarpasta.ex", vbCritical)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the PDF list of invoices between Data1 and Data2, counting only orders with
    ''' lançamento = 0, and saves it by month.
    ''' </summary>
    Public Sub ListaFaturaPDF()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' SQL Server takes quoted date strings and the other database takes #...# literals. The
        ' SQL branch also sorts by descrição before número, and this changes where the date
        ' subtotals break.
        If TipoBcoDados = "SQL" Then
            MySql = "select f.número,Natureza,N.descrição,p.datarecebida as DataEntrega, f.emissão,c.razaosocial,f.totalnota as Total,p.rastreio,p.fretecobrado,f.qtevolume,f.seupedido as PedCli,f.pedido,f.pesoBruto,f.Frete,f.cidade,f.estado "
            MySql = MySql & ",T.EMpresa as Transportadora,f.icmsubst as ICMSST,f.obs,f.flag "
            MySql = MySql & " from fatura f,clientes c,transportadora t,pedidos p,natureza N"
            MySql = MySql & " where f.emissão >='" & ConverteDataSQL(Data1.Value) & "' And f.emissão <= '" & ConverteDataSQL(Data2.Value) & "'" & " And f.cliente = c.codigocliente And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0  and F.natureza=N.código    "
            MySql = MySql & " order by descrição,f.número "
        Else
            MySql = "select f.número,Natureza,N.descrição,p.datarecebida as DataEntrega, f.emissão,c.razaosocial,f.totalnota as Total,p.rastreio,p.fretecobrado,f.qtevolume,f.seupedido as PedCli,f.pedido,f.pesoBruto,f.Frete,f.cidade,f.estado "
            MySql = MySql & ",T.EMpresa as Transportadora,f.icmsubst as ICMSST,f.obs,f.flag "
            MySql = MySql & " from fatura f,clientes c,transportadora t,pedidos p,natureza N"
            MySql = MySql & " where f.emissão >=#" & ConverteDataSQL(Data1.Value.ToShortDateString) & "# And f.emissão <= #" & ConverteDataSQL(Data2.Value.ToShortDateString) & "#" & " And f.cliente = c.codigocliente And t.código = f.transportadora And f.pedido = p.número And p.lançamento = 0 and  F.natureza=N.código "
            MySql = MySql & " order by f.número "
        End If

        Dim Relatorio As Report
        Dim Pagina As Page
        Dim LinhasporPágina As Integer
        Dim rpt5 As Integer
        Dim Pagina01F As FontDef
        Dim fontePagina01 As FontDef
        Dim FTitulo001 As FontProp
        Dim FEmpresa As FontProp
        Dim FItens As FontProp
        Dim FFrios As FontProp
        Dim Negrito As FontProp
        Dim FTotal As FontProp
        Dim FTotal001 As FontProp
        Dim FCodigoBarras As FontDef
        Dim PenGrosso As PenProp
        Dim endereco As String
        Dim fone As String
        Dim TotalNotas As Decimal
        Dim TotalGeral As Decimal
        Dim logo As String
        Dim pen05 As PenProp
        Dim Conexao1 As OleDbConnection

        Conexao1 = New OleDb.OleDbConnection
        Conexao1.ConnectionString = ConnectionString
        Dim sssComando As OleDb.OleDbCommand
        sssComando = Conexao1.CreateCommand

        Conexao1.Open()
        sssComando.CommandText = MySql
        ' The reader stays open until Conexao1 is closed after the totals.
        Dim sreader As OleDb.OleDbDataReader = sssComando.ExecuteReader


        Me.Cursor = Cursors.WaitCursor

        Relatorio = New Report(New PdfFormatter)
        Pagina = New Page(Relatorio)

        ' Definir o tipo de Fonte a ser utilizada
        Pagina01F = New FontDef(Relatorio, "Arial")
        fontePagina01 = New FontDef(Relatorio, CType(3, FontDef.StandardFont))

        ' Tamanho da Titulo001 a ser utilizada
        FTitulo001 = New FontPropMM(Pagina01F, 2)
        FEmpresa = New FontPropMM(Pagina01F, 4)
        FEmpresa.bBold = True
        Negrito = New FontPropMM(Pagina01F, 2)
        Negrito.bBold = True
        PenGrosso = New PenPropMM(Relatorio, 0.2, Color.Black)
        pen05 = New PenPropMM(Relatorio, 0.4, Color.Black)
        FItens = New FontPropMM(fontePagina01, 1.8)
        FFrios = New FontPropMM(fontePagina01, 2.5)
        FTotal = New FontPropMM(fontePagina01, 3.2)

        FCodigoBarras = New FontDef(Relatorio, "c39hrp36dltt")
        FTotal001 = New FontPropMM(New FontDef(Relatorio, CType(0, FontDef.StandardFont)), 5)

        Dim TamanhoLetra As String = 10
        LinhasporPágina = 41

        Dim BarcodeWriter As New Barcode

        Dim data_controle As String

        LinhasporPágina = 41
        If Dir(App_Path() & "\Imagens\Logo.jpg", FileAttribute.Normal) <> "" Then
            logo = App_Path() & "\Imagens\Logo.jpg"
            Pagina.AddCB_MM(30, 20, New RepImageMM(logo, 50, 20))
        End If

        ' LinhasporPágina is the vertical position in millimetres on the current page, not a count
        ' of lines.
        LinhasporPágina = 10   'inicializa
        Pagina.AddCB_MM(5, New RepString(FEmpresa, Empresas.Empresa))
        endereco = Trim(Empresas.Endereço) & "," & Trim(Empresas.Numero) & " - " & Trim(Empresas.Bairro) & " - " & Trim(Empresas.Cidade) & " - " & Trim(Empresas.Estado) & " CEP:" & Trim(Empresas.Cep)
        Pagina.AddCB_MM(9, New RepString(FTitulo001, endereco))
        fone = "Fone: " & Trim(Empresas.Fone)
        If Not IsDBNull(Empresas.EndEntrega) Then
            Pagina.AddCB_MM(12, New RepString(FTitulo001, " e-mail: " & Trim(Empresas.EndEntrega)))
        End If

        Pagina.AddLT_MM(190, LinhasporPágina, New RepString(FTitulo001, TimeOfDay))
        Pagina.AddLT_MM(190, LinhasporPágina + 5, New RepString(FTitulo001, Today))

        ' Header layout in mm: title at 20, rule at 22, column header at 23, rule at 26. The first
        ' record then adds a rule at 35 and prints at 38.
        LinhasporPágina = LinhasporPágina + 10
        Pagina.AddCB_MM(100, LinhasporPágina, New RepString(FFrios, "Notas Fiscais do período de " & Data1.Value.ToShortDateString & " a " & Data2.Value.ToShortDateString))
        LinhasporPágina = LinhasporPágina + 2
        Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
        LinhasporPágina += 1
        Pagina.AddLT_MM(5, LinhasporPágina, New RepString(FTitulo001, "Nota Fiscal        Emissão     Cliente                                                                                           Valor     Pedido                 Cidade                                    Estado"))
        LinhasporPágina = LinhasporPágina + 3
        Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
        LinhasporPágina = LinhasporPágina + 3
        TotalNotas = 0
        ' Rows arrive in query order. A subtotal is printed each time emissão differs from the
        ' previous row, which gives one subtotal per run of equal values.
        While sreader.Read
            If data_controle = "" Then
                data_controle = sreader.Item("emissão")
                LinhasporPágina = LinhasporPágina + 6
                Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
                LinhasporPágina = LinhasporPágina + 3
            End If
            If data_controle <> sreader.Item("emissão") Then
                Pagina.AddRT_MM(125, LinhasporPágina, New RepString(FItens, Format(TotalGeral, "###,##0.00")))
                data_controle = sreader.Item("emissão")
                TotalGeral = 0
                LinhasporPágina = LinhasporPágina + 3
                Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
                LinhasporPágina = LinhasporPágina + 3
            End If
            Pagina.AddLT_MM(5, LinhasporPágina, New RepString(FItens, sreader.Item("Número")))
            Pagina.AddLT_MM(25, LinhasporPágina, New RepString(FItens, Mid(sreader.Item("emissão"), 1, 10)))
            ' Cancelled invoices (flag "C") print only their number, date and CANCELADO, and they
            ' add to neither total.
            If sreader.Item("flag") = "C" Then
                Pagina.AddLT_MM(40, LinhasporPágina, New RepString(FItens, "CANCELADO"))
            Else
                Pagina.AddLT_MM(40, LinhasporPágina, New RepString(FItens, Mid(sreader.Item("RazaoSocial"), 1, 45)))
                Pagina.AddRT_MM(125, LinhasporPágina, New RepString(FItens, Format(sreader.Item("total"), "###,##0.00")))
                Pagina.AddLT_MM(130, LinhasporPágina, New RepString(FItens, sreader.Item("pedido")))
                Pagina.AddRT_MM(150, LinhasporPágina, New RepString(FItens, sreader.Item("natureza")))
                Pagina.AddLT_MM(160, LinhasporPágina, New RepString(FItens, sreader.Item("cidade")))
                Pagina.AddLT_MM(200, LinhasporPágina, New RepString(FItens, sreader.Item("estado")))
                ' TotalNotas is the grand total of the list. TotalGeral is the subtotal of the
                ' current run and is reset at each break.
                TotalNotas = TotalNotas + sreader.Item("total")
                TotalGeral = TotalGeral + sreader.Item("total")
            End If

            LinhasporPágina = LinhasporPágina + 3
            ' Past 280 mm the page is closed with a rule at 289 and a page number. The new page
            ' repeats the column header, so its first row prints at 16 mm.
            If LinhasporPágina > 280 Then
                Pagina.AddLT_MM(5, 289, New RepLineMM(PenGrosso, 200, 0))
                rpt5 = rpt5 + 1
                Pagina.AddCB_MM(197, LinhasporPágina + 10, New RepString(FTitulo001, "Página. " & rpt5))
                Pagina = New Page(Relatorio)
                LinhasporPágina = 10
                Pagina.AddLT_MM(5, LinhasporPágina, New RepString(FTitulo001, "Nota Fiscal        Emissão     Cliente                                                                                           Valor     Pedido                 Cidade                                    Estado"))
                LinhasporPágina = LinhasporPágina + 3
                Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
                LinhasporPágina = LinhasporPágina + 3
            End If
        End While

        ' Prints the subtotal of the last run, then the grand total 6 mm lower at the same x.
        Pagina.AddRT_MM(125, LinhasporPágina, New RepString(FItens, Format(TotalGeral, "###,##0.00")))
        LinhasporPágina = LinhasporPágina + 3
        Pagina.AddLT_MM(5, LinhasporPágina, New RepLineMM(PenGrosso, 200, 0))
        LinhasporPágina = LinhasporPágina + 3
        Pagina.AddRT_MM(125, LinhasporPágina, New RepString(FItens, Format(TotalNotas, "###,##0.00")))

        If Conexao1.State = ConnectionState.Open Then Conexao1.Close()

        ' If the totals crossed 280 mm they stay on that page. Only the closing rule and the final
        ' page number move to a new page.
        If LinhasporPágina > 280 Then
            Pagina.AddLT_MM(5, 289, New RepLineMM(PenGrosso, 200, 0))
            rpt5 = rpt5 + 1
            Pagina.AddCB_MM(197, LinhasporPágina + 6, New RepString(FTitulo001, "Página. " & rpt5))
            Pagina = New Page(Relatorio)
            LinhasporPágina = 6
        End If
        Pagina.AddLT_MM(5, LinhasporPágina + 5, New RepLineMM(PenGrosso, 200, 0))
        rpt5 = rpt5 + 1
        Pagina.AddCB_MM(197, 292, New RepString(FTitulo001, "Página. " & rpt5))
        Pagina.AddCB_MM(18, 292, New RepString(FTitulo001, "Pedido: ABA"))

        Try
            ' Month 3 gives "ListaFatura-03-" plus the four-digit year. The file goes in NFE\XML
            ' itself, not in the monthly subfolder, and an existing file with that name is
            ' replaced.
            Dim NomeArquivoPDFLista = App_Path() & "\NFE\XML\ListaFatura-" & Format(Month(Data1.Value), "00") & "-" & Format(Year(Data1.Value), "0000") & ".pdf"

            If File.Exists(NomeArquivoPDFLista) Then
                File.Delete(NomeArquivoPDFLista)
            End If

            Relatorio.Save(NomeArquivoPDFLista)
        Catch ex As Exception
            ' Errors from the delete or the save end here with only a message. verificar then
            ' still starts compactarpasta.ex.
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the grid for the period, newest first. The ' ' as XML column is the blank column that
    ''' verificar and Button5_Click write their status into.
    ''' </summary>
    Private Sub Filtrar()
        Me.Cursor = Cursors.WaitCursor

        If TipoBcoDados = "SQL" Then
            MySql = "select   Número,  convert(date,Emissão,103) as Emissão ,clientes.codigocliente as Cliente, Clientes.razaosocial as [Nome] ,Estado as UF,Natureza.descrição,format(Totalnota,'0.00') as [Total Nota],"
            MySql = MySql & " flag as [Situação], Pedido,chave,Recibo,status,Motivo,' ' as XML "
            MySql = MySql & " From fatura,clientes,Natureza Where fatura.natureza=Natureza.código And natureza <> 'NFC-e' and  fatura.cliente=clientes.codigocliente  "
        Else
            MySql = "Select   Número, format(Emissão,'dd/MM/yyyy') as [Emissão],clientes.codigocliente as Cliente, Clientes.razaosocial as [Nome] ,Estado as UF,Natureza.descrição,format(Totalnota,'0.00') as [Total Nota],"
            MySql = MySql & "flag as [Situação], Pedido,chave,Recibo,status,Motivo,' ' as XML "
            MySql = MySql & " From fatura, clientes, Natureza Where fatura.natureza = Natureza.código And natureza <> 'NFC-e' And fatura.cliente = clientes.codigocliente "
        End If

        If TipoBcoDados = "SQL" Then
            MySql = MySql & " And emissão between '" & ConverteDataSQL(Data1.Value) & "' and '" & ConverteDataSQL(Data2.Value) & "' order by emissão desc,número desc "
        Else
            ' Mid reads Data1.Value as text, so the current culture must show dates as dd/MM/yyyy
            ' with two-digit day and month. That text is rearranged into #MM/dd/yyyy#, and any
            ' time part beyond the first 10 characters is ignored.
            MySql = MySql & " and emissão between #" & Mid(Data1.Value, 4, 2) & "/" & Mid(Data1.Value, 1, 2) & "/" & Mid(Data1.Value, 7, 4) & "# and #" & Mid(Data2.Value, 4, 2) & "/" & Mid(Data2.Value, 1, 2) & "/" & Mid(Data2.Value, 7, 4) & "# order by emissão desc,número desc "
        End If
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        da.Fill(ds, "fatura")
        DataGridView1.DataSource = ds.Tables("fatura")
        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' These columns are addressed by index, so the widths and the right alignment below depend
        ' on the SELECT order: 0 Número, 1 Emissão, 2 Cliente, 3 Nome, 5 descrição, 6 Total Nota,
        ' 7 Situação, 8 Pedido.
        DataGridView1.Columns(0).Width = 60
        DataGridView1.Columns(1).Width = 70
        DataGridView1.Columns(2).Width = 40
        DataGridView1.Columns(3).Width = 250
        DataGridView1.Columns("UF").Width = 30
        DataGridView1.Columns(5).Width = 100
        DataGridView1.Columns(6).Width = 80
        DataGridView1.Columns(7).Width = 60
        DataGridView1.Columns(8).Width = 50
        DataGridView1.Columns("Chave").Width = 270
        DataGridView1.Columns("Recibo").Width = 100
        DataGridView1.Columns("Status").Width = 40
        DataGridView1.Columns("Motivo").Width = 200

        DataGridView1.Columns("XML").Width = 200

        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Conexao = Nothing
        Me.Cursor = Cursors.Default
        DataGridView1.Focus()
    End Sub

    ''' <summary>
    ''' Defaults the period to the previous month and then filters and verifies at once. Opening the
    ''' form can therefore copy files, write the PDF and start the packing tool.
    ''' </summary>
    Private Sub GerenciarXML_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strData As String
        Dim Mes As Integer = Month(Today) - 1
        Dim Ano As Integer = Year(Today)
        ' In January the month before is December of the previous year.
        If Mes < 1 Then
            Mes = 12
            Ano = Ano - 1
        End If

        strData = ""
        ' The string is parsed with the current culture, so it relies on day-first dates.
        Data1.Value = "01/" & Format(Mes, "00") & "/" & Ano
        strData = Func_Ultimo_Dia_Mes(Data1.Value)
        Data2.Value = strData

        Label2.Text = ""
        Filtrar()
        verificar()
    End Sub
    ''' <summary>
    ''' Goes to the first day of the next month and steps back one day. For example, month 2 of a
    ''' leap year gives day 29.
    ''' </summary>
    Public Function Func_Ultimo_Dia_Mes(ByVal paramDataX As Date) As Date
        Dim Data_Result As Date
        Data_Result = DateAdd("m", 1, DateSerial(Year(paramDataX), Month(paramDataX), 1))
        Data_Result = DateAdd("d", -1, Data_Result)
        Return Data_Result
    End Function

    ''' <summary>
    ''' Starts the packing tool with no checks at all. This button is hidden in the designer.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If File.Exists(App_Path() & "\compactarpasta.ex") Then
            Shell(App_Path() & "\compactarpasta.ex NF-e", AppWinStyle.NormalFocus)
        Else
            MsgBox("Verificar compactarpasta.ex", vbCritical)
        End If
    End Sub


    ' NOTFIS para gerar a nota fiscal no POSTO.

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim NomeXML As String
        Dim contadorNaoEncontrado As Integer = 0

        If DataGridView1.RowCount = 0 Then
            MsgBox("Selecionar Nota Fiscal.", vbCritical)
            Exit Sub
        End If

        contador = 0
        contadorNotas = 0
        Me.Cursor = Cursors.WaitCursor
        ' The monthly folder here is built under PastaSistema, while verificar uses App_Path.
        Dim PathColocarXML = PastaSistema & "\Nfe\XML\" & Format(Month(Data1.Value), "00") & "-" & Year(Data1.Value) & "\"

        ws_NOTFIS = "000" 'Cabeçalho
        ws_NOTFIS = ws_NOTFIS & Mid(Empresas.Empresa, 1, 35)
        ws_NOTFIS = ws_NOTFIS & Mid(Empresas.Empresa, 1, 35)
        ' With dd/MM/yyyy short dates this gives 8 digits, and ShortTime below gives 4. Both
        ' depend on the culture.
        ws_NOTFIS = ws_NOTFIS & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "")
        ws_NOTFIS = ws_NOTFIS & FormatDateTime(TimeOfDay, DateFormat.ShortTime).Replace(":", "")
        ws_NOTFIS = ws_NOTFIS & "NOTDDMMHHMMS"
        ws_NOTFIS = ws_NOTFIS & Space(145)


        'Cabecalho da Nota
        ws_NOTFIS = ws_NOTFIS & "310"
        ws_NOTFIS = ws_NOTFIS & "NOTFIDDMMHHMMS"
        ws_NOTFIS = ws_NOTFIS & Space(223)


        ws_NOTFIS = ws_NOTFIS & "311" 'Empresa
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.cgc), 1, 14)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.IEstadual), 1, 15)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Endereço & "," & Empresas.Numero), 1, 40)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Cidade), 1, 35)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Cep), 1, 9)
        ws_NOTFIS = ws_NOTFIS & "ESTADO=" & Mid(EliminaPontoseBarras(Empresas.Estado), 1, 2)
        ws_NOTFIS = ws_NOTFIS & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "")
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Empresa), 1, 40)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Ibge), 1, 2)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Ibge), 1, 10)
        ws_NOTFIS = ws_NOTFIS & Space(67)

        ws_NOTFIS = ws_NOTFIS & "312"
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.cgc), 1, 14)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.IEstadual), 1, 15)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Endereço & "," & Empresas.Numero), 1, 40)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Cidade), 1, 35)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Cep), 1, 9)
        ws_NOTFIS = ws_NOTFIS & "ESTADO=" & Mid(EliminaPontoseBarras(Empresas.Estado), 1, 2)
        ws_NOTFIS = ws_NOTFIS & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "")
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Empresa), 1, 40)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Ibge), 1, 2)
        ws_NOTFIS = ws_NOTFIS & Mid(EliminaPontoseBarras(Empresas.Ibge), 1, 10)
        ws_NOTFIS = ws_NOTFIS & Space(67)

        ' A copy of the rows, as in verificar: moving the current cell onto the new row adds a row.
        For Each linha As DataGridViewRow In DataGridView1.Rows.Cast(Of DataGridViewRow).ToList()
            If linha.IsNewRow OrElse IsDBNull(DataGridView1.Rows(linha.index).Cells("número").Value) Then Exit For
            If DataGridView1.Rows(linha.index).Selected Then
                ' A selected row must have a chave here, because it is trimmed without a null
                ' check.
                NomeXML = DataGridView1.Rows(linha.index).Cells("chave").Value.trim

                ' Unlike verificar, this always reads from PathResposta, even when the monthly
                ' folder already has the XML.
                If File.Exists(PathResposta & "\" & NomeXML & "-nfe.xml") Then

                    If ProcuraNotas.VerificarXMLAutorizado(PathResposta & "\" & NomeXML & "-nfe.xml") = False Then
                        DataGridView1.Rows(linha.index).Cells("XML").Value = "XML não autorizado"
                        DataGridView1.Rows(linha.index).DefaultCellStyle.BackColor = Color.Red
                    Else
                        ' The copy overwrites the one verificar already put in the monthly folder
                        ' on load.
                        File.Copy(PathResposta & "\" & NomeXML & "-nfe.xml", PathColocarXML & "\" & NomeXML & "-nfe.xml", True)
                        DataGridView1.Rows(linha.index).Cells("XML").Value = "OK"


                        'MONTA NOTFIS 
                        'Dados Transportadora
                        ws_NOTFIS = ws_NOTFIS & "313"
                        ws_NOTFIS = ws_NOTFIS & Space(15) 'cnpj transp
                        ws_NOTFIS = ws_NOTFIS & Space(7)
                        ws_NOTFIS = ws_NOTFIS & "2"
                        ws_NOTFIS = ws_NOTFIS & "2"
                        ws_NOTFIS = ws_NOTFIS & "2"
                        ws_NOTFIS = ws_NOTFIS & "C"
                        ws_NOTFIS = ws_NOTFIS & "001" 'serie
                        ' Takes the 8 characters starting at position 37, which for a 44-character
                        ' chave are its last 8.
                        ws_NOTFIS = ws_NOTFIS & Mid(NomeXML, 37, 8) 'Nota Fiscal
                        ws_NOTFIS = ws_NOTFIS & FormatDateTime(Today, DateFormat.ShortDate).Replace("/", "")
                        ws_NOTFIS = ws_NOTFIS & Space(15) 'placa
                        ws_NOTFIS = ws_NOTFIS & "CAIXAS         "
                        ws_NOTFIS = ws_NOTFIS & "0000000"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "0000000"
                        ws_NOTFIS = ws_NOTFIS & "00000"
                        ws_NOTFIS = ws_NOTFIS & "S"
                        ws_NOTFIS = ws_NOTFIS & "S"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & Space(7)
                        ws_NOTFIS = ws_NOTFIS & "N"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000" 'valor produto
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "I"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "000000000000000"
                        ws_NOTFIS = ws_NOTFIS & "319"
                        ws_NOTFIS = ws_NOTFIS & Space(15) 'cnpj agente
                        ws_NOTFIS = ws_NOTFIS & Space(8) 'cód   agente
                        ws_NOTFIS = ws_NOTFIS & Space(4) 'cnpj   agente
                        ws_NOTFIS = ws_NOTFIS & Space(44) 'nome   agente
                        ws_NOTFIS = ws_NOTFIS & "333"
                        ws_NOTFIS = ws_NOTFIS & Space(4) 'arm
                        ws_NOTFIS = ws_NOTFIS & Space(1) 'sub arm
                        ws_NOTFIS = ws_NOTFIS & Space(8) 'cod cli
                        ws_NOTFIS = ws_NOTFIS & Space(4) 'loja
                        ws_NOTFIS = ws_NOTFIS & Space(8) 'nota original
                        ws_NOTFIS = ws_NOTFIS & Space(4) 'serie original
                        ws_NOTFIS = ws_NOTFIS & Space(15) 'chave de acesso
                        ws_NOTFIS = ws_NOTFIS & "N"  'conhecimento
                        ws_NOTFIS = ws_NOTFIS & Space(10) 'OBS
                    End If

                    DataGridView1.Refresh()
                    ' Counts selected rows whose XML was found, whether it was authorised or not.
                    contadorNotas += 1

                Else
                    contadorNaoEncontrado += 1
                    DataGridView1.Rows(linha.index).Cells("XML").Value = "Não Encontrado"
                    DataGridView1.Rows(linha.index).DefaultCellStyle.BackColor = Color.Red
                End If
            End If

            DataGridView1.CurrentCell = DataGridView1.Rows(linha.index + 1).Cells(1)
        Next

        Me.Cursor = Cursors.Default
        Label2.Text = "Foram verificados " & contadorNotas & " notas."
        MsgBox("Operação concluída.", vbInformation)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Filtrar()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        verificar()
    End Sub
End Class
