' Builds a PDF report of incoming invoice items for the company chosen in the saved settings. On
' load, the form reads the settings and looks up the company. It then opens and tests that
' company's database and fills the report-type combo. The chosen report type drives both which
' filter fields are visible and which WHERE clause the query gets. The report generator streams
' the query rows through a grouped layout that gives per-invoice subtotals and grand totals, saves
' the PDF under a timestamped name in the Arquivos folder and opens it.
Imports System.Data.OleDb
Imports System.Data
Imports System.IO.File
Imports System.IO
Imports System.Math


Public Class FrmMenu
    Public ws_hifem As String = "-------------------------------------------------------------------------------------------------------------------------------------------------------"
    Public ws_linha As String
    Public ws_barras As String
    Public ContaLinhas As Integer
    Public pagina As Integer
    Public TipoDataSql As String
    ''' <summary>
    ''' Holds "SQL" or "POSTGRESQL" as set by CarregarEmpresas. Any other company value leaves it
    ''' unchanged, and AbreBancoDados and the report then take their non-SQL (Jet) branch.
    ''' </summary>
    Public TipoBcoDados As String
    Public ImpressoraPadrão As String
    Public TítuloRelatório As String
    Public TotalVendas As Decimal
    Public TotalQtde As Decimal
    Public TotalCusto As Decimal
    ''' <summary>
    ''' Full path of the PDF file. It is reassigned just before each save.
    ''' </summary>
    Public Arquivo As String
    Private oProdutos As New BLL.Produtos
    Private Produtos As New Model.Produtos
    Private TotalPedido As Decimal
    Private ws_peso As Decimal
    Private ws_pesototal As Decimal
    Private ObsPedido As String
    Private oEmpresa As New BLL.Empresa
    Private Empresa As New Model.Empresa
    Private oPedidos As New BLL.Pedidos
    Private ListadePedidos As New List(Of Model.Pedidos)
    Private oPedidosItens As New BLL.Pedidos
    Private ListadePedidosItens As New List(Of Model.Pedidos)


    ''' <summary>
    ''' Call order matters here: CarregarEmpresas must run before AbreBancoDados, because
    ''' AbreBancoDados picks its connection type from TipoBcoDados, which CarregarEmpresas sets.
    ''' </summary>
    Private Sub FrmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Carregando Valores solicitados no Config
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", 16)
            End
        End Try
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        VerificarComandos()

        ' Ensures the output folder exists so that Report.Save in ListaItensNFEntrada_PDF has
        ' somewhere to write.
        If Not Directory.Exists(App_Path() & "\Arquivos") Then
            Directory.CreateDirectory(App_Path() & "\Arquivos")
        End If

    End Sub


    ''' <summary>
    ''' These item texts must match the Select Case strings in ListaItensNFEntrada_PDF and
    ''' ComboRelatório_SelectedIndexChanged character for character. Otherwise a selection matches
    ''' no case and builds no query or changes no visibility.
    ''' </summary>
    Public Sub VerificarComandos()

        ComboRelatório.Items.Add("Entrada Nota Fiscal - Data Emissão")
        ComboRelatório.Items.Add("Entrada Nota Fiscal - Data Entrada")
        ComboRelatório.Items.Add("Entrada Nota Fiscal - Fornecedor")
        ComboRelatório.Items.Add("Entrada Nota Fiscal - Nota Fiscal")

    End Sub

    ''' <summary>
    ''' Despite the name, this sets a .pdf path and runs the PDF report. The report recomputes
    ''' Arquivo itself before saving.
    ''' </summary>
    Private Sub Gerar_Arquivo_Excel()
        Arquivo = App_Path() & "\Arquivos\" & "Relatorio-" & EliminaPontoseBarras(CStr(Today) & CStr(TimeOfDay)) & ".pdf"
        ListaItensNFEntrada_PDF()
    End Sub

    ''' <summary>
    ''' Looks up the company by the code read at load. If none is found it returns after the
    ''' message, and TipoBcoDados and TipoDataSql keep whatever values they already had.
    ''' </summary>
    Public Sub CarregarEmpresas()

        '''''''''''''' EMPRESA
        Empresa = CType(Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa), Model.Empresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa Não catalogada.", 16)
            Exit Sub
        Else
            ConnectionstringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
            ConexaoEmpresa = New OleDbConnection(ConnectionstringEmpresa)
        End If
        If Empresa.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresa.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        ' An empty company date style falls back to "101", which selects the year/month/day layout
        ' in ConverteDataSQL.
        If Empresa.TipoDataSQL = "" Then
            TipoDataSql = "101"
        Else
            TipoDataSql = Empresa.TipoDataSQL
        End If

    End Sub

    ''' <summary>
    ''' Repeats the company lookup for the given code, then opens and immediately closes a
    ''' connection. This only proves the database is reachable, and a failure ends the application.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal CodEmpresa As String)
        Empresa = CType(Oempresas.ConsultarEmpresaPorCódigo(CodEmpresa), Model.Empresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa Não Catalogada.", 16)
            Exit Sub
        End If

        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password is passed through CripSenha before it goes into the
                ' connection string.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresa.Usuario & ";Password=" & CripSenha(Empresa.Senha) & ";Initial Catalog=" & Empresa.NomeDoBanco & ";Data Source=" & Empresa.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()

        Else
            ' Runs first so that PastaSistema is filled for the not-found message below.
            VerificarNomeDoBancoDados()

            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresa.BancoDeDados & ";User Id=admin;Password=;"
            ' Dir returns an empty string when the file does not exist, so a missing database file
            ' shows a message and terminates the application.
            If Dir(Empresa.BancoDeDados) = "" Then
                MsgBox("Atenção! Banco de Dados: " & Empresa.BancoDeDados & ", Não Encontrado em " & PastaSistema & " " & ConnectionString, 16 & Err.Description, "ATENÇÃO!")
                End
            End If
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            Conexao.Close()
            VerificarNomeDoBancoDados()
        End If

    End Sub

    ''' <summary>
    ''' Splits Empresa.BancoDeDados at its last backslash by scanning from the end. For
    ''' "D:\a\b.mdb", NomeDoBancoDados becomes "b.mdb" and PastaSistema becomes "D:\a\", keeping the
    ''' trailing backslash. With no backslash, contador reaches 0, so the name is the whole string
    ''' and the folder is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim contador As Integer
        contador = Empresa.BancoDeDados.Length
        Do While contador >= 1
            If Mid(Empresa.BancoDeDados, contador, 1) = "\" Then
                Exit Do
            End If
            NomeDoBancoDados = Mid(Empresa.BancoDeDados, contador, 1) & NomeDoBancoDados
            contador -= 1
        Loop
        PastaSistema = Mid(Empresa.BancoDeDados, 1, contador)
    End Sub

    ''' <summary>
    ''' Rearranges a date string by position: characters 7-10, 1-2 and 4-5. For text laid out as
    ''' dd/MM/yyyy, style "101" gives yyyy/MM/dd, while "103" and any other style give yyyy/dd/MM.
    ''' The result is only correct if the input text has that fixed layout.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        Dim datastring As Object
        Select Case Me.TipoDataSql
            Case "103"
                datastring = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                datastring = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                datastring = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
        End Select
        Return datastring
    End Function

    ''' <summary>
    ''' Turns a yyyy-MM-dd prefix into dd/MM/yyyy by taking characters 9-10, 6-7 and 1-4. The report
    ''' feeds it the first 10 characters of the SQL emission value.
    ''' </summary>
    Public Function ConverteData(ByVal data As String)
        Dim datastring As Object
        datastring = Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4)
        Return datastring
    End Function

    ''' <summary>
    ''' Replaces each character with the character whose code is its original code XORed with twice
    ''' its 1-based position. For example, "A" (65) at position 1 is XORed with 2, giving 67 ("C").
    ''' Leading and trailing spaces are trimmed first, and an empty input gives an empty result.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim m_strReturn As String
        Dim m_intValue As String
        Dim m_intI As Integer
        strSenha = Trim(strSenha)
        For m_intI = 1 To Len(strSenha)
            m_intValue = Asc(Mid(strSenha, m_intI, 1))
            m_intValue = Chr(Trim(Str(Val(m_intValue) Xor m_intI * 2)))
            m_strReturn = m_strReturn & m_intValue
        Next
        CripSenha = m_strReturn
    End Function

    ''' <summary>
    ''' A report type must be chosen, because the query text is built only inside the Select Case on
    ''' the combo text. The button stays disabled while the report runs, which blocks repeated
    ''' clicks.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ComboRelatório.SelectedIndex = -1 Then
            MsgBox("Selecionar tipo de relatório.", 16)
            Exit Sub
        End If
        TítuloRelatório = ""
        Me.Button1.Enabled = False
        Gerar_Arquivo_Excel()
        Me.Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' End terminates the application at once, without raising the normal form-closing events.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

    ''' <summary>
    ''' Builds the query for the chosen report type, reads it with a data reader and lays out the
    ''' rows on PDF pages in millimetre coordinates. It tracks the vertical position in y and starts
    ''' a new page past 280. The output is grouped by supplier and invoice, with per-invoice
    ''' subtotals and grand totals.
    ''' </summary>
    Public Sub ListaItensNFEntrada_PDF()
        Dim Parâmetros As New List(Of Object)
        Conexao = New OleDbConnection(ConnectionString)
        Select Case ComboRelatório.Text
            Case "Entrada Nota Fiscal - Data Emissão"
                ' The SQL path compares emission dates against quoted strings made by
                ' ConverteDataSQL. The Jet path uses #MM-dd-yyyy# literals, which Jet reads as
                ' month first.
                If TipoBcoDados = "SQL" Then
                    MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                    MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                    MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                    MySql = MySql & " where e.flag='1' and e.emissão >= '" & ConverteDataSQL(DataInicial.Value) & "' And e.emissão <= '" & ConverteDataSQL(DataFinal.Value) & "' And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "

                Else
                    MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                    MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                    MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                    MySql = MySql & " where e.flag='1' and e.emissão >= #" & Format(DataInicial.Value, "MM-dd-yyyy") & "# And e.emissão <= #" & Format(DataFinal.Value, "MM-dd-yyyy") & "# And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "
                End If
            Case "Entrada Nota Fiscal - Data Entrada"
                If TipoBcoDados = "SQL" Then
                    MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                    MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                    MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                    MySql = MySql & " where e.flag='1' and e.dataentrada >= '" & ConverteDataSQL(DataInicial.Value) & "' And e.dataentrada <= '" & ConverteDataSQL(DataFinal.Value) & "' And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "

                Else
                    MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                    MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                    MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                    MySql = MySql & " where e.flag='1' and e.dataentrada >= #" & Format(DataInicial.Value, "MM-dd-yyyy") & "# And e.dataentrada <= #" & Format(DataFinal.Value, "MM-dd-yyyy") & "# And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "
                End If
            Case "Entrada Nota Fiscal - Fornecedor"
                MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                ' OLE DB parameters are positional, so each ? must be matched by a Parâmetros.Add
                ' in the same order. Here the supplier name is compared exactly after trimming.
                MySql = MySql & " where e.flag='1' and f.forn_razao = ? And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "
                Parâmetros.Add(Me.txtNomeFor.Text.Trim)

            Case "Entrada Nota Fiscal - Nota Fiscal"
                MySql = " Select e.emissão,e.nfiscal as Nota,e.codfor as Fornecedor,f.forn_razao as Nome,f.forn_estado as UF,i.coditem as produto,i.descrição,i.CFOP,i.sittributária as CST,i.Unitário"
                MySql = MySql & ",i.baseicms,i.valicms,i.BaseIcmsSubst,i.ValorIcmsSubst,i.valipi,i.frete,i.desconto,i.voutro,i.totitem,i.BasePis,i.valorpis,i.Basecofins,i.valorcofins,i.qte"
                MySql = MySql & " from entradas e,fornecedores f,itens_in i "
                MySql = MySql & " where e.flag='1' and e.nfiscal = ? And e.codfor=f.forn_codigo And e.nfiscal=i.nfiscal "
                Parâmetros.Add(Me.txtNúmero.Text)
        End Select

        ' Appended for every report type whenever the code box has text, even if the box is
        ' hidden. It adds its parameter last, after any ? already placed in the WHERE clause.
        If txtCodFor.Text <> "" Then
            MySql = MySql & " and e.codfor = ?"
            Parâmetros.Add(Val(txtCodFor.Text))
        End If

        ' The grouping loop below depends on this order, which keeps all rows of one supplier
        ' together and, within it, rows of one invoice adjacent when they share an emission date.
        MySql = MySql & " order by e.codfor ,e.emissão, e.nfiscal "

        Using Cn As New OleDbConnection
        Cn.ConnectionString = ConnectionString
        Dim Cmd As OleDbCommand = Cn.CreateCommand
        For Each Valor As Object In Parâmetros
            Cmd.Parameters.AddWithValue("?", Valor)
        Next

        Cn.Open()
        Cmd.CommandText = MySql
        Using dr As OleDbDataReader = Cmd.ExecuteReader
        ' With no rows the method returns early. The Using blocks still dispose the reader and the
        ' connection, and the cursor was not yet changed.
        If dr.HasRows Then
        Else
            MsgBox("Não existem registros.", 64, Nothing)
            Exit Sub
        End If
        Dim y As Integer
        Me.Cursor = Cursors.WaitCursor
        Dim Report As New Root.Reports.Report(New Root.Reports.PdfFormatter)

        Dim Pagina As New Root.Reports.Page(Report)
        Dim Fnt1 As New Root.Reports.FontDef(Report, "Arial")
        Dim Fnt2 As New Root.Reports.FontDef(Report, CType(3, Root.Reports.FontDef.StandardFont))
        Dim fp10 As New Root.Reports.FontPropMM(Fnt1, 2)
        Dim fp10B As New Root.Reports.FontPropMM(Fnt1, 4)
        fp10B.bBold = True
        Dim fp10B9 As New Root.Reports.FontPropMM(Fnt1, 2)
        fp10B9.bBold = True
        Dim pn8 As New Root.Reports.PenPropMM(Report, 0.2, Color.Black)
        Dim pn8BW = New Root.Reports.PenPropMM(Report, 0.4, Color.Black)
        Dim fs18 As New Root.Reports.FontPropMM(Fnt2, 1.8)
        Dim fs25 As New Root.Reports.FontPropMM(Fnt2, 2.5)
        Dim fs32 As New Root.Reports.FontPropMM(Fnt2, 3.2)
        Dim fBarCode As New Root.Reports.FontDef(Report, "c39hrp36dltt")
        Dim fpBarCode As New Root.Reports.FontPropMM(New Root.Reports.FontDef(Report, CType(0, Root.Reports.FontDef.StandardFont)), 5)
        Dim ContaPags As Integer
        ContaPags = 0
        y = 41
        If Dir(App_Path() & "\Imagens\Logo.jpg") <> "" Then
            Pagina.AddCB_MM(30, 20, New Root.Reports.RepImageMM(App_Path() & "\Imagens\Logo.jpg", 50, 20))
        End If


        ' Header positions: company name at 5 mm, address at 9 mm and e-mail at 12 mm are centred.
        ' Time and date sit at the right edge, starting from y = 10.
        y = 10
        Pagina.AddCB_MM(5, New Root.Reports.RepString(fp10B, Empresa.RazãoSocial))
        Dim Endcompleto As String
        Endcompleto = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
        Pagina.AddCB_MM(9, New Root.Reports.RepString(fp10, Endcompleto))
        Dim fone As String
        fone = "Fone: " & Trim(Empresa.Fone)
        ' The e-mail line is drawn only when EndEntrega is not DBNull.
        If Not IsDBNull(Empresa.EndEntrega) Then
            Pagina.AddCB_MM(12, New Root.Reports.RepString(fp10, " e-mail: " & Trim(Empresa.EndEntrega)))
        End If

        Pagina.AddLT_MM(190, y, New Root.Reports.RepString(fp10, CStr(TimeOfDay)))
        Pagina.AddLT_MM(190, y + 5, New Root.Reports.RepString(fp10, CStr(Today)))
        y = y + 10
        Pagina.AddCB_MM(100, y, New Root.Reports.RepString(fs25, "Entrada de Notas Fiscais " & TítuloRelatório))
        y = y + 2

        Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
        y = y + 1
        ' The spacing inside this header text lines the column captions up with the right-aligned
        ' X positions used for detail values (112, 125, 140, 155, 165, 180, 192 and 202 mm).
        Pagina.AddLT_MM(5, y, New Root.Reports.RepString(fp10, "Nota Fiscal/Produto                                                                                                    Qtde    Unitário          Total       B ICMS    ICMS   B ICMSST  ICMSST     Vr.IPI"))
        y = y + 3
        Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))

        y = y + 3
        Dim TotNotastot, TotICMSTot, TotBaseICMSSubstTot, TotICMSSubstTot, TotIPITot As Decimal
        ' Per-invoice running sums. The Tot...Tot variables above accumulate the same values for
        ' the grand totals.
        Dim TotNotas, TotICMS, TotBaseICMSSubst, TotICMSSubst, TotIPI As Decimal
        TotalQtde = 0
        TotalVendas = 0
        Dim Nota As String
        Dim Fornecedor As String
        Nota = ""
        Fornecedor = ""
        ' Control-break loop. The first row prints the supplier and invoice headings. A change of
        ' supplier or invoice prints the previous invoice's subtotals, resets them and prints new
        ' headings. Every row then adds its values to the sums.
        Do While dr.Read
            If Fornecedor = "" Then
                Fornecedor = dr("fornecedor")
                Nota = dr("Nota")
                Pagina.AddLT_MM(5, y, New Root.Reports.RepString(fs18, dr("fornecedor") & " - " & dr("nome")))
                y = y + 3
                If TipoBcoDados = "SQL" Then
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, "NF-e: " & dr("Nota") & " - Emissão: " & ConverteData(Mid(dr("Emissão"), 1, 10))))
                Else
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, dr("Nota") & " - " & dr("Emissão")))
                End If
                y = y + 3

            End If


            ' Because Nota is also updated here, the invoice-change test below does not fire again
            ' for the same row, so each break prints one subtotal line.
            If Fornecedor <> dr("fornecedor") Then
                Fornecedor = dr("fornecedor")
                Nota = dr("Nota")
                y = y + 2
                Pagina.AddRT_MM(140, y, New Root.Reports.RepString(fs18, Format(TotNotas, "###,##0.00")))
                Pagina.AddRT_MM(165, y, New Root.Reports.RepString(fs18, Format(TotICMS, "###,##0.00")))
                Pagina.AddRT_MM(192, y, New Root.Reports.RepString(fs18, Format(TotICMSSubst, "###,##0.00")))
                Pagina.AddRT_MM(202, y, New Root.Reports.RepString(fs18, Format(TotIPI, "###,##0.00")))
                y = y + 3
                Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
                TotNotas = 0
                TotICMS = 0
                TotICMSSubst = 0
                TotIPI = 0
                y = y + 2
                Pagina.AddLT_MM(5, y, New Root.Reports.RepString(fs18, dr("fornecedor") & " - " & dr("nome")))
                y = y + 3
                If TipoBcoDados = "SQL" Then
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, "NF-e: " & dr("Nota") & " - Emissão: " & ConverteData(Mid(dr("Emissão"), 1, 10))))
                Else
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, dr("Nota") & " - " & dr("Emissão")))
                End If

                y = y + 6
            End If

            If Nota <> dr("Nota") Then
                Fornecedor = dr("fornecedor")
                Nota = dr("Nota")
                y = y + 2
                Pagina.AddRT_MM(140, y, New Root.Reports.RepString(fs18, Format(TotNotas, "###,##0.00")))
                Pagina.AddRT_MM(165, y, New Root.Reports.RepString(fs18, Format(TotICMS, "###,##0.00")))
                Pagina.AddRT_MM(192, y, New Root.Reports.RepString(fs18, Format(TotICMSSubst, "###,##0.00")))
                Pagina.AddRT_MM(202, y, New Root.Reports.RepString(fs18, Format(TotIPI, "###,##0.00")))
                y = y + 3
                Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
                TotNotas = 0
                TotICMS = 0
                TotICMSSubst = 0
                TotIPI = 0
                y = y + 6
                If TipoBcoDados = "SQL" Then
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, "NF-e: " & dr("Nota") & " - Emissão: " & ConverteData(Mid(dr("Emissão"), 1, 10))))
                Else
                    Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, dr("Nota") & " - " & dr("Emissão")))
                End If
                y = y + 3
            End If

            ' In summary mode (checked), detail lines are skipped but the sums below are still
            ' accumulated, so the report shows only headings and subtotals. DBNull tax columns are
            ' left blank.
            If CheckSintético.Checked = False Then
                Pagina.AddLT_MM(5, y, New Root.Reports.RepString(fs18, dr("produto")))
                Pagina.AddLT_MM(20, y, New Root.Reports.RepString(fs18, Mid(dr("descrição"), 1, 50)))
                Pagina.AddRT_MM(112, y, New Root.Reports.RepString(fs18, dr("qte")))
                Pagina.AddRT_MM(125, y, New Root.Reports.RepString(fs18, Format(dr("Unitário"), "###,##0.00")))
                Pagina.AddRT_MM(140, y, New Root.Reports.RepString(fs18, Format(dr("totitem"), "###,##0.00")))
                If Not IsDBNull(dr("baseicms")) Then
                    Pagina.AddRT_MM(155, y, New Root.Reports.RepString(fs18, Format(dr("baseicms"), "###,##0.00")))
                End If
                If Not IsDBNull(dr("valicms")) Then
                    Pagina.AddRT_MM(165, y, New Root.Reports.RepString(fs18, Format(dr("valicms"), "###,##0.00")))
                End If
                If Not IsDBNull(dr("baseicmssubst")) Then
                    Pagina.AddRT_MM(180, y, New Root.Reports.RepString(fs18, Format(dr("baseicmssubst"), "###,##0.00")))
                End If
                If Not IsDBNull(dr("valoricmssubst")) Then
                    Pagina.AddRT_MM(192, y, New Root.Reports.RepString(fs18, Format(dr("valoricmssubst"), "###,##0.00")))
                End If
                If Not IsDBNull(dr("valipi")) Then
                    Pagina.AddRT_MM(202, y, New Root.Reports.RepString(fs18, Format(dr("valipi"), "###,##0.00")))
                End If
                y = y + 3

            End If
            ' DBNull tax values are skipped in the sums. The totitem value is added without a null
            ' check.
            If Not IsDBNull(dr("valicms")) Then
                TotICMS = TotICMS + dr("valicms")
                TotICMSTot = TotICMSTot + dr("valicms")
            End If
            If Not IsDBNull(dr("valoricmssubst")) Then
                TotICMSSubst = TotICMSSubst + dr("valoricmssubst")
                ' This grand-total sum collects the substitution ICMS value itself, and it is what
                ' appears in the ICMSST column (192 mm) of the grand total line.
                TotBaseICMSSubstTot = TotBaseICMSSubstTot + dr("valoricmssubst")
            End If
            If Not IsDBNull(dr("valipi")) Then
                TotIPI = TotIPI + dr("valipi")
                TotIPITot = TotIPITot + dr("valipi")
            End If
            TotNotas = TotNotas + dr("totitem")
            TotNotastot = TotNotastot + dr("totitem")
            ' The check runs only after a row is processed. Past 280 mm, it closes the page with a
            ' rule at 289 mm and a page number, then starts a new page that repeats only the
            ' column header, from y = 10.
            If y > 280 Then
                Pagina.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pn8, 200, 0))
                ContaPags = ContaPags + 1
                Pagina.AddCB_MM(197, y + 10, New Root.Reports.RepString(fp10, "Página. " & ContaPags))
                Pagina = New Root.Reports.Page(Report)
                y = 10
                Pagina.AddLT_MM(5, y, New Root.Reports.RepString(fp10, "Nota Fiscal/Produto                                                                                                    Qtde    Unitário          Total       B ICMS    ICMS   B ICMSST  ICMSST     Vr.IPI"))
                y = y + 3
                Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
                y = y + 3
            End If

        Loop
        ' Prints the subtotals of the last invoice, which no break reached inside the loop.
        Pagina.AddRT_MM(140, y, New Root.Reports.RepString(fs18, Format(TotNotas, "###,##0.00")))
        Pagina.AddRT_MM(165, y, New Root.Reports.RepString(fs18, Format(TotICMS, "###,##0.00")))
        Pagina.AddRT_MM(192, y, New Root.Reports.RepString(fs18, Format(TotICMSSubst, "###,##0.00")))
        Pagina.AddRT_MM(202, y, New Root.Reports.RepString(fs18, Format(TotIPI, "###,##0.00")))
        y = y + 3

        Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
        y = y + 3
        ' Grand totals for all rows read, in the same columns as the subtotals.
        Pagina.AddRT_MM(140, y, New Root.Reports.RepString(fs18, Format(TotNotastot, "###,##0.00")))
        Pagina.AddRT_MM(165, y, New Root.Reports.RepString(fs18, Format(TotICMSTot, "###,##0.00")))
        Pagina.AddRT_MM(192, y, New Root.Reports.RepString(fs18, Format(TotBaseICMSSubstTot, "###,##0.00")))
        Pagina.AddRT_MM(202, y, New Root.Reports.RepString(fs18, Format(TotIPITot, "###,##0.00")))


        If Cn.State = ConnectionState.Open Then
            Cn.Close()
        End If

        ' The page may be near full after the totals. In that case it is closed and a fresh page
        ' starts at y = 6 for the closing rules and the final page number.
        If y > 280 Then
            Pagina.AddLT_MM(5, 289, New Root.Reports.RepLineMM(pn8, 200, 0))
            ContaPags = ContaPags + 1
            Pagina.AddCB_MM(197, y + 6, New Root.Reports.RepString(fp10, "Página. " & ContaPags))
            Pagina = New Root.Reports.Page(Report)
            y = 6

        End If
        y = y + 3
        Pagina.AddLT_MM(5, y, New Root.Reports.RepLineMM(pn8, 200, 0))
        y = y + 3

        Pagina.AddLT_MM(5, y + 5, New Root.Reports.RepLineMM(pn8, 200, 0))
        ContaPags = ContaPags + 1
        ' The final page number is placed at a fixed 292 mm rather than relative to y.
        Pagina.AddCB_MM(197, 292, New Root.Reports.RepString(fp10, "Página. " & ContaPags))
        Pagina.AddCB_MM(18, 292, New Root.Reports.RepString(fp10, "Pedido: ABA"))

        Try
            ' The file name is built from the current date and time passed through
            ' EliminaPontoseBarras, so a run in a different second writes a new file.
            ' Process.Start then opens it with the program associated with .pdf files.
            Arquivo = App_Path() & "\Arquivos\" & "Relatorio-" & EliminaPontoseBarras(CStr(Today) & CStr(TimeOfDay)) & ".pdf"
            Report.Save(Arquivo)
            Process.Start(Arquivo)
        Catch ex As Exception
            ' Errors from saving or opening the PDF are reported here rather than raised.
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
        End Using
        End Using
    End Sub



    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        procuraprodutos.ShowDialog()

    End Sub


    ''' <summary>
    ''' Clearing the selection raises SelectedIndexChanged with empty text. That matches no case
    ''' there, so the filter fields keep their current visibility.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        txtCodpro.Text = ""
        txtDescriçãoProduto.Text = ""
        ComboRelatório.SelectedIndex = -1
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The shared ws_tela value is set before the modal dialog opens, so it is already in place
        ' while that dialog runs.
        ws_tela = "Relatórios"
        ExplorarFornecedores.ShowDialog()
    End Sub

    ''' <summary>
    ''' Both date report types hide all filter fields. The supplier type shows the supplier code,
    ''' name and search button. The invoice type shows only the invoice number field.
    ''' </summary>
    Private Sub ComboRelatório_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboRelatório.SelectedIndexChanged
        Select Case ComboRelatório.Text
            Case "Entrada Nota Fiscal - Data Emissão"
                Me.txtNúmero.Visible = False
                Me.Label4.Visible = False
                Me.Label7.Visible = False
                Me.txtCodFor.Visible = False
                Me.txtNomeFor.Visible = False
                Me.Button6.Visible = False
            Case "Entrada Nota Fiscal - Data Entrada"
                Me.txtNúmero.Visible = False
                Me.Label4.Visible = False
                Me.Label7.Visible = False
                Me.txtCodFor.Visible = False
                Me.txtNomeFor.Visible = False
                Me.Button6.Visible = False
            Case "Entrada Nota Fiscal - Fornecedor"
                Me.txtNúmero.Visible = False
                Me.Label4.Visible = False
                Me.Label7.Visible = True
                Me.txtCodFor.Visible = True
                Me.txtNomeFor.Visible = True
                Me.Button6.Visible = True
            Case "Entrada Nota Fiscal - Nota Fiscal"
                Me.txtNúmero.Visible = True
                Me.Label4.Visible = True
                Me.Label7.Visible = False
                Me.txtCodFor.Visible = False
                Me.txtNomeFor.Visible = False
                Me.Button6.Visible = False

        End Select
    End Sub
End Class
