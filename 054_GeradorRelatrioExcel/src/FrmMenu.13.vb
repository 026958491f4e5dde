' Exports stock data from the product database and from a separate estoque01.mdb snapshot file
' into Excel sheets or a paged PDF, then opens the result with the program associated with its
' file type. The export methods build an OLE DB query from the form's check boxes, combo boxes and
' date picker, stream the rows through a data reader and write them cell by cell or line by line.
' They share form-level state such as mysql, TítuloRelatório, TotalQtde and ConexaoEstoque. All
' output files go to the "arquivos" folder under App_Path(), named with the current date and time.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.OleDb
Imports Independentsoft
Imports Independentsoft.Office.Spreadsheet
Imports Root.Reports
Imports Gerador_Relatório_Excel.Model
Imports Gerador_Relatório_Excel.DAO
Imports Gerador_Relatório_Excel.BLL

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    Public Sub PosiçãoEstoqueExcel()
        Dim cmd As OleDbCommand
        Dim Conexão As OleDbConnection
        Dim dr As OleDbDataReader

        Conexão = New OleDbConnection
        Conexão.ConnectionString = ConnectionString

        cmd = Conexão.CreateCommand
        ' Stock on hand is derived as estoque_anterior + entradas - saídas, so a product that
        ' opened at 10, received 5 and shipped 3 is listed with 12.
        mysql = " select estoque_codigo as código,estoque_descrição as Descrição,estoque_anterior+entradas-saídas as Estoque,estoque_customédio as Custo,estoque_tabela as tabela,estoque_codbarras as Barras   "
        mysql = mysql & " From produtos "

        ' Each ticked filter adds its table to the FROM list as a comma join; the matching join
        ' condition is appended to the WHERE clause further down, so both blocks must stay driven
        ' by the same check box.
        If CheckLinha.Checked = True Then
            mysql = mysql & " ,linha "
        End If

        If CheckSetor.Checked = True Then
            mysql = mysql & " ,setor "
        End If

        If CheckMarca.Checked = True Then
            mysql = mysql & " ,marca "
        End If

        ' This always-present condition lets every later filter begin with "and"; as a text
        ' comparison it keeps codes that sort after '0'.
        mysql = mysql & " where estoque_codigo>'0' "

        ' Answering No adds the filter, so Yes lists inactive products or zero-stock products
        ' respectively.
        If MsgBox("Listar produtos inativos ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            mysql = mysql & " and  estoque_ativo=1 "
        End If
        If MsgBox("Listar produtos com estoque zero ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            mysql = mysql & " and estoque_anterior+entradas-saídas > 0 "
        End If

        ' OLE DB parameters are positional: the "?" markers bind in the order AddWithValue is
        ' called, not by the "@" names, so linha, setor and marca must keep the same order here as
        ' their markers in the SQL.
        If CheckLinha.Checked = True Then
            mysql = mysql & " And linha_codigo = estoque_linha "
            mysql = mysql & " And linha_descricao = ? "
            cmd.Parameters.AddWithValue("@linha", Combolinha.Text)
            ' TítuloRelatório is appended to for each chosen filter and is not reset in this
            ' method, so consecutive calls keep adding to it.
            TítuloRelatório = TítuloRelatório & " - " & Combolinha.Text
        End If

        If CheckSetor.Checked = True Then
            mysql = mysql & " And setor_codigo = estoque_setor "
            mysql = mysql & " And setor_descricao = ? "
            cmd.Parameters.AddWithValue("@setor", ComboSetor.Text)
            TítuloRelatório = TítuloRelatório & " - " & ComboSetor.Text
        End If

        If CheckMarca.Checked = True Then
            mysql = mysql & " And marca.código = estoque_marca "
            mysql = mysql & " And marca = ? "
            cmd.Parameters.AddWithValue("@marca", ComboMarca.Text)
            TítuloRelatório = TítuloRelatório & " - " & ComboMarca.Text
        End If


        ' The combo text becomes the ORDER BY expression verbatim; when it is empty the listing
        ' sorts by product code.
        If ComboOrdenar.Text <> "" Then
            mysql = mysql & "  order by " & ComboOrdenar.Text
        Else
            mysql = mysql & "  order by estoque_codigo "
        End If

        Conexão.Open()
        cmd.CommandText = mysql
        dr = cmd.ExecuteReader

        Cursor = Cursors.WaitCursor
        Dim Planilha As New Independentsoft.Office.Spreadsheet.Worksheet()
        Planilha("A1") = New Cell("Código")
        Planilha("B1") = New Cell("Descrição")
        Planilha("C1") = New Cell("Estoque")
        Planilha("D1") = New Cell("Custo")
        Planilha("E1") = New Cell("Tabela")
        Planilha("F1") = New Cell("Barras")
        ' Row 1 holds the headers written above, so data rows begin at 2.
        Dim i As Integer = 2

        While dr.Read()

            ' Field lookups by name fall back to a case-insensitive match, which is why
            ' "descrição" and "estoque" find the "Descrição" and "Estoque" aliases. Every value is
            ' written as text, and a DBNull becomes an empty cell.
            Planilha("A" & i) = New Cell(dr("código").ToString)
            Planilha("B" & i) = New Cell(dr("descrição").ToString)
            Planilha("C" & i) = New Cell(dr("estoque").ToString)
            Planilha("D" & i) = New Cell(dr("custo").ToString)
            Planilha("E" & i) = New Cell(dr("Tabela").ToString)
            Planilha("F" & i) = New Cell(dr("Barras").ToString)

            i += 1

        End While
        dr.Close()
        Conexão.Close()

        ' Slashes and colons are stripped from the date and time so the timestamp is legal in a
        ' Windows file name and each export gets its own file.
        Dim Arquivo As String = App_Path() & "arquivos\" & "VendasProdutosPeríodo" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        If Not Directory.Exists(App_Path() & "arquivos") Then Directory.CreateDirectory(App_Path() & "arquivos")

        Try
            Dim arquivoPesquisa As New Workbook
            arquivoPesquisa.Sheets.Add(Planilha)
            arquivoPesquisa.Save(Arquivo, True)
            System.Diagnostics.Process.Start(Arquivo)
        Catch ex As Exception
            ' Inside a Catch block, Err.Description carries the caught exception's message.
            MsgBox("Erro: " & Err.Description)
        End Try

        Cursor = Cursors.Default

    End Sub

    Public Sub InventárioDeEstoque()

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader

        ' Unlike the product listing, this report reads quantities from the separate estoque01.mdb
        ' file, opened through the Jet 4.0 provider.
        If Not File.Exists(App_Path() & "\estoque01.mdb") Then
            MsgBox("Arquivo estoque não localizado.", MsgBoxStyle.Information)
            Exit Sub
        Else
            ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\" & "estoque01.mdb;User Id=admin;Password=;"
            ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)
            If ConexaoEstoque.State = ConnectionState.Closed Then ConexaoEstoque.Open()
            cmd = ConexaoEstoque.CreateCommand
            ' Jet needs date literals enclosed in # signs; only rows whose date equals the
            ' picker's date are read, ordered by product.
            mysql = "Select produto as código , atual as estoque From estoque  Where data = #" & ConverteDataSQL(DataInicial.Value) & "#    order by produto "

            cmd.CommandText = mysql
            dr = cmd.ExecuteReader
            ' With no rows for that date, the reader and connection are closed and no PDF is
            ' produced.
            If dr.HasRows = False Then
                MsgBox("Registro não encontrado.", MsgBoxStyle.Information)
                dr.Close()
                ConexaoEstoque.Close()
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            Dim report As New Report(New PdfFormatter())

            Dim pag As New Page(report)
            Dim font As New FontDef(report, "Arial")
            Dim font1 As New FontDef(report, FontDef.StandardFont.TimesRoman)

            Dim fontP2 As New FontPropMM(font, 2)
            Dim fontPTotais0 As New FontPropMM(font, 4)
            fontPTotais0.bBold = True
            Dim fontP0 As New FontPropMM(font, 2)
            fontP0.bBold = True
            Dim PenB2 As New PenPropMM(report, 0.2, Color.Black)
            Dim PenB4 As New PenPropMM(report, 0.4, Color.Black)
            Dim MatOrigem As String = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"

            Dim FPTotais0 As New FontPropMM(font1, 1.8)
            Dim FPTotais1 As New FontPropMM(font1, 2.5)
            Dim FPTotais As New FontPropMM(font1, 3.2)

            Dim fontBarras As New FontDef(report, "c39hrp36dltt")
            Dim font10_0 As New FontDef(report, FontDef.StandardFont.Courier)
            Dim fontP10_0 As New FontPropMM(font10_0, 5)

            Dim Comp As String = 10
            Dim Barras As New BarcodeLib.Barcode
            Dim TB As BarcodeLib.TYPE = BarcodeLib.TYPE.UNSPECIFIED
            Dim Nbarras As Integer = 0
            Dim Linha As Integer = 41
            If Dir(App_Path() & "\Imagens\" & "Logo.jpg") <> "" Then
                Dim MyImage As String = App_Path() & "\Imagens\" & "Logo.jpg"
                pag.AddCB_MM(30, 20, New RepImageMM(MyImage, 50, 20))
            End If

            ' Linha is the current vertical position in millimetres; the header block above uses
            ' fixed positions, and body content starts from here.
            Linha = 10
            pag.AddCB_MM(5, New RepString(fontPTotais0, Empresa.Nome))

            Dim MyEndereço As String = Trim(Empresa.Endereço) & "," & Trim(Empresa.Numero) & " - " & Trim(Empresa.Bairro) & " - " & Trim(Empresa.Cidade) & " - " & Trim(Empresa.Estado) & " CEP:" & Trim(Empresa.Cep)
            pag.AddCB_MM(9, New RepString(fontP2, MyEndereço))
            Dim MyTelefone As String = "Fone: " & Trim(Empresa.Fone)
            If Not IsDBNull(Empresa.EndEntrega) Then
                pag.AddCB_MM(12, New RepString(fontP2, " e-mail: " & Trim(Empresa.EndEntrega)))
            End If
            pag.AddLT_MM(190, Linha, New RepString(fontP2, TimeOfDay))
            pag.AddLT_MM(190, Linha + 5, New RepString(fontP2, Today))

            Linha += 10
            pag.AddCB_MM(100, Linha, New RepString(FPTotais1, "Inventário de Estoque: " & DataInicial.Value))
            Linha = Linha + 2
            pag.AddLT_MM(5, Linha, New RepLineMM(PenB2, 200, 0))
            Linha = Linha + 1
            ' Column headings are laid out with spaces in a single string, so their alignment
            ' depends on the font width.
            pag.AddLT_MM(5, Linha, New RepString(fontP2, "Produto         Descrição                                                                                                               Qte              "))
            Linha = Linha + 3
            pag.AddLT_MM(5, Linha, New RepLineMM(PenB2, 200, 0))
            ' After the title and heading rules, Linha reaches 29: 10 + 10 + 2 + 1 + 3 + 3.
            Linha = Linha + 3
            TotalQtde = 0
            TotalVendas = 0
            Dim Conexão2 As New OleDbConnection
            Conexão2.ConnectionString = ConnectionString
            While dr.Read
                pag.AddLT_MM(5, Linha, New RepString(FPTotais0, dr("código")))

                ' Each snapshot code is looked up in the product table for its description; codes
                ' with no product print "Não Cadastrado", and descriptions are cut to their first
                ' 50 characters.
                Produtos = oProdutos.ConsultarProdutoPorCódigo(dr("código"))
                If Produtos Is Nothing Then
                    pag.AddLT_MM(20, Linha, New RepString(FPTotais0, "Não Cadastrado"))
                Else
                    pag.AddLT_MM(20, Linha, New RepString(FPTotais0, Mid(Produtos.estoque_descrição, 1, 50)))
                End If

                ' AddRT_MM anchors the quantity by its right edge at 125 mm so the numbers line
                ' up. The comma in the format turns on digit grouping, so 12345 prints as 12,345
                ' under the current culture.
                pag.AddRT_MM(125, Linha, New RepString(FPTotais0, Format(dr("Estoque"), "###,####0")))
                TotalQtde = TotalQtde + dr("estoque")
                ' Each row takes 3 mm. Starting at 29, the first page holds rows down to the one
                ' placed at 281, after which Linha passes 280.
                Linha = Linha + 3

                ' On overflow the page is closed with a rule at 289 mm and its number, then a new
                ' page repeats the headings. Rows there resume at 16 mm.
                If Linha > 280 Then
                    pag.AddLT_MM(5, 289, New RepLineMM(PenB2, 200, 0))
                    ' Nbarras serves as the page counter; it is incremented once for each finished
                    ' page and once more for the final page.
                    Nbarras = Nbarras + 1
                    pag.AddCB_MM(197, Linha + 10, New RepString(fontP2, "Página. " & Nbarras))
                    pag = New Page(report)
                    Linha = 10
                    pag.AddLT_MM(5, Linha, New RepString(fontP2, "Produto         Descrição                                                                                                               Qte                      "))
                    Linha = Linha + 3
                    pag.AddLT_MM(5, Linha, New RepLineMM(PenB2, 200, 0))
                    Linha = Linha + 3
                End If
            End While

            Linha = Linha + 3
            pag.AddLT_MM(5, Linha, New RepLineMM(PenB2, 200, 0))
            Linha = Linha + 3
            pag.AddLT_MM(10, Linha, New RepString(FPTotais0, "Total"))
            ' TotalQtde is the running sum of every snapshot quantity read in the loop above.
            pag.AddRT_MM(125, Linha, New RepString(FPTotais0, TotalQtde))
            If ConexaoEstoque.State = ConnectionState.Open Then ConexaoEstoque.Close()

            ' The total line can itself push past 280 mm, so the same break is applied before the
            ' closing rule is drawn.
            If Linha > 280 Then
                pag.AddLT_MM(5, 289, New RepLineMM(PenB2, 200, 0))
                Nbarras = Nbarras + 1
                pag.AddCB_MM(197, Linha + 6, New RepString(fontP2, "Página. " & Nbarras))
                pag = New Page(report)
                Linha = 6
            End If

            pag.AddLT_MM(5, Linha + 5, New RepLineMM(PenB2, 200, 0))


            Nbarras = Nbarras + 1
            ' The last page's number and footer sit at the fixed 292 mm position, whatever Linha
            ' has reached.
            pag.AddCB_MM(197, 292, New RepString(fontP2, "Página. " & Nbarras))
            pag.AddCB_MM(18, 292, New RepString(fontP2, "Pedido: ABA"))
            Cursor = Cursors.Default

            Dim Arquivo As String = App_Path() & "arquivos\" & "InventárioEstoque" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".pdf"

            If Not Directory.Exists(App_Path() & "arquivos") Then Directory.CreateDirectory(App_Path() & "arquivos")

            Try
                ' Opening the saved PDF depends on a program associated with the .pdf extension,
                ' as the error message notes.
                report.Save(Arquivo)
                System.Diagnostics.Process.Start(Arquivo)
            Catch ex As Exception
                MsgBox("Erro Durante Visualização do relatório, Verificar Instalação do Adobe Reader: " & Err.Description)
                Exit Sub
            End Try
        End If
    End Sub

    Public Sub InventárioDeEstoqueExcel()

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader

        ' Same snapshot query as the PDF inventory, written to a spreadsheet with no product
        ' lookup.
        If Not File.Exists(App_Path() & "\estoque01.mdb") Then
            MsgBox("Arquivo Estoque não encontrado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\" & "estoque01.mdb;User Id=admin;Password=;"
        ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)
        If ConexaoEstoque.State = ConnectionState.Closed Then ConexaoEstoque.Open()
        cmd = ConexaoEstoque.CreateCommand
        mysql = "Select produto as código , atual as estoque From estoque  Where data = #" & ConverteDataSQL(DataInicial.Value) & "#    order by produto "
        cmd.CommandText = mysql
        dr = cmd.ExecuteReader
        If dr.HasRows = False Then
            MsgBox("Registro não encontrado.", MsgBoxStyle.Information)
            dr.Close()
            ConexaoEstoque.Close()
            Exit Sub
        End If
        TotalQtde = 0
        TotalVendas = 0
        Dim Conexão2 As New OleDbConnection
        Conexão2.ConnectionString = ConnectionString
        Cursor = Cursors.WaitCursor
        Dim Planilha As New Independentsoft.Office.Spreadsheet.Worksheet()
        Planilha("A1") = New Cell("código")
        Planilha("B1") = New Cell("estoque")
        ' i is incremented before each write, so the first data row lands on row 2, below the
        ' headers.
        Dim i As Integer = 1

        While dr.Read()
            ' The quantity is added to the shared TotalQtde before the row's cells are written.
            TotalQtde = TotalQtde + dr("estoque")
            i += 1
            Planilha("A" & i) = New Cell(dr("código").ToString)
            Planilha("B" & i) = New Cell(dr("estoque").ToString)

        End While

        If ConexaoEstoque.State = ConnectionState.Open Then ConexaoEstoque.Close()
        ' The file name prefix differs from the PDF report's, so both exports of the same date can
        ' sit side by side in "arquivos".
        Dim Arquivo As String = App_Path() & "arquivos\" & "InventárioEstoqueExcel" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

        If Not Directory.Exists(App_Path() & "arquivos") Then Directory.CreateDirectory(App_Path() & "arquivos")

        Try
            Dim arquivoPesquisa As New Workbook
            arquivoPesquisa.Sheets.Add(Planilha)
            arquivoPesquisa.Save(Arquivo, True)
            System.Diagnostics.Process.Start(Arquivo)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        End Try

        Cursor = Cursors.Default

    End Sub

End Class
