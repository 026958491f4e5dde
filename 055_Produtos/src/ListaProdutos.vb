' Lets the user pick a product report, narrow it with a code or reference range and lookup
' filters, and then preview and print it page by page from a database query. The print button
' creates a PrintDocument and shows it in a preview window. Each print run starts with
' Begin_Print, which turns the filter controls into a parameterised SQL statement and opens the
' shared reader MyDR. pdRelatorios_PrintPage then draws one page per call, pulling rows from that
' reader, and End_Print closes it. Lookup helpers turn combo text into codes before the main
' query, and codes back into names while pages are drawn. Because Conexao, cmd, MySql, MyDR and
' ws_codigocombo are shared by all these methods, the order of the calls matters.
Imports System.Data.OleDb

Public Class ListaProdutos

    ''' <summary>
    ''' Page number printed in each footer. Begin_Print sets it to 1, and every page call adds one
    ''' after drawing it.
    ''' </summary>
    Dim paginaAtual As Integer
    Dim LinhaAtual As Integer
    ''' <summary>
    ''' Heading drawn on every page: the chosen report name in upper case, so "Lista de Preços"
    ''' becomes "LISTA DE PREÇOS".
    ''' </summary>
    Dim RelatorioTitulo As String
    ''' <summary>
    ''' Readable summary of the active filters, such as " Código de: 00001 a 00050 Linha: X ".
    ''' Begin_Print rebuilds it on every run, and each page draws it under the company name.
    ''' </summary>
    Dim ws_relFiltro As String

    ''' <summary>
    ''' Nothing is printed directly here. The preview dialog drives the document, raising
    ''' BeginPrint, then PrintPage once per page, then EndPrint. A report must be selected first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click

        ' SelectedIndex -1 means no report is chosen. Continuing would leave the page drawer with
        ' a report name that matches none of its cases.
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Favor Selecionar Relatório.")
            Exit Sub
        End If

        ' "Etiquetas" is listed but has no layout in the page drawer, so the button stops here for
        ' it.
        If ListBox1.Text = "Etiquetas" Then
            Exit Sub
        End If

        PrintDocument = New System.Drawing.Printing.PrintDocument

        PrintDialog.Document = PrintDocument

        Dim objResult As DialogResult

        objResult = PrintDialog.ShowDialog    ' this dialog method  show print dialog control

        ' If the printer dialog is cancelled, the new document is left with no handlers attached
        ' and nothing is shown.
        If objResult = DialogResult.OK Then

            ' The document made above on every click carries the printer chosen in the dialog, and
            ' the three handlers are attached once per run and never pile up on an earlier one.
            Dim objDocumentoParaImprimir As System.Drawing.Printing.PrintDocument = PrintDocument

            AddHandler objDocumentoParaImprimir.PrintPage, AddressOf pdRelatorios_PrintPage
            AddHandler objDocumentoParaImprimir.BeginPrint, AddressOf Begin_Print
            AddHandler objDocumentoParaImprimir.EndPrint, AddressOf End_Print

            ' The preview renders by running the document through the whole event sequence.
            ' Printing from the preview runs that sequence again, so Begin_Print re-runs the query
            ' and resets the page number and totals each time.
            Dim objVisualizacion As New PrintPreviewDialog

            Try
                'Asignamos el documento que se va a visualizar
                With objVisualizacion
                    .Document = objDocumentoParaImprimir
                    .WindowState = FormWindowState.Maximized
                    ' Zoom 1.0 shows the page at full size inside the maximised window.
                    .PrintPreviewControl.Zoom = 1.0

                    .Text = "Relatório de Produtos " & ListBox1.Text

                    .ShowDialog()
                End With
            Catch ex As Exception
                ' Any exception that reaches here is shown with its full text, including the stack
                ' trace.
                MessageBox.Show(ex.ToString)
            End Try

        End If

    End Sub
#Region " Configuração da Página "

    ''' <summary>
    ''' Runs once before the first page of every run. It assembles the WHERE clause and a matching
    ''' positional parameter list from the form, adds the chosen ORDER BY, opens MyDR and resets the
    ''' per-run state. Setting e.Cancel stops the run before any page is drawn or any reader is
    ''' opened by this method.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Dim ws_Filtro As Boolean = False

        ws_relFiltro = ""

        Dim ordem As String = ""
        Dim filtro As String = ""
        Dim parametros As New List(Of Object)

        ' The same two boxes filter either by product code or by reference, depending on
        ' FiltrarCódigo. A range is added only when the initial box has text; a final value on its
        ' own is ignored.
        If FiltrarCódigo.Checked Then
            If Trim(CódigoInicial.Text) <> "" Then
                ' An initial value without a final one cancels the whole run rather than assuming
                ' an open-ended range.
                If Trim(CódigoFinal.Text) = "" Then
                    MsgBox("Favor Informar Código Final do Produto.", MsgBoxStyle.Critical)
                    e.Cancel = True
                    Exit Sub
                End If
                filtro = " estoque_codigo >=? and estoque_codigo <=? "
                ' OleDb placeholders are matched by position, not by name. Each Add must follow
                ' the order of the question marks in filtro: the two range values first, then one
                ' value per lookup block below, in the order the blocks appear.
                parametros.Add(Trim(CódigoInicial.Text))
                parametros.Add(CódigoFinal.Text)
                ws_relFiltro = ws_relFiltro & " Código de: " & Trim(CódigoInicial.Text) & " a " & CódigoFinal.Text
                ws_Filtro = True
            End If
        Else
            If Trim(CódigoInicial.Text) <> "" Then
                If Trim(CódigoFinal.Text) = "" Then
                    MsgBox("Favor Informar Código Final do Produto.", MsgBoxStyle.Critical)
                    e.Cancel = True
                    Exit Sub
                End If
                filtro = " estoque_referência >=? and estoque_referência <=? "
                parametros.Add(Trim(CódigoInicial.Text))
                parametros.Add(CódigoFinal.Text)
                ws_relFiltro = ws_relFiltro & " Referência de: " & Trim(CódigoInicial.Text) & " a " & CódigoFinal.Text
                ws_Filtro = True
            End If
        End If

        If Trim(Linhas.Text) <> "" Then
            ' VerificarCombos leaves the found code in the shared ws_codigocombo, which the next
            ' lines read. It also replaces Conexao and MyDR. That is harmless only because the
            ' main reader is opened after all the lookups have finished.
            VerificarCombos("Linha", Linhas.Text, "linha_descricao", "linha_codigo")
            ' Each block adds " and " only when an earlier condition exists. Linha alone gives "
            ' estoque_linha =? ". A code range plus Linha gives the range followed by " and
            ' estoque_linha =? ".
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_linha =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Linha: " & Linhas.Text & " "
            ws_Filtro = True
        End If

        If Trim(Setores.Text) <> "" Then
            VerificarCombos("setor", Setores.Text, "setor_descricao", "setor_codigo")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_setor =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Setor: " & Setores.Text & " "
            ws_Filtro = True
        End If

        If Trim(Marcas.Text) <> "" Then
            ' The marca table uses different column names: the description is in "marca" and the
            ' code is in "código".
            VerificarCombos("marca", Marcas.Text, "marca", "código")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_marca =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Marca: " & Marcas.Text & " "
            ws_Filtro = True
        End If


        If Trim(Unidades.Text) <> "" Then
            VerificarCombos("unidade", Unidades.Text, "unidade_descricao", "unidade_codigo")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_unidade =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Unidade: " & Unidades.Text & " "
            ws_Filtro = True
        End If

        If Trim(Localização.Text) <> "" Then
            VerificarCombos("localização", Localização.Text, "descrição", "código")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_local =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Local: " & Localização.Text & " "
            ws_Filtro = True
        End If

        If Trim(Tipos.Text) <> "" Then
            VerificarCombos("tipoproduto", Tipos.Text, "descrição", "código")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " tipoproduto =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Tipo: " & Tipos.Text & " "
            ws_Filtro = True
        End If


        If Trim(Moedas.Text) <> "" Then
            VerificarCombos("moedas", Moedas.Text, "descrição", "código")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " moeda =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Moeda: " & Moedas.Text & " "
            ws_Filtro = True
        End If


        If Trim(ClassFiscal.Text) <> "" Then
            VerificarCombos("syneza", ClassFiscal.Text, "descricao", "codigo")
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_syneza =? "
            parametros.Add(ws_codigocombo)
            ws_relFiltro = ws_relFiltro & " Class. Fiscal: " & ClassFiscal.Text & " "
            ws_Filtro = True
        End If

        ' This condition is computed from columns and adds no placeholder, so the parameter list
        ' is unchanged. Example: anterior 10, entradas 5 and saídas 3 give a stock of 12, and the
        ' row is kept only when estoque_minimo is above 12.
        If ListBox1.Text = "Posição de Estoque Mínimo" Then
            If filtro <> "" Then
                filtro = filtro & " and "
            End If
            filtro = filtro & " estoque_anterior+entradas-saídas < estoque_minimo "
            ws_Filtro = True
        End If

        ' These checks are not exclusive. If several were checked, the last one would win; if none
        ' is checked, the query has no ORDER BY and row order is left to the database.
        If OrdemCódigo.Checked Then
            ordem = " order by estoque_codigo "
        End If
        If OrdemReferência.Checked Then
            ordem = " order by estoque_referência "
        End If
        If OrdemDescrição.Checked Then
            ordem = " order by estoque_descrição "
        End If

        ' ws_Filtro is true exactly when filtro has text. In both forms the shared ws_codigo text
        ' is appended as it stands, between the conditions and the ordering.
        If ws_Filtro = True Then
            MySql = "select * from produtos where " & filtro & ws_codigo & " " & ordem
        Else
            MySql = "select * from produtos " & ws_codigo & " " & ordem
        End If

        ' The command runs on whatever Conexao holds at this moment. After any lookup, that is the
        ' connection last created by VerificarCombos, or by EncheCombo at load. It must be closed
        ' here for Open to succeed.
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        For Each valor As Object In parametros
            cmd.Parameters.AddWithValue("?", valor)
        Next

        cmd.Connection.Open()

        ' CloseConnection ties this connection to the reader. Closing MyDR in End_Print therefore
        ' closes it too, even though page drawing replaces Conexao with lookup connections.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' The totals are zeroed here, not per page, so they add up across every page of one run.
        RelatorioTitulo = UCase(ListBox1.Text)
        paginaAtual = 1
        ws_TotalCusto = 0
        ws_TotalVenda = 0

    End Sub

    ''' <summary>
    ''' Called once per page. It draws the fixed heading, fills rows from MyDR until the page's line
    ''' budget is used, draws the footer and sets HasMorePages. contador counts the lines used on
    ''' this page, including extra heading lines.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim ObjFont As Font
        Dim ObjLapiz As Pen
        Dim Yasw As Single = 0
        Dim linhasPorPagina As Single = 0
        Dim contador As Integer = 0

        'Caneta
        ObjLapiz = New Pen(Color.Black, 1.0F)

        ' Posiciones para imprimir
        Dim izq As Single = e.MarginBounds.Left - 50
        ' izq reaches 50 units left of the margin and der 70 units right of it, so the table is
        ' wider than the margin box. sup is where the first row goes, 100 below the top margin:
        ' with a top margin of 100, rows start at y 200, just under the heading rule at 190.
        Dim der As Single = e.MarginBounds.Right + 70
        Dim inf As Single = e.MarginBounds.Bottom
        Dim sup As Single = e.MarginBounds.Top + 100

        'Fuente 
        ObjFont = New Font("Arial", 9, FontStyle.Bold)
        'Fonte Titulo
        Dim objNegrita As Font = New Font("Arial", 15, FontStyle.Bold)
        Dim objNegrita2 As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim ObjFuente8 As Font = New Font("Arial", 8)
        Dim fuente9 As Font = New Font("Arial", 9)
        ' Per-page reset of the line counter and per-row values. ws_TotalCusto and ws_TotalVenda
        ' are deliberately left alone so they keep accumulating.
        contador = 0
        ws_Estoque = 0
        ws_VrCusto = 0
        ws_VrVenda = 0

        ' Atenção - Este programa destina-se a impressora à Laser. Atentar para margens 

        e.Graphics.DrawString(RelatorioTitulo, objNegrita2, Brushes.Black, izq + 250.0F, 120, New StringFormat)
        ' Heading positions are fixed page coordinates, not offsets from the margins: title at
        ' 120, company at 80, filter text at 140, and rules at 60 and 160.
        e.Graphics.DrawLine(ObjLapiz, izq, 60, der, 60)     ' Linha abaixo titulo
        e.Graphics.DrawLine(ObjLapiz, izq, 160, der, 160)     ' Linha abaixo dos Filtros

        e.Graphics.DrawString(NomeDaEmpresa, objNegrita, Brushes.Blue, izq + 0, 80, New StringFormat)

        'mostrando os filtros 

        e.Graphics.DrawString(ws_relFiltro, ObjFont, Brushes.Blue, izq + 0, 140, New StringFormat)

        ' Each report gets its own column captions, which must line up with the x offsets used for
        ' its rows inside the loop below.
        Select Case ListBox1.Text
            Case "Lista de Preços"
                ' Cabecalho

                e.Graphics.DrawString("Código", ObjFont, Brushes.Black, izq, 170, New StringFormat)
                e.Graphics.DrawString("Referência", ObjFont, Brushes.Black, izq + 45, 170, New StringFormat)
                e.Graphics.DrawString("Descrição", ObjFont, Brushes.Black, izq + 180, 170, New StringFormat)
                e.Graphics.DrawString("Preço Tabela", ObjFont, Brushes.Black, izq + 665, 170, New StringFormat)
                e.Graphics.DrawLine(ObjLapiz, izq, 190, der, 190)     ' Linha abaixo codigo e preco
            Case "Lista Inventário"
                ' Cabecalho
                e.Graphics.DrawString("Código", ObjFont, Brushes.Black, izq, 170, New StringFormat)
                e.Graphics.DrawString("Referência", ObjFont, Brushes.Black, izq + 45, 170, New StringFormat)
                e.Graphics.DrawString("Descrição", ObjFont, Brushes.Black, izq + 180, 170, New StringFormat)
                e.Graphics.DrawString("Custo Médio", ObjFont, Brushes.Black, izq + 390, 170, New StringFormat)
                e.Graphics.DrawString("Preço", ObjFont, Brushes.Black, izq + 480, 170, New StringFormat)
                e.Graphics.DrawString("Estoque", ObjFont, Brushes.Black, izq + 550, 170, New StringFormat)
                e.Graphics.DrawString("Vr. Venda", ObjFont, Brushes.Black, izq + 620, 170, New StringFormat)
                e.Graphics.DrawString("Vr. Custo", ObjFont, Brushes.Black, izq + 690, 170, New StringFormat)
                e.Graphics.DrawLine(ObjLapiz, izq, 190, der, 190)     ' Linha abaixo codigo e preco
            Case "Posição de Estoque"
                e.Graphics.DrawString("Código", ObjFont, Brushes.Black, izq, 170, New StringFormat)
                e.Graphics.DrawString("Referência", ObjFont, Brushes.Black, izq + 45, 170, New StringFormat)
                e.Graphics.DrawString("Descrição", ObjFont, Brushes.Black, izq + 180, 170, New StringFormat)
                e.Graphics.DrawString("Estoque", ObjFont, Brushes.Black, izq + 700, 170, New StringFormat)
                e.Graphics.DrawLine(ObjLapiz, izq, 190, der, 190)     ' Linha abaixo codigo e preco
            Case "Posição de Estoque Mínimo"
                e.Graphics.DrawString("Código", ObjFont, Brushes.Black, izq, 170, New StringFormat)
                e.Graphics.DrawString("Referência", ObjFont, Brushes.Black, izq + 45, 170, New StringFormat)
                e.Graphics.DrawString("Descrição", ObjFont, Brushes.Black, izq + 180, 170, New StringFormat)
                e.Graphics.DrawString("Mínimo", ObjFont, Brushes.Black, izq + 580, 170, New StringFormat)
                e.Graphics.DrawString("Estoque", ObjFont, Brushes.Black, izq + 650, 170, New StringFormat)
                e.Graphics.DrawString("Falta", ObjFont, Brushes.Black, izq + 715, 170, New StringFormat)
                e.Graphics.DrawLine(ObjLapiz, izq, 190, der, 190)     ' Linha abaixo codigo e preco
            Case "Lista Cadastral"
                ' Cabecalho

                e.Graphics.DrawString("Código", ObjFont, Brushes.Black, izq, 170, New StringFormat)
                e.Graphics.DrawString("Referência", ObjFont, Brushes.Black, izq + 45, 170, New StringFormat)
                e.Graphics.DrawString("Descrição", ObjFont, Brushes.Black, izq + 140, 170, New StringFormat)
                e.Graphics.DrawString("Descr. Reduzida", ObjFont, Brushes.Black, izq + 525, 170, New StringFormat)

                ' The Cadastral heading spans four lines, so contador is raised for each extra
                ' heading line. Its rows then begin three line heights below sup, clearing the
                ' rule at y 230.
                contador = contador + 1
                e.Graphics.DrawString("Linha", ObjFont, Brushes.Black, izq + 45, 185, New StringFormat)
                e.Graphics.DrawString("Setor", ObjFont, Brushes.Black, izq + 140, 185, New StringFormat)
                e.Graphics.DrawString("Marca", ObjFont, Brushes.Black, izq + 250, 185, New StringFormat)
                e.Graphics.DrawString("Localização", ObjFont, Brushes.Black, izq + 350, 185, New StringFormat)
                e.Graphics.DrawString("Tipo", ObjFont, Brushes.Black, izq + 480, 185, New StringFormat)
                e.Graphics.DrawString("Moeda", ObjFont, Brushes.Black, izq + 585, 185, New StringFormat)

                contador = contador + 1
                e.Graphics.DrawString("Unidade", ObjFont, Brushes.Black, izq + 45, 200, New StringFormat)
                e.Graphics.DrawString("Pêso", ObjFont, Brushes.Black, izq + 140, 200, New StringFormat)
                e.Graphics.DrawString("Sit Trib", ObjFont, Brushes.Black, izq + 250, 200, New StringFormat)
                e.Graphics.DrawString("NCM/C.Fiscal", ObjFont, Brushes.Black, izq + 350, 200, New StringFormat)
                e.Graphics.DrawString("% ICMS", ObjFont, Brushes.Black, izq + 480, 200, New StringFormat)

                contador = contador + 1
                e.Graphics.DrawString("Tabela", ObjFont, Brushes.Black, izq + 45, 215, New StringFormat)
                e.Graphics.DrawString("Promoção", ObjFont, Brushes.Black, izq + 140, 215, New StringFormat)
                e.Graphics.DrawString("A Vista", ObjFont, Brushes.Black, izq + 250, 215, New StringFormat)
                e.Graphics.DrawString("Atacado", ObjFont, Brushes.Black, izq + 350, 215, New StringFormat)
                e.Graphics.DrawString("Qtde. Atacado", ObjFont, Brushes.Black, izq + 480, 215, New StringFormat)

                e.Graphics.DrawLine(ObjLapiz, izq, 230, der, 230)     ' Linha abaixo codigo e preco
        End Select

        Dim sf As StringFormat = New StringFormat()
        ' With DirectionRightToLeft, a string drawn at a point ends at that x instead of starting
        ' there. Numeric columns therefore line up on their right edge.
        sf.FormatFlags = StringFormatFlags.DirectionRightToLeft

        ' Calculando Linhas por pagina

        linhasPorPagina = CInt(e.MarginBounds.Height / fuente9.GetHeight(e.Graphics) - 9)

        ' Varias linhas
        ' Calculando o NR de linhas por Pagina
        ' Montagem das colunas

        While contador < linhasPorPagina AndAlso MyDR.Read()
            ' The loop tests the line budget before calling Read, so a full page consumes no row
            ' and the next page starts with it. The budget is the margin height over one line
            ' height, less 9: a margin height of 900 and a line height of 15 give 60 − 9 = 51.
            ' Each record's lines are added after it is drawn, and the budget is checked only
            ' between records.
            Select Case ListBox1.Text
                Case "Lista de Preços"
                    ' Row y is sup plus the lines used times the line height. Top margin 100, line
                    ' height 15 and contador 4 give 200 + 60 = 260.
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(MyDR!estoque_codigo.ToString, fuente9, Brushes.Black, izq, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_referência.ToString, fuente9, Brushes.Black, izq + 45, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_descrição.ToString, fuente9, Brushes.Black, izq + 180, Yasw, New StringFormat())
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft          ' Nova linha -apos tratamento da ultima coluna
                    ' With no arguments, FormatNumber uses the regional default decimals and
                    ' grouping. The price's right edge sits at izq + 750, the rightmost column.
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_tabela, , , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
                    contador = contador + 1
                Case "Lista Inventário"
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(MyDR!estoque_codigo.ToString, fuente9, Brushes.Black, izq, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_referência.ToString, fuente9, Brushes.Black, izq + 45, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_descrição.ToString, fuente9, Brushes.Black, izq + 180, Yasw, New StringFormat())
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft          ' Nova linha -apos tratamento da ultima coluna
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_customédio, 2, , , ), fuente9, Brushes.Black, izq + 450, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_tabela, 2, , , ), fuente9, Brushes.Black, izq + 530, Yasw, sf)
                    ' Stock is anterior + entradas − saídas: 10, 5 and 3 give 12. A cost of 2.50
                    ' then gives Vr. Custo 30.00, and a price of 4.00 gives Vr. Venda 48.00.
                    ws_Estoque = MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas
                    e.Graphics.DrawString(FormatNumber(ws_Estoque, 0, , , ), fuente9, Brushes.Black, izq + 600, Yasw, sf)
                    ws_VrCusto = MyDR!estoque_customédio * (MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas)
                    e.Graphics.DrawString(FormatNumber(ws_VrCusto, 2, , , ), fuente9, Brushes.Black, izq + 680, Yasw, sf)
                    ws_VrVenda = MyDR!estoque_tabela * (MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas)
                    e.Graphics.DrawString(FormatNumber(ws_VrVenda, 2, , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
                    ' These sums carry over from page to page and are printed only once, after the
                    ' last row.
                    ws_TotalCusto = ws_TotalCusto + ws_VrCusto
                    ws_TotalVenda = ws_TotalVenda + ws_VrVenda
                    contador = contador + 1
                Case "Posição de Estoque"
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(MyDR!estoque_codigo.ToString, fuente9, Brushes.Black, izq, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_referência.ToString, fuente9, Brushes.Black, izq + 45, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_descrição.ToString, fuente9, Brushes.Black, izq + 180, Yasw, New StringFormat())
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft          ' Nova linha -apos tratamento da ultima coluna
                    ' Stock is shown here as a whole number, with no separate variable.
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas, 0, , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
                    contador = contador + 1
                Case "Posição de Estoque Mínimo"
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(MyDR!estoque_codigo.ToString, fuente9, Brushes.Black, izq, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_referência.ToString, fuente9, Brushes.Black, izq + 45, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_descrição.ToString, fuente9, Brushes.Black, izq + 180, Yasw, New StringFormat())
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft          ' Nova linha -apos tratamento da ultima coluna
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_minimo, 0, , , ), fuente9, Brushes.Black, izq + 620, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas, 0, , , ), fuente9, Brushes.Black, izq + 690, Yasw, sf)
                    ' Falta is the minimum minus the stock: a minimum of 20 with a stock of 12
                    ' prints 8. The query keeps only rows below their minimum, so this value comes
                    ' out positive.
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_minimo - (MyDR!estoque_anterior + MyDR!entradas - MyDR!saídas), 0, , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
                    contador = contador + 1
                Case "Lista Cadastral"
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(MyDR!estoque_codigo.ToString, fuente9, Brushes.Black, izq, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_referência.ToString, fuente9, Brushes.Black, izq + 45, Yasw, New StringFormat())
                    e.Graphics.DrawString(MyDR!estoque_descrição.ToString, fuente9, Brushes.Black, izq + 150, Yasw, New StringFormat())
                    sf.FormatFlags = StringFormatFlags.DirectionRightToLeft          ' Nova linha -apos tratamento da ultima coluna
                    e.Graphics.DrawString(MyDR!estoque_DescrReduzida.ToString, fuente9, Brushes.Black, izq + 630, Yasw, sf)

                    contador = contador + 1
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    ' These lookups read through MyDR2, so MyDR keeps its place in the report
                    ' rows. Each lookup puts the name into ws_codigocombo, and that name is drawn
                    ' before the next lookup overwrites it.
                    Call VerificarCombosNomes("linha", MyDR!estoque_linha, "linha_codigo", "linha_descricao")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 140, Yasw, sf)
                    Call VerificarCombosNomes("Setor", MyDR!estoque_setor, "setor_codigo", "setor_descricao")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 250, Yasw, sf)
                    Call VerificarCombosNomes("Marca", MyDR!estoque_marca, "código", "marca")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 300, Yasw, sf)
                    Call VerificarCombosNomes("Localização", MyDR!estoque_local, "código", "descrição")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 380, Yasw, sf)
                    Call VerificarCombosNomes("TipoProduto", MyDR!tipoproduto, "código", "descrição")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 540, Yasw, sf)
                    Call VerificarCombosNomes("Moedas", MyDR!moeda, "código", "descrição")
                    e.Graphics.DrawString(ws_codigocombo.ToString, fuente9, Brushes.Black, izq + 630, Yasw, sf)


                    contador = contador + 1
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    ' These values are drawn right-to-left, so each x is where the value ends, a
                    ' little right of its caption.
                    e.Graphics.DrawString(MyDR!estoque_unidade.ToString, fuente9, Brushes.Black, izq + 67, Yasw, sf)
                    e.Graphics.DrawString(MyDR!estoque_pesoliq.ToString, fuente9, Brushes.Black, izq + 165, Yasw, sf)
                    e.Graphics.DrawString(MyDR!SitTributária.ToString, fuente9, Brushes.Black, izq + 285, Yasw, sf)
                    e.Graphics.DrawString(MyDR!ncm.ToString, fuente9, Brushes.Black, izq + 418, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_icms, , , , ), fuente9, Brushes.Black, izq + 515, Yasw, sf)

                    contador = contador + 1
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_tabela, , , , ), fuente9, Brushes.Black, izq + 100, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_promocao, , , , ), fuente9, Brushes.Black, izq + 200, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_avista, , , , ), fuente9, Brushes.Black, izq + 305, Yasw, sf)
                    e.Graphics.DrawString(FormatNumber(MyDR!estoque_desconto, , , , ), fuente9, Brushes.Black, izq + 405, Yasw, sf)
                    e.Graphics.DrawString(MyDR!estoque_ultqte.ToString, fuente9, Brushes.Black, izq + 505, Yasw, sf)
                    contador = contador + 2
            End Select
        End While

        ' The footer sits on the bottom margin line and holds the current date and time on the
        ' left and the page number on the right.
        e.Graphics.DrawLine(ObjLapiz, izq, inf, der, inf)                       ' Linha abaixo do relatorio 
        e.Graphics.DrawString(Date.Now.ToString, ObjFuente8, Brushes.Black, izq, inf, New StringFormat())
        ' This extra line turns the test below into a strict check for a page that stopped because
        ' it was full.
        contador = contador + 1

        e.Graphics.DrawString("Página : " & paginaAtual, ObjFuente8, Brushes.Black, der - 50, inf, New StringFormat())
        paginaAtual += 1

        ' If the loop stopped full at 51, the count becomes 52 > 51 and another page follows. If
        ' the rows ran out at 30, the count becomes 31, so this is the last page. If the final
        ' record ends exactly on the budget, one more page is still produced, showing only the
        ' heading, footer and any totals.
        If contador > linhasPorPagina Then            'chegou no final- tem outras páginas a imprimir ?
            e.HasMorePages = True
        Else
            Select Case ListBox1.Text
                Case "Lista Inventário"
                    contador = contador + 1
                    ' Both totals are drawn after two blank lines below the last row,
                    ' right-aligned at izq + 750.
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString("Total Custo R$ " & FormatNumber(ws_TotalCusto, 2, , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
                    contador = contador + 1
                    Yasw = sup + contador * fuente9.GetHeight(e.Graphics)
                    e.Graphics.DrawString("Total Venda R$ " & FormatNumber(ws_TotalVenda, 2, , , ), fuente9, Brushes.Black, izq + 750, Yasw, sf)
            End Select
            e.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Runs after the last page. It skips closing when the run is marked as cancelled.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        If e.Cancel Then Exit Sub
        ' Closing MyDR also closes the connection it was opened on, through CloseConnection.
        ' Conexao.Close then closes whichever connection Conexao refers to now.
        MyDR.Close()
        Conexao.Close()

    End Sub
#End Region
    ''' <summary>
    ''' The report names added here must match the Select Case strings in Begin_Print and the page
    ''' drawer exactly. The defaults select ordering by code and code-range filtering.
    ''' </summary>
    Private Sub ListaProdutos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Add("Etiquetas")
        ListBox1.Items.Add("Lista de Preços")
        ListBox1.Items.Add("Lista Cadastral")
        ListBox1.Items.Add("Lista Inventário")
        ListBox1.Items.Add("Posição de Estoque")
        ListBox1.Items.Add("Posição de Estoque Mínimo")
        OrdemCódigo.Checked = True
        FiltrarCódigo.Checked = True
        CódigoInicial.Focus()
        ' Each combo lists the same column that VerificarCombos later searches, because
        ' Begin_Print looks up the chosen text there. For example, Linhas shows linha_descricao
        ' and is resolved through linha_descricao.
        EncheCombo(Linhas, "select * from linha", "linha_descricao")
        EncheCombo(Setores, "select * from setor", "setor_descricao")
        EncheCombo(Marcas, "select * from marca", "marca")
        EncheCombo(ClassFiscal, "select * from syneza", "descricao")
        EncheCombo(Moedas, "select * from moedas", "descrição")
        EncheCombo(Tipos, "select * from tipoproduto", "descrição")
        EncheCombo(Unidades, "select * from unidade", "unidade_descricao")
        EncheCombo(Localização, "select * from localização", "descrição")
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The GrupoLinha group is usable only while agrupar is checked.
    ''' </summary>
    Private Sub agrupar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles agrupar.CheckedChanged
        If agrupar.Checked Then
            GrupoLinha.Enabled = True
        Else
            GrupoLinha.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Enter pads a short numeric code to five digits, so 42 becomes 00042, then moves on. Text
    ''' that is not a number, and codes of six or more characters, are left as typed.
    ''' </summary>
    Private Sub CódigoInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CódigoInicial.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then

            If Trim(CódigoInicial.Text) = "" Then
                Exit Sub
            End If

            ' Only code mode pads; references are compared as typed. The parsed number goes into
            ' the shared ws_CodPro.
            If FiltrarCódigo.Checked AndAlso CódigoInicial.TextLength < 6 Then
                If Double.TryParse(CódigoInicial.Text, ws_CodPro) Then CódigoInicial.Text = ws_CodPro.ToString("00000")
            End If

            ' TAB moves focus on, which fires the LostFocus handler. It pads again and leaves
            ' already-padded text unchanged.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Pads on leaving, without the length limit used on Enter. "7" becomes "00007", "1234567"
    ''' stays the same because 00000 only sets a minimum number of digits, and non-numbers stay as
    ''' typed.
    ''' </summary>
    Private Sub CódigoInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CódigoInicial.LostFocus
        If FiltrarCódigo.Checked Then
            If Trim(CódigoInicial.Text) = "" Then
                Exit Sub
            End If
            Dim fmt As Double
            If Double.TryParse(CódigoInicial.Text, fmt) Then CódigoInicial.Text = fmt.ToString("00000")
        End If
    End Sub


    ''' <summary>
    ''' Same padding as the initial box, but Enter jumps straight to the Linhas combo.
    ''' </summary>
    Private Sub CódigoFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CódigoFinal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then

            If Trim(CódigoFinal.Text) = "" Then
                Exit Sub
            End If

            If FiltrarCódigo.Checked AndAlso CódigoFinal.TextLength < 6 Then
                If Double.TryParse(CódigoFinal.Text, ws_CodPro) Then CódigoFinal.Text = ws_CodPro.ToString("00000")
            End If

            Linhas.Focus()
        End If
    End Sub


    Private Sub CódigoFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CódigoFinal.LostFocus
        If FiltrarCódigo.Checked Then

            If Trim(CódigoFinal.Text) = "" Then
                Exit Sub
            End If

            Dim fmt As Double
            If Double.TryParse(CódigoFinal.Text, fmt) Then CódigoFinal.Text = fmt.ToString("00000")
        End If
    End Sub

    ''' <summary>
    ''' Clears every filter box and returns to code mode. The chosen report and ordering are kept.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        CódigoInicial.Text = ""
        CódigoFinal.Text = ""
        Linhas.Text = ""
        Setores.Text = ""
        Marcas.Text = ""
        ClassFiscal.Text = ""
        Moedas.Text = ""
        SitTributária.Text = ""
        Tipos.Text = ""
        Unidades.Text = ""
        Localização.Text = ""
        FiltrarCódigo.Checked = True
    End Sub

    ''' <summary>
    ''' Enter acts like TAB, so the user can move through the filter fields with the Enter key.
    ''' </summary>
    Private Sub Tipos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tipos.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Empty. A selection takes effect only when Begin_Print reads the combo's Text.
    ''' </summary>
    Private Sub Tipos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tipos.SelectedIndexChanged

    End Sub

    Private Sub CódigoInicial_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CódigoInicial.TextChanged

    End Sub

    Private Sub CódigoFinal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CódigoFinal.TextChanged

    End Sub

    Private Sub Linhas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Linhas.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Linhas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linhas.SelectedIndexChanged

    End Sub

    Private Sub Setores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Setores.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Setores_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setores.SelectedIndexChanged

    End Sub

    Private Sub Marcas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Marcas.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Marcas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Marcas.SelectedIndexChanged

    End Sub

    Private Sub Unidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Unidades.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Unidades_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Unidades.SelectedIndexChanged

    End Sub

    Private Sub Localização_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Localização.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Localização_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Localização.SelectedIndexChanged

    End Sub

    Private Sub Moedas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Moedas.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Moedas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Moedas.SelectedIndexChanged

    End Sub

    Private Sub ClassFiscal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ClassFiscal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ClassFiscal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassFiscal.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the next control, like the other filter fields.
    ''' </summary>
    Private Sub SitTributária_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SitTributária.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The blank first item lets the user choose "no filter", because empty text skips that combo
    ''' in Begin_Print. Conexao, MySql and cmd are replaced as a side effect.
    ''' </summary>
    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        NomeCombo.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql = Sql
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Every row's NomeCampo value is added in reading order. An empty table leaves only
            ' the blank item.
            If MyDrCombo.Read() Then
                NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                While MyDrCombo.Read()
                    NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                End While
            End If
        Catch ex As Exception
            ' The message names the column, not the table, and the combo keeps whatever items were
            ' already added.
            MsgBox("Erro Durante Leitura da Tabela " & NomeCampo & ".", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Finds the row of table Nome whose column campo equals Chave and puts its CódigoRetorno value
    ''' into ws_codigocombo. The table and column names are spliced in from the caller's literals;
    ''' only the key is bound as a parameter. It overwrites MyDR, so it must run before the report
    ''' reader is opened.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select * from " & Nome & " where " & campo & "=?;"
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Chave)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' If several rows share the same description, the first one returned supplies the
            ' code.
            If MyDR.Read() Then
                ws_codigocombo = MyDR(CódigoRetorno)
            Else
                Conexao.Close()
                Conexao = New OleDbConnection(ConnectionString)
                ws_opção = "Incluir"
                MySql = " select max(codigoCliente) as [CodigoMax] from clientes "
                cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read() Then
                    ws_codigocombo = MyDR("CodigoMax") + 1
                End If
            End If
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The reverse of VerificarCombos, used while pages are drawn: it maps a stored code to its
    ''' display text. It reads through MyDR2 so the report reader MyDR is left untouched mid-page.
    ''' </summary>
    Private Sub VerificarCombosNomes(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select * from " & Nome & " where " & campo & "=?;"
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Chave)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read() Then
                ws_codigocombo = MyDR2(CódigoRetorno)
            Else
                ' An empty string makes the column print blank rather than repeating the previous
                ' record's name.
                ws_codigocombo = ""
                Conexao.Close()
            End If
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub
End Class
