' Implements part of the Retira form: a check that warns when orders listed in the dgvRetira grid
' are still flagged as ungrouped in the retirada table, Enter-key navigation and keystroke
' filtering for the filter boxes, and a PDF report of the grid built with Root.Reports.
' VerificaAgrupamento reads column 0 of each grid row and sets vAgrupamentos to "N" when any order
' has flag "0". ImpressaoPDF takes the company, client, address and phone from form fields, writes
' one report line per grid row with its own page breaks, saves the PDF under the application's tmp
' folder and opens it. It depends on the row position linha and resets it and other totals at the
' end, so the next report starts from the same place.
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports Root.Reports
Imports System.Security.AccessControl
Imports System.Drawing.Printing

Partial Public Class Retira
    Inherits System.Windows.Forms.Form

    '*** Verifica se existem Pedidos a serem Agrupados. ***
    Public Sub VerificaAgrupamento()
        ' vPrimeiro marks the first grid row, and vPrimero holds the order number last queried, so
        ' repeated orders on consecutive rows are looked up only once.
        Dim vPrimeiro As Boolean = True
        Dim vPrimero As String = ""
        Dim vSegundo As String = ""
        Dim vNao_Agrupados As String = ""
        For Each Linhas As DataGridViewRow In dgvRetira.Rows
            If vPrimeiro = True Then
                vPrimero = dgvRetira.Rows(Linhas.Index).Cells(0).Value
                vPrimeiro = False
                ' Only the first flag row the reader returns is checked, so an order with both
                ' flags counts as ungrouped only if "0" comes back first.
                Sql = "select distinct flag from retirada where pedido = ? and cliente = ?"
                Try
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("@pedido", vPrimero)
                    ' The INI setting decides the client parameter's type: "S" sends the code as
                    ' trimmed text, anything else converts it with CDec, which fails on a blank or
                    ' non-numeric code.
                    If Fu_le_Meuini("retira", "clientetexto", 3).ToUpper.Trim = "S" Then
                        cmd.Parameters.AddWithValue("@cliente", txtCodCliente.Text.Trim)
                    Else
                        cmd.Parameters.AddWithValue("@cliente", CDec(txtCodCliente.Text.Trim))
                    End If
                    MyDR = cmd.ExecuteReader
                    If MyDR.Read Then
                        If MyDR.Item("flag") = "0" Then
                            ' The first row starts the list, so it is assigned directly with no
                            ' separator.
                            vNao_Agrupados = vPrimero
                        End If
                    End If
                    MyDR.Close()
                Catch ex As Exception
                    ' On failure the loop stops, so the warning below only appears if an ungrouped
                    ' order was found before the error.
                    MsgBox("erro verificando agrupamento, verificar [Retira] clientetexto='S'", MsgBoxStyle.Critical)
                    Exit For
                End Try
            Else
                vSegundo = dgvRetira.Rows(Linhas.Index).Cells(0).Value
                ' Only a change from the previous row's order triggers a query; the same order on
                ' non-consecutive rows is queried again and can appear twice in the list.
                If vPrimero <> vSegundo Then
                    vPrimero = vSegundo
                    Sql = "select distinct flag from retirada where pedido = ? and cliente = ?"
                    cmd = New OleDbCommand(Sql, Conexao)
                    cmd.Parameters.AddWithValue("@pedido", vPrimero)
                    If Fu_le_Meuini("retira", "clientetexto", 3).ToUpper.Trim = "S" Then
                        cmd.Parameters.AddWithValue("@cliente", txtCodCliente.Text.Trim)
                    Else
                        cmd.Parameters.AddWithValue("@cliente", CDec(txtCodCliente.Text.Trim))
                    End If
                    MyDR = cmd.ExecuteReader
                    If MyDR.Read Then
                        If MyDR.Item("flag") = "0" Then
                            ' Appends with a comma separator, e.g. orders 10, 10 and 12 all with
                            ' flag "0" give "10, 12".
                            vNao_Agrupados = vNao_Agrupados & IIf(vNao_Agrupados = "", "", ", ") & vPrimero
                        End If
                    End If
                    MyDR.Close()
                End If
            End If
        Next

        If vNao_Agrupados <> "" Then
            MsgBox("Pedido(s) " & vNao_Agrupados & " Não Foram Agrupados! Favor Verificar.", MsgBoxStyle.Critical, "Atenção!")
            ' vAgrupamentos is only ever set to "N" here, never cleared, so a found problem stays
            ' recorded for the form.
            vAgrupamentos = "N"
        End If
    End Sub

    ''' <summary>
    ''' Enter moves through the order range boxes and then to the confirm button.
    ''' </summary>
    Private Sub txtPedidoInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedidoInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPedidoFinal.Focus()
        End If
    End Sub
    Private Sub txtPedidoFinal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedidoFinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdConfirma.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The three sort option handlers all just rerun ChamaGrid.
    ''' </summary>
    Private Sub rdbProduto_Click(sender As System.Object, e As System.EventArgs)
        ChamaGrid()
    End Sub
    Private Sub rdbData_Click(sender As System.Object, e As System.EventArgs)
        ChamaGrid()
    End Sub
    Private Sub rdbDescricao_Click(sender As System.Object, e As System.EventArgs)
        ChamaGrid()
    End Sub
    Private Sub cmdRelatorio_Click(sender As System.Object, e As System.EventArgs) Handles cmdRelatorio.Click
        ' An empty grid produces no report.
        If dgvRetira.RowCount = 0 Then Exit Sub
        ImpressaoPDF()
    End Sub
    ''' <summary>
    ''' Company, client, address and phone records must be filled before ImpressaoPDF runs; the
    ''' address and phone may be Nothing and then print blank.
    ''' </summary>
    Private EMpresas As Model.Empresa
    Dim caminho As String
    Dim Retiras As List(Of Model.Retira)
    Dim valor As Decimal
    ''' <summary>
    ''' Total and Qtetotal are zeroed at the start of each report and summed over every grid row.
    ''' </summary>
    Dim Total As Decimal
    Dim Qtetotal As Decimal
    Dim titulo As String
    Dim clientes As Model.Clientes
    Dim endereço As Model.Endereços
    Dim telefone As Model.Telefone
    Dim vAgrupamentos As String
    Sub ImpressaoPDF()

        ' No client code means no client header, so the report is skipped.
        If txtCodCliente.Text = "" Then Exit Sub

        Dim report As Report
        report = New Report(New PdfFormatter)
        Dim page As Page
        page = New Page(report)

        Dim times As FontDef
        times = New FontDef(report, "Arial")
        Dim timesFont As FontDef
        timesFont = New FontDef(report, FontDef.StandardFont.TimesRoman)

        Dim p1 As FontPropMM
        p1 = New FontPropMM(times, 2.0)

        Dim p2 As FontPropMM
        p2 = New FontPropMM(times, 4.0)
        p2.bBold = True

        Dim p3 As FontPropMM
        p3 = New FontPropMM(times, 2.0)
        p3.bBold = True

        Dim pen As PenPropMM
        pen = New PenPropMM(report, 0.2, Color.Black)

        Dim p4 As PenPropMM
        p4 = New PenPropMM(report, 0.4, Color.Black)

        Dim font7 As FontProp
        font7 = New FontPropMM(timesFont, 1.8)

        Dim font8 As FontProp
        font8 = New FontPropMM(timesFont, 2.5)

        Dim font10 As FontProp
        font10 = New FontPropMM(timesFont, 3.2)
        Dim pLINHAS As Integer = 0
        ' Positions below are in millimetres from the page's top left, as the _MM methods of
        ' Root.Reports take them.
        Dim enderco As String = EMpresas.Endereço & ", " & EMpresas.Numero & " - " & EMpresas.Bairro & ", " & EMpresas.Cidade
        ' DBNull registration or CNPJ values print as empty text.
        Dim ie As String = IIf(IsDBNull(EMpresas.IEstadual), "", EMpresas.IEstadual)
        Dim Email As String = String.Empty
        Dim cgc As String = IIf(IsDBNull(EMpresas.cgc), "", EMpresas.cgc)

        page.AddCB_MM(12, New RepString(p2, EMpresas.Empresa))

        titulo = "Lista de Retiras - "

        If rdbEmAberto.Checked = True Then
            titulo = titulo & " Em aberto "
        Else
            titulo = titulo & " Baixados "
        End If

        ' "  /  /" is the text of an empty date mask, so the range is added only when both dates
        ' are filled.
        If txtDataInicial.Text <> "  /  /" And txtDataFinal.Text <> "  /  /" Then
            titulo = titulo & " - " & txtDataInicial.Text & " a " & txtDataFinal.Text
        End If

        page.AddCB_MM(18, New RepString(font7, titulo))
        page.AddLT_MM(5, 20, New RepLineMM(pen, 200, 0))
        page.AddLT_MM(30, 22, New RepString(font7, enderco))
        page.AddLT_MM(30, 26, New RepString(font7, "IE: " & ie))
        page.AddLT_MM(145, 22, New RepString(font7, "E-Mail: " & Email))
        page.AddLT_MM(145, 26, New RepString(font7, "CNPJ: " & cgc))
        page.AddLT_MM(192, 7, New RepString(p1, TimeOfDay))
        page.AddLT_MM(190, 4, New RepString(p1, Today))
        page.AddLT_MM(5, 30, New RepLineMM(pen, 200, 0))


        Dim CnpjCpf = String.Empty
        Dim Rg = String.Empty
        Dim Email1 = String.Empty
        Dim EnderecoCliente = String.Empty
        Dim Cep = String.Empty
        Dim Fone = String.Empty

        CnpjCpf = clientes.CgcCpf
        Rg = clientes.Rg_inscr
        Email1 = clientes.Email

        If endereço IsNot Nothing Then
            EnderecoCliente = endereço.Rua & ", " & endereço.Numero & " - " & endereço.Bairro & " - " & endereço.Cidade
            Cep = Trim(endereço.CEP)
        End If
        If telefone IsNot Nothing Then
            Fone = Trim(telefone.Telefone)
        End If


        page.AddLT_MM(22, 32, New RepString(p1, "CLIENTE:   " & clientes.RazaoSocial))
        page.AddLT_MM(22, 37, New RepString(p1, "CNPJ/CPF:   " & CnpjCpf))
        page.AddLT_MM(22, 42, New RepString(p1, "ENDEREÇO:   " & EnderecoCliente))
        page.AddLT_MM(22, 47, New RepString(p1, "E-MAIL:   " & Email1))
        page.AddLT_MM(155, 37, New RepString(p1, "I.E:   " & Rg))
        page.AddLT_MM(155, 42, New RepString(p1, "FONE:   " & Fone))
        page.AddLT_MM(155, 47, New RepString(p1, "CEP:   " & Cep))


        page.AddLT_MM(5, 51, New RepLineMM(pen, 200, 0))
        ' Column header text is spaced by hand to sit above the columns drawn at x 5 to 200 in the
        ' row loop.
        page.AddLT_MM(4, 54, New RepString(p3, " Pedido   Seu Pedido   Produto    Descrição                                                                                                              Qte             Data            Valor        SubTotal "))
        page.AddLT_MM(5, 57, New RepLineMM(pen, 200, 0))

        valor = 0
        Total = 0
        Qtetotal = 0
        For Each Linhas As DataGridViewRow In dgvRetira.Rows
            ' With linha reset to 62 by the previous report, rows start just below the header line
            ' at 57, each text drawn 2 mm above linha.
            If linha <= 291 Then
                Pedido = Linhas.Cells("pedido").Value
                If IsDBNull(Linhas.Cells("pedido").Value) = False Then
                    ' SeuPedido is read from the same pedido cell as Pedido and, when that cell is
                    ' DBNull, keeps its value from an earlier row.
                    SeuPedido = Linhas.Cells("pedido").Value.trim
                End If
                Produto1 = Linhas.Cells("produto").Value.trim
                Descrição = Linhas.Cells("descrição").Value.trim
                qte = Linhas.Cells("qte").Value
                Data = Linhas.Cells("data").Value

                ' A "DESCONTO" row prints unit minus discount and total minus discount, e.g. unit
                ' 50, total 50, discount 5 print 45 and 45.
                If Trim(Descrição) = "DESCONTO" Then
                    valor = Linhas.Cells("unitário").Value - Linhas.Cells("desconto").Value
                Else
                    valor = Linhas.Cells("unitário").Value
                End If

                page.AddLT_MM(5, linha - 2, New RepString(p1, Pedido))
                page.AddLT_MM(20, linha - 2, New RepString(p1, SeuPedido))
                page.AddLT_MM(35, linha - 2, New RepString(p1, Produto1))
                page.AddLT_MM(48, linha - 2, New RepString(p1, Descrição))

                page.AddRT_MM(150, linha - 2, New RepString(p1, qte))
                page.AddCB_MM(165, linha, New RepString(p1, Data))

                page.AddRT_MM(185, linha - 2, New RepString(p1, FormatNumber(valor, 2)))
                If Trim(Descrição) = "DESCONTO" Then
                    page.AddRT_MM(200, linha - 2, New RepString(p1, FormatNumber(Linhas.Cells("total").Value - Linhas.Cells("desconto").Value, 2)))
                Else
                    page.AddRT_MM(200, linha - 2, New RepString(p1, FormatNumber(Linhas.Cells("total").Value, 2)))
                End If
                ' linha advances 5 mm per printed row.
                ContadorProd += 1
                linha += 5
            End If

            ' Breaks only hit exact values, so the steps of 5 must land on them: from 62, 46 rows
            ' reach 292 and restart at 10, then 55 rows reach 285 and restart at 7, then 57 rows
            ' reach 292 again, alternating.
            If linha = 292 Then
                page.AddLT_MM(5, 289, New RepLineMM(pen, 200, 0))
                pLINHAS = pLINHAS + 1
                ' The footer for each full page is written at the break position, with the page
                ' number and the open or closed status.
                page.AddCB_MM(197, linha, New RepString(p1, "Página. " & pLINHAS))
                page.AddCB_MM(23, linha, New RepString(p1, IIf(rdbEmAberto.Checked, "Lista de Retiras em Aberto.", "Lista de Retiras Baixadas.")))
                ' Later rows go on a new page with no repeated header.
                page = New Page(report)
                linha = 10
            ElseIf linha = 285 Then
                page.AddLT_MM(5, 282, New RepLineMM(pen, 200, 0))
                pLINHAS = pLINHAS + 1
                page.AddCB_MM(197, linha, New RepString(p1, "Página. " & pLINHAS))
                page.AddCB_MM(23, linha, New RepString(p1, IIf(rdbEmAberto.Checked, "Lista de Retiras em Aberto. ", "Lista de Retiras Baixadas. ")))
                page = New Page(report)
                linha = 7
            End If

            If Trim(Descrição) = "DESCONTO" Then
                ' The discounted amount of a "DESCONTO" row is subtracted from the grand total,
                ' e.g. 45 from the case above, while its quantity is still added to Qtetotal.
                Total = Total - (Linhas.Cells("total").Value - Linhas.Cells("desconto").Value)
            Else
                Total = Total + Linhas.Cells("total").Value
            End If
            Qtetotal = Qtetotal + qte
        Next
        ' Totals are drawn right after the last row on the current page, with no check that they
        ' fit above the footer.
        page.AddLT_MM(5, linha - 1, New RepLineMM(pen, 200, 0))
        page.AddRC_MM(110, linha + 1, New RepString(p3, "Total: "))
        page.AddRC_MM(200, linha + 1, New RepString(p1, FormatNumber(Total, 2)))
        page.AddCB_MM(150, linha + 2, New RepString(p1, Qtetotal))

        ' The last page's footer uses the thicker 0.4 mm pen and fixed positions, unlike the
        ' breaks inside the loop.
        page.AddLT_MM(5, 290, New RepLineMM(p4, 200, 0))
        pLINHAS = pLINHAS + 1
        page.AddCB_MM(197, 293, New RepString(p1, "Página. " & pLINHAS))
        page.AddCB_MM(23, 293, New RepString(p1, IIf(rdbEmAberto.Checked, "Lista de Retiras em Aberto. ", "Lista de Retiras Baixadas. ")))

        ' Slashes and colons are removed from the time so it can be part of the file name, e.g.
        ' machine "PC1" at 14:05:09 gives Retira-PC1140509.pdf.
        caminho = App_Path() & "\tmp\Retira-" & Environment.MachineName & TimeOfDay.ToString.Replace("/", "").Replace(":", "") & ".pdf"

        Try
            ' If saving fails the method stops, so the file is not opened and the counters below
            ' are not reset.
            report.Save(caminho)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Exit Sub
        End Try

        Try
            ' Process.Start on a .pdf path opens it in the program the system associates with that
            ' file type.
            System.Diagnostics.Process.Start(caminho)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' These resets prepare linha and the other totals for the next report.
        linha = 62
        Cliente1 = ""
        TotalQte = 0
        TotalEmAberto = 0
    End Sub
    Private Sub txtCodCliente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodCliente.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' A zero result from the filter rejects the key, and setting Handled keeps it out of the
        ' text box.
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtPedidoInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPedidoInicial.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtPedidoFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPedidoFinal.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtNome_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNome.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' txtNome uses the Sonada filter in the same way, discarding the key when it returns 0.
        KeyAscii = Sonada(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
