' Builds a PDF list of rows from the retirada table, joined to clients, for the chosen date range
' and payment status, then saves it under Arquivos and opens it. cmdImprimir_Click turns the radio
' buttons and date pickers into the shared WHERE fragments Tipo and DataR, then calls
' RelatórioGeral. RelatórioGeral splices those fragments into MySql, reads the rows sorted by
' client, and lays them out in millimetres. Each client gets its own page, which ends with that
' client's total, and the last page also carries a grand total. EliminaPontoseBarras keeps only
' the digits of the timestamp used in the file name.
Imports Retira.Model
Imports Retira.BLL
Imports System.Data.OleDb
Imports System.IO
Imports Root.Reports

Public Class frmRelatorio
    ''' <summary>
    ''' Running page counter for page footers and the per-page logo file names. Nothing in this form
    ''' resets it, so a second print from the same form instance keeps counting from where the last
    ''' one stopped.
    ''' </summary>
    Dim ContaPagina As Integer
    Dim oempresa As New BLL.Empresa
    Dim empresa As New Model.Empresa
    Dim oProduto As New BLL.Produtos
    Dim Produto As New Model.Produtos
    ''' <summary>
    ''' Path of the logo copy currently placed on a page, under App_Path\tmp.
    ''' </summary>
    Dim Logo As String
    ''' <summary>
    ''' Suffix for the report title, set from the selected radio button in cmdImprimir_Click.
    ''' </summary>
    Dim tipoLista As String
    Private Sub frmRelatorio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with one status option checked, so cmdImprimir_Click always assigns Tipo and
        ' tipoLista.
        rdEmAberto.Checked = True
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If TipoBcoDados = "SQL" Then
            ' SQL text compares data to the picker text inside quotes. Both branches end with
            ' "and" because RelatórioGeral appends the join condition right after DataR.
            DataR = " data>='" & datepInicial.Text & "' And data<='" & datepFinal.Text & "' and"
        Else
            ' For non-SQL databases, dates become #MM/dd/yyyy# literals, whatever the regional
            ' display format of the pickers.
            DataR = " data>=#" & Format(CDate(datepInicial.Text), "MM/dd/yyyy") & "# And data<=#" & Format(CDate(datepFinal.Text), "MM/dd/yyyy") & "# and"
        End If
        If rdEmAberto.Checked = True Then
            ' Each status fragment also ends in "and", because it is placed before DataR in the
            ' WHERE clause.
            Tipo = " Flag <> 'P' and"
            tipoLista = " - Em aberto"
        ElseIf rdBaixados.Checked = True Then
            Tipo = " Flag = 'P' and"
            tipoLista = " - Pagos"
        ElseIf rdAmbos.Checked = True Then
            ' Only blanks, so "all" filters by date range and the client join alone.
            Tipo = "  "
            tipoLista = " - Todos"
        ElseIf RadioAgrupadosNPagos.Checked = True Then
            ' Grouped and unpaid means pedidoagrupado is not empty and datarecebida is still null.
            Tipo = " pedidoagrupado <>'' and datarecebida is null and  "
            tipoLista = " - Agrupados e não pagos"

        End If
        RelatórioGeral()

    End Sub

    Private Sub RelatórioGeral()
        ' Logo copies are written to tmp below, so the folder must exist before the first
        ' FileCopy.
        If Not Directory.Exists(App_Path() & "\tmp") Then
            Directory.CreateDirectory(App_Path() & "\tmp")
        End If
        ' The company record supplies the name and address header repeated on every page.
        empresa = oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        Dim cn As New OleDbConnection
        Dim cmd As OleDbCommand
        cn.ConnectionString = ConnectionString
        cmd = cn.CreateCommand
        If TipoBcoDados = "SQL" Then
            ' WHERE is built as Tipo, then DataR, then the join condition. The ORDER BY on client
            ' matters because the read loop starts a new page whenever the client differs from the
            ' previous row.
            MySql = " SELECT cliente,razaosocial, pedido,produto, data ,valor,qte,desconto,pedidoagrupado FROM retirada,clientes where " & Tipo & DataR & " codigocliente = cliente "
            MySql += " ORDER BY Cliente asc,  pedido asc"
        Else
            ' Applies Int to cliente so the join to codigocliente and the sort compare numbers.
            ' This way client 10 sorts after client 9, not after client 1.
            MySql = " SELECT cliente,razaosocial, pedido,produto, data,valor,qte,desconto,pedidoagrupado FROM retirada,clientes where " & Tipo & DataR & " codigocliente = Int(cliente)"
            MySql += " ORDER BY int(Cliente) asc,  int(pedido) asc"
        End If

        cn.Open()
        cmd.CommandText = MySql
        Dim dtr As OleDbDataReader = cmd.ExecuteReader
        ' Finally closes the reader and the connection even if building the PDF throws.
        Try

        Dim controlecliente As String = ""

        Dim nLinhas1 As Integer

        Me.Cursor = Cursors.WaitCursor
        'Creating the report object
        Dim rep As New Report(New PdfFormatter)

        'Creating the first page
        Dim page As New Page(rep)

        'Creating Bold FontDef which is used for heading
        Dim fntBold As New FontDef(rep, "Arial")

        'Creating Normal FontDef which is used to print normal text
        Dim fntNormal As New FontDef(rep, FontDef.StandardFont.TimesRoman)

        'Font Properties defines font and its type
        'Normal Text
        Dim fnt As New FontPropMM(fntBold, 2)
        'Heading Bold Text
        Dim fntB As New FontPropMM(fntBold, 4)
        fntB.bBold = True
        'Not So Bold Text
        Dim fntb1 As New FontPropMM(fntBold, 2)
        fntb1.bBold = True
        'Creating pen property of various weights
        Dim p As New PenPropMM(rep, 0.2, System.Drawing.Color.Black)
        Dim p1 As New PenPropMM(rep, 0.4, System.Drawing.Color.Black)
        'Creating a line of dashes to be printed under certain texts
        Dim str As String
        str = "------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        'Creating the font properties for small, normal and bigger font
        Dim fn As FontProp = New FontPropMM(fntNormal, 1.4)
        Dim fnb As FontProp = New FontPropMM(fntNormal, 2.5)
        Dim fs As FontProp = New FontPropMM(fntNormal, 3.2)

        ' Copies the logo under a name that includes the page counter, so each page points to its
        ' own file.
        If Dir(App_Path() & "\Logo.jpg") <> "" Then
            FileCopy(App_Path() & "\Logo.jpg", App_Path() & "\tmp\logo" & ContaPagina & ".jpg")
            Logo = App_Path() & "\tmp\logo" & ContaPagina & ".jpg"
            page.AddCB_MM(30, 20, New RepImageMM(Logo, 50, 20))

        End If


        ' Mid(...,1,10) keeps the first ten characters of each date's string form, which is the
        ' date part used in the title.
        Dim mer As String = "Lista pedidos do período de  " & Mid(CDate(datepInicial.Value), 1, 10) & " a " & Mid(CDate(datepFinal.Value), 1, 10) & tipoLista
        ' nLinhas1 is the current vertical position in millimetres. Each header block moves it
        ' down from 10, and rows add 3.
        nLinhas1 = 10

        page.AddCB_MM(5, New RepString(fntB, empresa.Empresa))
        Dim strPagamento As String = Trim(empresa.Endereço) & "," & Trim(empresa.Numero) & " - " & Trim(empresa.Bairro) & " - " & Trim(empresa.Cidade) & " - " & Trim(empresa.Estado) & " CEP:" & Trim(empresa.Cep)
        page.AddCB_MM(9, New RepString(fnt, strPagamento))
        Dim strTel As String = "Fone: " & Trim(empresa.Fone)

        If Not IsDBNull(empresa.EndEntrega) Then
            page.AddCB_MM(12, New RepString(fnt, " e-mail: " & Trim(empresa.EndEntrega)))

        End If

        ' Time and date go at the top right, 5 mm apart.
        page.AddLT_MM(190, nLinhas1, New RepString(fnt, TimeOfDay))
        page.AddLT_MM(190, nLinhas1 + 5, New RepString(fnt, Today))
        ' The title sits at 30 mm and the rule at 32. The first client block then starts from 33.
        nLinhas1 = nLinhas1 + 20
        page.AddCB_MM(100, nLinhas1, New RepString(fnb, mer))
        nLinhas1 = nLinhas1 + 2
        page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
        nLinhas1 = nLinhas1 + 1
        ' totaldes is the total for the current client and is cleared at each client change.
        ' totaldesSemGrupo accumulates over every row and is printed as the grand total.
        Dim totalper As Integer = 0
        Dim totaldesSemGrupo As Decimal = 0
        Dim totaldes As Decimal = 0

        Dim ua As Integer
        Dim desconto As Integer = 0
        Dim obs As String = Fu_le_Meuini("Retira", "Observacao", 300).Trim
        ' Holds the pedidoagrupado of the last row read. It is printed with a client's total
        ' before the next client's rows change it.
        Dim linha As Double = 0

        While dtr.Read()
            ' An empty controlecliente means no row has been read yet. The first client's heading,
            ' column captions and rule are drawn on the existing first page.
            If controlecliente = "" Then
                controlecliente = dtr.Item("Cliente")
                totaldes = 0
                nLinhas1 = nLinhas1 + 3
                page.AddLT_MM(60, nLinhas1, New RepString(fnt, dtr.Item("Cliente")))
                page.AddLT_MM(65, nLinhas1, New RepString(fnt, dtr.Item("razaosocial")))
                nLinhas1 = nLinhas1 + 3
                page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
                nLinhas1 = nLinhas1 + 3

                page.AddLT_MM(10, nLinhas1, New RepString(fnt, "Produto   Descrição"))
                page.AddLT_MM(135, nLinhas1, New RepString(fnt, "Pedido        Data               Qtde          Unitário          Total"))
                nLinhas1 += 3
                page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
                If Dir(App_Path() & "\Logo.jpg") <> "" Then
                    FileCopy(App_Path() & "\Logo.jpg", App_Path() & "\tmp\logo" & ContaPagina + 1 & ".jpg")
                    Logo = App_Path() & "\tmp\logo" & ContaPagina + 1 & ".jpg"
                    page.AddCB_MM(30, 20, New RepImageMM(Logo, 50, 20))

                End If
            End If

            ' A different client closes the current page: optional observation text, the client
            ' total, the bottom rule at 289 and the page number at 292. A fresh page then gets the
            ' company header, report title and the new client's code and name.
            If controlecliente <> dtr.Item("Cliente") Then
                ' The observation line is printed only when Fu_le_Meuini returns non-blank text
                ' for Retira/Observacao.
                If Fu_le_Meuini("RETIRA", "OBSERVACAO", 300).Trim <> "" Then
                    nLinhas1 += 6
                    page.AddLT_MM(10, nLinhas1, New RepString(fnt, Fu_le_Meuini("retira", "observacao", 300).Trim))
                End If
                nLinhas1 += 6
                If RadioAgrupadosNPagos.Checked = True Then
                    page.AddRT_MM(130, nLinhas1, New RepString(fnt, "pedido agrupado: " & linha))
                End If
                page.AddRT_MM(180, nLinhas1, New RepString(fnt, "Total do período"))
                page.AddRT_MM(205, nLinhas1, New RepString(fnt, FormatNumber(totaldes, 2, , , )))
                page.AddLT_MM(5, 289, New RepLineMM(p, 200, 0))
                ' The page number is raised before it is printed, so the first closed page shows 1
                ' when the counter starts at 0.
                ContaPagina = ContaPagina + 1
                page.AddCB_MM(197, 292, New RepString(fnt, "Página. " & ContaPagina))
                page = New Page(rep)
                nLinhas1 = 10

                page.AddCB_MM(5, New RepString(fntB, empresa.Empresa))
                strPagamento = Trim(empresa.Endereço) & "," & Trim(empresa.Numero) & " - " & Trim(empresa.Bairro) & " - " & Trim(empresa.Cidade) & " - " & Trim(empresa.Estado) & " CEP:" & Trim(empresa.Cep)
                page.AddCB_MM(9, New RepString(fnt, strPagamento))
                strTel = "Fone: " & Trim(empresa.Fone)

                If Not IsDBNull(empresa.EndEntrega) Then
                    page.AddCB_MM(12, New RepString(fnt, " e-mail: " & Trim(empresa.EndEntrega)))

                End If

                page.AddLT_MM(190, nLinhas1, New RepString(fnt, TimeOfDay))
                page.AddLT_MM(190, nLinhas1 + 5, New RepString(fnt, Today))
                nLinhas1 = nLinhas1 + 20
                page.AddCB_MM(100, nLinhas1, New RepString(fnb, mer))
                nLinhas1 = nLinhas1 + 3
                page.AddLT_MM(55, nLinhas1, New RepString(fnt, dtr.Item("Cliente")))
                page.AddLT_MM(65, nLinhas1, New RepString(fnt, dtr.Item("razaosocial")))
                nLinhas1 = nLinhas1 + 3
                page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
                If Dir(App_Path() & "\Logo.jpg") <> "" Then
                    FileCopy(App_Path() & "\Logo.jpg", App_Path() & "\tmp\logo" & ContaPagina + 1 & ".jpg")
                    Logo = App_Path() & "\tmp\logo" & ContaPagina + 1 & ".jpg"
                    page.AddCB_MM(30, 20, New RepImageMM(Logo, 50, 20))

                End If

                ' Switches tracking to the new client and restarts its total at zero before this
                ' row is added.
                controlecliente = dtr.Item("Cliente")
                totaldes = 0
            End If
            nLinhas1 = nLinhas1 + 3

            page.AddLT_MM(10, nLinhas1, New RepString(fnt, dtr.Item("produto")))
            ' Looks up the description by product code. A missing product prints "não localizado"
            ' and is treated as a normal item below.
            Produto = oProduto.ConsultarProdutoPorCódigo(CStr(dtr.Item("produto")))
            If Produto Is Nothing Then
                page.AddLT_MM(22, nLinhas1, New RepString(fnt, "não localizado"))
            Else
                page.AddLT_MM(22, nLinhas1, New RepString(fnt, Produto.estoque_descrição))
            End If
            page.AddLT_MM(135, nLinhas1, New RepString(fnt, dtr.Item("pedido")))
            page.AddLT_MM(150, nLinhas1, New RepString(fnt, dtr.Item("data")))
            page.AddRT_MM(175, nLinhas1, New RepString(fnt, dtr.Item("qte")))
            page.AddRT_MM(190, nLinhas1, New RepString(fnt, FormatNumber(dtr.Item("valor"), 2, , , )))

            ' A product whose description contains DESCONTO in any case is a discount line: its
            ' desconto value is subtracted from both totals. Otherwise valor times qte is added;
            ' for example, valor 2.50 and qte 4 add 10.00.
            If Produto IsNot Nothing AndAlso Produto.estoque_descrição.ToUpper.Contains("DESCONTO") Then
                page.AddRT_MM(205, nLinhas1, New RepString(fnt, FormatNumber(dtr.Item("desconto"), 2, , , )))
                totaldes = totaldes - dtr.Item("desconto")
                totaldesSemGrupo = totaldesSemGrupo - dtr.Item("desconto")
            Else
                page.AddRT_MM(205, nLinhas1, New RepString(fnt, FormatNumber(dtr.Item("valor") * dtr.Item("qte"), 2, , , )))
                totaldes = totaldes + (dtr.Item("valor") * dtr.Item("qte"))
                totaldesSemGrupo = totaldesSemGrupo + (dtr.Item("valor") * dtr.Item("qte"))
            End If
            ' linha is a Double, so pedidoagrupado must convert to a number. Null or empty counts as 0.
            If Not IsDBNull(dtr.Item("pedidoagrupado")) AndAlso CStr(dtr.Item("pedidoagrupado")).Trim <> "" Then
                linha = (dtr.Item("pedidoagrupado"))
            Else
                linha = 0

            End If
            ' Past 280 mm the page is full. A new page for the same client gets the company header
            ' and RelatorioTitulo, but no client heading, and totals carry on.
            If nLinhas1 > 280 Then
                page.AddLT_MM(5, 289, New RepLineMM(p, 200, 0))
                ContaPagina = ContaPagina + 1
                ' This page number is placed 14 mm below the last row. For example, a row ending
                ' at 283 puts the number at 297.
                page.AddCB_MM(197, nLinhas1 + 14, New RepString(fnt, "Página. " & ContaPagina))
                page = New Page(rep)
                nLinhas1 = 10
                page.AddCB_MM(5, New RepString(fntB, empresa.Empresa))
                strPagamento = Trim(empresa.Endereço) & "," & Trim(empresa.Numero) & " - " & Trim(empresa.Bairro) & " - " & Trim(empresa.Cidade) & " - " & Trim(empresa.Estado) & " CEP:" & Trim(empresa.Cep)
                page.AddCB_MM(9, New RepString(fnt, strPagamento))
                strTel = "Fone: " & Trim(empresa.Fone)

                If Not IsDBNull(empresa.EndEntrega) Then
                    page.AddCB_MM(12, New RepString(fnt, " e-mail: " & Trim(empresa.EndEntrega)))

                End If

                page.AddLT_MM(190, nLinhas1, New RepString(fnt, TimeOfDay))
                page.AddLT_MM(190, nLinhas1 + 5, New RepString(fnt, Today))
                nLinhas1 = nLinhas1 + 10
                page.AddCB_MM(100, nLinhas1, New RepString(fnb, RelatorioTitulo))
                nLinhas1 = nLinhas1 + 2
                page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
            End If
        End While
        ' After the last row, the final client's observation and total are written the same way as
        ' at a client change.
        If Fu_le_Meuini("RETIRA", "OBSERVACAO", 300).Trim <> "" Then
            nLinhas1 += 6
            page.AddLT_MM(10, nLinhas1, New RepString(fnt, Fu_le_Meuini("retira", "observacao", 300).Trim))
        End If
        nLinhas1 += 6
        If RadioAgrupadosNPagos.Checked = True Then
            page.AddRT_MM(130, nLinhas1, New RepString(fnt, "pedido agrupado: " & linha))
        End If
        page.AddRT_MM(180, nLinhas1, New RepString(fnt, "Total do período"))
        page.AddRT_MM(205, nLinhas1, New RepString(fnt, FormatNumber(totaldes, 2, , , )))
        nLinhas1 = nLinhas1 + 5
        page.AddLT_MM(5, nLinhas1, New RepLineMM(p, 200, 0))
        nLinhas1 += 3
        ' The grand total of every row read, printed under the last client's total.
        page.AddRT_MM(190, nLinhas1, New RepString(fnt, "Total selecionado: "))
        page.AddRT_MM(205, nLinhas1, New RepString(fnt, FormatNumber(totaldesSemGrupo, 2, , , )))
        If cn.State = ConnectionState.Open Then
            cn.Close()
        End If

        ' If the closing totals ran past 280 mm, the footer and page number go on a fresh page.
        If nLinhas1 > 280 Then
            page.AddLT_MM(5, 289, New RepLineMM(p, 200, 0))
            ContaPagina = ContaPagina + 1
            page.AddCB_MM(197, nLinhas1 + 6, New RepString(fnt, "Página. " & ContaPagina))
            page = New Page(rep)
            nLinhas1 = 6
        End If
        page.AddLT_MM(5, nLinhas1 + 5, New RepLineMM(p, 200, 0))
        ContaPagina = ContaPagina + 1
        page.AddCB_MM(197, 292, New RepString(fnt, "Página. " & ContaPagina))
        ' The final page also carries a fixed caption at the bottom left beside its page number.
        page.AddCB_MM(18, 292, New RepString(fnt, "Pedido: ABA"))
        ' The timestamp keeps only its digits, giving a file name without slashes or colons.
        Dim ArqPDF As String = App_Path() & "\Arquivos\Relatorio-Retira-" & EliminaPontoseBarras(CStr(Today) & CStr(TimeOfDay)) & ".pdf"
        Try
            ' Saves the PDF, then opens it with the program registered for .pdf files. Any failure
            ' in either step is reported in a message box instead of ending the routine.
            rep.Save(ArqPDF)
            Process.Start(ArqPDF)
        Catch ex As Exception
            MsgBox("Erro Durante Visualização do Pedido, Verificar Instalação do Adobe Reader: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
        Finally
            dtr.Close()
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns texto with every character that is not a digit removed. For example, "1a/2.3" gives
    ''' "123", and empty or blank input gives an empty string.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)
        Dim ultimo As String = Trim(texto)
        texto = ""
        Dim ua As Integer
        For posicao As Integer = 1 To Len(ultimo)
            If IsNumeric(Mid(ultimo, posicao, 1)) Then
                texto &= Mid(ultimo, posicao, 1)
            End If
        Next
        Return texto
    End Function
    Private Sub cmdSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSair.Click
        Me.Close()
    End Sub
    Private Sub checkbData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Turns off both date pickers whenever this handler runs.
        datepInicial.Enabled = False
        datepFinal.Enabled = False
    End Sub

    Private Sub RadioAgrupadosNPagos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
