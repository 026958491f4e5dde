' Lists, for a chosen date range, each active client's summed withdrawals not flagged 'P', then
' sends every selected client an HTML email or opens a WhatsApp link with a text summary. Button3
' fills the grid through CarregaDataGridview. Button1 walks the selected rows, builds the HTML
' body in the form-level corpo and hands it to enviar_email, which reads SMTP settings from the
' "Retira" ini section and updates the contador and Erros counters. Both send handlers load
' Empresas before building messages, because the signature and the email subject read it. The ws_
' fields are overwritten for every row.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Mail
Imports System.Net


Public Class FrmGerenciar
    ''' <summary>
    ''' Each BLL object runs the lookups, and the matching Model field holds the last record it
    ''' returned.
    ''' </summary>
    Public oClientes As New BLL.Clientes
    Public clientes As New Model.Clientes

    Public oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa

    Public oProduto As New BLL.Produtos
    Public produto As New Model.Produtos

    Public oRetira As New BLL.Retira
    ''' <summary>
    ''' Replaced for each client by ConsultarRetiraPorPeríodo; Nothing means the lookup found no
    ''' orders.
    ''' </summary>
    Public ListaRetiras As New List(Of Model.Retira)
    ''' <summary>
    ''' Rebuilt for each client from the products that were found; the send loops check only whether
    ''' it ended up empty.
    ''' </summary>
    Public ListaDePedidos As String
#Region "Daclaração das variaveis de trabalho"
    ''' <summary>
    ''' Per-row work fields shared by both send loops; ws_erro is also reset by enviar_email after
    ''' each attempt.
    ''' </summary>
    Public ws_cliente As String
    Public ws_email As String
    Public ws_nome As String
    Public ws_valor As Decimal
    Public ws_erro As Boolean
    Public ws_mensagem As String
    ''' <summary>
    ''' contador counts successful sends and Erros counts SMTP failures, both only inside
    ''' enviar_email; Selecionados counts selected rows visited.
    ''' </summary>
    Public contador As Integer
    Public Selecionados As Integer
    Public Erros As Integer
#End Region
    ''' <summary>
    ''' Message text for the current client, HTML in the email path and plain text in the WhatsApp
    ''' path; enviar_email reads it, so it must be complete before that call.
    ''' </summary>
    Public corpo As String

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Me.Cursor = Cursors.WaitCursor
        CarregaDataGridview()
        Me.Cursor = Cursors.Default
    End Sub

#Region "Carregar dados Retira"
    ''' <summary>
    ''' Rebuilds the grid from the database and totals the per-client values into Label2, warning
    ''' about malformed email addresses without removing those rows.
    ''' </summary>
    Private Sub CarregaDataGridview()
        ' A newly created connection is always Closed, so the branch below always opens it.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
        End If

        Dim Total As Decimal = 0
        DataGridView1.DataSource = Nothing

        ' Groups by client and sums qte*valor, returning the sum as text with two decimals; for
        ' example, items 2 x 3.50 and 1 x 4 give '11.00'. Dates are Access #yyyy/MM/dd# literals,
        ' and both ends are inclusive.
        Sql = " select cliente,razaosocial as nome ,email,format(sum(qte*valor),'0.00') as valor from retirada,clientes "
        Sql = Sql & " where flag<> 'P' and  data >=#" & Format(DataIni.Value, "yyyy/MM/dd") & "# and data <=#" & Format(DataFim.Value, "yyyy/MM/dd") & "# "
        ' The text cliente column is joined numerically to codigocliente through val(), and only
        ' clients with situação '1' are kept.
        Sql = Sql & " And val(cliente)=codigocliente and situação='1' "
        Sql = Sql & " group by cliente,razaosocial,email "

        da = New OleDbDataAdapter(Sql, Conexao)
        ds = New DataSet
        ' The Finally closes the connection even when Fill throws; the exception still propagates
        ' and the grid stays cleared.
        Try
            da.Fill(ds, "retirada")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        ' Column order follows the select list (cliente, nome, email, valor), which the fixed
        ' column indexes below depend on.
        DataGridView1.DataSource = ds.Tables("retirada")

        ' Changing RowTemplate height affects rows created from the template.
        Dim Rowsty As DataGridViewRow = DataGridView1.RowTemplate
        Rowsty.Height = 20
        Rowsty.MinimumHeight = 20

        DataGridView1.GridColor = Drawing.Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Drawing.Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Drawing.Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Drawing.Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(1).Width = 400
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(2).Width = 200
        DataGridView1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Adds every positive valor to Total; valor is text, so the comparison and the addition
        ' rely on late-bound conversion to a number.
        For Each Linha As DataGridViewRow In DataGridView1.Rows
            If DataGridView1.Rows(Linha.Index).Cells("valor").Value > 0 Then Total += Me.DataGridView1.Rows(Linha.Index).Cells("valor").Value
            ' Null or DBNull emails are skipped silently, and blank ones after trimming are
            ' skipped too; only non-blank addresses that fail ValidEMail produce a message, one
            ' box per row.
            If IsNothing(DataGridView1.Rows(Linha.Index).Cells("email").Value) OrElse IsDBNull(DataGridView1.Rows(Linha.Index).Cells("email").Value) Then
            Else
                If DataGridView1.Rows(Linha.Index).Cells("email").Value.trim <> "" Then
                    If Not ValidEMail(DataGridView1.Rows(Linha.Index).Cells("email").Value.trim) Then
                        MsgBox("Email inválido: " & DataGridView1.Rows(Linha.Index).Cells("email").Value & " Cliente: " & DataGridView1.Rows(Linha.Index).Cells("Nome").Value)
                    End If
                End If
            End If
        Next

        ' Shows the grand total of the listed rows with two decimals.
        Label2.Text = "Total R$ " & FormatNumber(Total, 2)

        MeuLog.log(Now & " - lista de retiras do período de: " & DataIni.Value & " a " & DataFim.Value & " total: " & Label2.Text, "logRetira.dat")
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
    End Sub
#End Region

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub CheckSelecionar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckSelecionar.CheckedChanged
        If CheckSelecionar.Checked Then
            ' With FullRowSelect, SelectAll marks every row, and the send loops act on exactly the
            ' Selected rows.
            DataGridView1.SelectAll()
        Else
            DataGridView1.ClearSelection()
        End If
    End Sub

#Region "Envio de email"
    ''' <summary>
    ''' Sends one HTML email per selected row that has an address, and skips the send for any row
    ''' whose orders, products or address fail validation.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The company record supplies the signature and, later, the email subject, so the whole
        ' run stops without it.
        Empresas = oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("empresa não encontrada.", vbCritical)
            Exit Sub
        End If

        ' Counters are reset on every click, so the final summary covers this run only.
        contador = 0
        Selecionados = 0
        Erros = 0
        If Me.DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Selecionar registros para envio.", vbInformation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Removes the previous run's email log before writing this run's header.
        If System.IO.File.Exists(App_Path() & "\" & "logemail.dat") Then
            System.IO.File.Delete(App_Path() & "\" & "logemail.dat")
        End If
        MeuLog.log(Now & " - Ocorrencias de email: ", App_Path() & "logemail.dat")

        ' Walks all rows in grid order and tests Selected on each, so messages go out in display
        ' order, not the order of selection.
        For Each row In Me.DataGridView1.Rows
            If row.Selected = True Then
                Selecionados += 1

                ' A Nothing name ends the whole loop, not just this row, so selected rows after it
                ' are not processed.
                If Me.DataGridView1.Rows(row.index).Cells("nome").Value Is Nothing Then
                    MeuLog.log(Now & " - encontrado fim de arquivo", "logRetira.dat")
                    Exit For
                End If
                ' ToString on a DBNull cell gives an empty string, which sends the row to the "no
                ' email" message below.
                ws_email = Me.DataGridView1.Rows(row.index).Cells("email").Value.ToString.Trim
                ws_erro = False
                If ws_email.Trim <> "" Then
                    ws_cliente = Me.DataGridView1.Rows(row.index).Cells("cliente").Value.ToString
                    ws_nome = Me.DataGridView1.Rows(row.index).Cells("nome").Value.ToString
                    ' The formatted text total is converted implicitly to Decimal here.
                    ws_valor = Me.DataGridView1.Rows(row.index).Cells("valor").Value.ToString
                    corpo = "<html>" & vbCrLf
                    corpo = corpo & "<head>" & vbCrLf
                    corpo = corpo & "</head>"
                    corpo = corpo & "<body topmargin=4 leftmargin=4>"
                    corpo = corpo & "<table border=4 cellpadding=4 cellspacing=0 width=700>"
                    ' The optional extra message, loaded at form load from the ini Mensagem1 key,
                    ' becomes the first row of the table.
                    If txtMensagemAdicional.Text.Trim <> "" Then
                        corpo = corpo & "<tr><td align=center colspan=2><font size=4><b>" & txtMensagemAdicional.Text.Trim & "</b></font></td></tr>"
                    End If
                    corpo = corpo & "<tr><td align=center colspan=2><font size=4><b>" & "Nome do Aluno: " & ws_nome & "</b></font></td></tr>"
                    corpo = corpo & "<tr><td align=center colspan=2><font size=4><b>" & "Pedidos realizados no período de: " & "</b></font></td></tr>"
                    corpo = corpo & "<tr><td align=center colspan=2><font size=4><b>" & Format(DataIni.Value, "dd/MM/yyyy") & " a " & Format(DataFim.Value, "dd/MM/yyyy") & "</b></font></td></tr>"
                    corpo = corpo & "<tr><td class=label>Data/Produto</td><td class=value><b>Valor</td></tr>"

                    ' Uses the same flag and date conditions as the grid query, so the listed
                    ' items belong to the same period as the grid total.
                    ListaRetiras = oRetira.ConsultarRetiraPorPeríodo(ws_cliente, " and flag <> 'P' and data >=#" & Format(DataIni.Value, "yyyy/MM/dd") & "# and data <=#" & Format(DataFim.Value, "yyyy/MM/dd") & "# ")
                    ' When there are no orders, the body is still finished below, but ws_erro
                    ' blocks the send.
                    If ListaRetiras Is Nothing Then
                        MsgBox("Pedidos do cliente: " & ws_nome & " não encontrados.", vbCritical)
                        MeuLog.log(Now & "Pedidos do cliente: " & ws_nome & " não encontrados.", "logRetira.dat")
                        Obs.Text = Obs.Text & Now & " Pedidos do cliente: " & ws_nome & " não encontrados." & vbCrLf
                        ws_erro = True
                    End If

                    If ws_erro = False Then
                        ListaDePedidos = ""
                        ' A missing product flags the error but the loop continues, so every
                        ' missing product is reported before the email is skipped.
                        For p = 0 To ListaRetiras.Count - 1
                            produto = oProduto.ConsultarProdutoPorCódigo(ListaRetiras(p).produto)
                            If produto Is Nothing Then
                                MsgBox("Produto: " & ListaRetiras(p).produto & " não encontrado.", vbCritical)
                                MeuLog.log(Now & " - produto não encontrado: " & ListaRetiras(p).produto, "logRetira.dat")
                                Obs.Text = Obs.Text & Now & " - produto não encontrado: " & ListaRetiras(p).produto & vbCrLf
                                ws_erro = True
                            Else
                                corpo = corpo & "<tr><td class=label>" & ListaRetiras(p).data & " - " & ListaRetiras(p).qte & " x " & produto.estoque_descrição & "</td><td class=value><b>" & FormatNumber(ListaRetiras(p).valor, 2) & "</td></tr>"
                                ListaDePedidos = ListaDePedidos & ListaRetiras(p).data & " - " & ListaRetiras(p).qte & " x " & produto.estoque_descrição & " R$ " & FormatNumber(ListaRetiras(p).valor, 2) & vbCrLf
                            End If
                        Next
                        ' Empty when no item resolved to a product; this also flags an error.
                        If ListaDePedidos.Trim = "" Then
                            MsgBox("itens do aluno: " & ws_nome & " não encontrados, verificar.", vbCritical)
                            MeuLog.log(Now & " - itens do aluno não encontrados: " & ws_nome, "logRetira.dat")
                            Obs.Text = Obs.Text & Now & " - itens do aluno não encontrados: " & ws_nome & vbCrLf
                            ws_erro = True
                        End If
                    End If
                    ' The total shown comes from the grid's summed value, not from adding up the
                    ' listed item lines.
                    corpo = corpo & "<tr><td class=label>Total R$</td><td class=value><b>" & String.Format("{0}", ws_valor) & "</b></td>"
                    corpo = corpo & "</table>"


                    corpo = corpo & "Atenciosamente<br>"
                    corpo = corpo & Empresas.Empresa & "<br>"
                    corpo = corpo & Empresas.Fone & "<br>"

                    corpo = corpo & "</body>"
                    corpo = corpo & "</html>"

                    ' Rechecks the address straight from the cell; an invalid address only sets
                    ' ws_erro, so that row counts in neither contador nor Erros.
                    If IsNothing(Me.DataGridView1.Rows(row.Index).Cells("email").Value) Then
                        ws_erro = True
                    Else
                        If Me.DataGridView1.Rows(row.Index).Cells("email").Value.trim <> "" Then
                            If Not ValidEMail(Me.DataGridView1.Rows(row.Index).Cells("email").Value.trim) Then
                                ws_erro = True
                            End If
                        End If
                    End If
                    If ws_erro = False Then
                        enviar_email(ws_nome, ws_valor, ws_email)
                    End If
                    ' Repaints during the long loop so the Obs log lines appear as each client is
                    ' processed.
                    Me.Refresh()
                Else
                    MsgBox("Cliente não possui e-mail cadastrado: " & Me.DataGridView1.Rows(row.index).Cells("nome").Value.ToString, vbCritical)
                End If
            End If
        Next

        Me.Cursor = Cursors.Default
        ' Selected minus sent minus errors equals the rows skipped by validation or lacking an
        ' email.
        MeuLog.log(Now & "Operação concluida," & vbCrLf & "Registros selecionados: " & Selecionados & vbCrLf & "Registros enviados " & contador & vbCrLf & "Registros com erros: " & Erros, App_Path() & "logemail.dat")
        MsgBox("Operação concluida, " & vbCrLf & "Registros selecionados:  " & Selecionados & vbCrLf & "Registros enviados " & contador & vbCrLf & "Registros com erros: " & Erros, vbInformation)

        ' Opens the log with whatever program the system associates with .dat files.
        If System.IO.File.Exists(App_Path() & "\" & "logemail.dat") Then
            Process.Start(App_Path() & "\" & "logemail.dat")
        End If
    End Sub

    ''' <summary>
    ''' Builds "id name" strings from columns 0 and 1 of the selected rows; column 0 must convert to
    ''' Integer. Returns Nothing, not an empty list, when nothing is selected.
    ''' </summary>
    Private Function GetSelectedRowCollection() As List(Of String)

        If Me.DataGridView1.SelectedRows.Count > 0 Then
            Dim SelectedRows As DataGridViewSelectedRowCollection = Me.DataGridView1.SelectedRows
            Dim ListOfSelectedRecords As New List(Of String)
            For RowCount As Integer = 0 To SelectedRows.Count - 1
                Dim id As Integer = SelectedRows.Item(RowCount).Cells(0).Value
                Dim name As String = SelectedRows.Item(RowCount).Cells(1).Value
                ListOfSelectedRecords.Add(id.ToString + " " + name)
            Next
            Return ListOfSelectedRecords
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Sends one message with the current corpo; a missing server or sender shows a message and
    ''' returns without changing counters or ws_erro.
    ''' </summary>
    Private Sub enviar_email(ByVal Nome As String, ByVal valor As Decimal, ByVal enderecoEmail As String)
        Dim smtpServer As String
        Dim SenderEmail As String

        Dim erro As Integer = 0
        smtpServer = Fu_le_Meuini("Retira", "smtp", 100)
        SenderEmail = Fu_le_Meuini("Retira", "email", 100)
        If smtpServer = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If SenderEmail = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        Dim eMail As New MailMessage()
        Dim cont As Integer = 0

        eMail.To.Add(enderecoEmail)
        ' The Copia key is read at 100 characters to test for a value and at 300 characters for
        ' the Bcc address itself.
        If Trim(Fu_le_Meuini("Retira", "Copia", 100)) <> "" Then
            eMail.Bcc.Add(New MailAddress(Fu_le_Meuini("Retira", "Copia", 300).Trim))
        End If

        eMail.From = New MailAddress(SenderEmail)
        eMail.IsBodyHtml = True
        ' The subject is the company name; Empresas must already be loaded by the caller.
        eMail.Subject = Empresas.Empresa
        ws_mensagem &= "Atenciosamente" & vbCrLf
        ws_mensagem &= Empresas.Empresa & vbCrLf
        ws_mensagem &= Empresas.Fone & vbCrLf
        ' Body holds the plain corpo, while the alternate view below carries the logo header
        ' followed by corpo.
        eMail.Body = corpo


        Try
        ' Created inside the Try, so a missing logo file is counted as a send error rather than
        ' crashing the loop.
        Dim img As New LinkedResource(App_Path() & "\logoEmpresa.jpg")
        img.ContentId = "Logo"

        Dim HTML As String
        ' cid:Logo resolves to the linked resource through its ContentId "Logo".
        HTML = "<html><body><table border=0><tr width=30%><td><img src=cid:Logo alt=nomeempresa /></td><td></td></tr></table><hr/></body></html>"
        Dim vistaAlternativa As AlternateView
        vistaAlternativa = AlternateView.CreateAlternateViewFromString(HTML & corpo, Nothing, "text/html")
        vistaAlternativa.LinkedResources.Add(img)
        eMail.AlternateViews.Add(vistaAlternativa)

            ' The Using block disposes the client after the send, whether or not it succeeds.
            Using mailClient As SmtpClient = New SmtpClient(smtpServer)
            ' Credentials always come from the ini first; an Autenticar value of "N" clears them,
            ' and any other value keeps them.
            mailClient.Credentials = New NetworkCredential(Fu_le_Meuini("Retira", "usuario", 100), Fu_le_Meuini("Retira", "senha", 100))
            If Fu_le_Meuini("Retira", "SSL", 3).Trim.ToUpper = "S" Then
                mailClient.EnableSsl = True
            Else
                mailClient.EnableSsl = False
            End If

            If Fu_le_Meuini("Retira", "Autenticar", 3).Trim.ToUpper = "S" Then
                mailClient.Host = smtpServer
            ElseIf Fu_le_Meuini("Retira", "Autenticar", 3).Trim.ToUpper = "N" Then
                mailClient.Credentials = Nothing
            End If

            ' Port is assigned from ini text by implicit conversion, so non-numeric text throws
            ' and is counted as an error; Val turns a non-numeric timeout into 0.
            mailClient.Port = Fu_le_Meuini("Retira", "porta", 100)
            mailClient.Timeout = Val(Fu_le_Meuini("Retira", "timeout", 100))
            ' Every send waits one second first, so a batch of N recipients takes at least N
            ' seconds.
            System.Threading.Thread.Sleep(1000)
            mailClient.Send(eMail)
            End Using

            ' Reached only when Send returns without throwing, so contador counts accepted
            ' messages.
            MeuLog.log(Now & " - email enviado para " & Nome & " valor " & valor, "logRetira.dat")
            Obs.Text = Obs.Text & Now & " - E-mail enviado para: " & Nome & vbCrLf
            contador += 1
            ws_erro = False
        Catch ex As Exception
            ' Err.Description reflects the caught exception; the same line goes to both log files.
            MeuLog.log(Now & " - erro enviando email para " & Nome & " valor " & valor & " " & Err.Description, "logRetira.dat")
            MeuLog.log(Now & " - erro enviando email para " & Nome & " valor " & valor & " " & Err.Description, "logEmail.dat")
            Obs.Text = Obs.Text & Now & " - Erro ao enviar e-mail para: " & Nome & vbCrLf
            ws_erro = True
            Erros += 1
        Finally
        End Try
        ' Disposing the message also releases the alternate view and the logo file stream.
        eMail.Dispose()
        eMail = Nothing

    End Sub


#End Region
    Private Sub FrmGerenciar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The WhatsApp button stays hidden unless the whatsApp key is "S"; the default extra
        ' message also comes from the ini.
        If Fu_le_Meuini("retira", "whatsApp", 3).Trim.ToUpper = "S" Then
            BtnWhatsApp.Visible = True
        End If
        txtMensagemAdicional.Text = Fu_le_Meuini("Retira", "Mensagem1", 300).Trim
    End Sub

    ''' <summary>
    ''' After one confirmation, opens a wa.me link with a plain-text summary for each selected row
    ''' that has an email address; the address serves only as a gate here.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles BtnWhatsApp.Click
        If MsgBox("Enviar mensagem para todos os clientes selecionados ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim mensagem As String
        Dim mensagem_final As String
        Dim servidor_host As String
        Dim mensagem_hora As String
        Dim mensagem_total As String
        Dim mensagem_assinatura As String
        Dim WsPedidos As String
        Dim tam As Integer
        tam = 86
        Dim tmp As String = Chr(43)

        ' Loaded here as well, because the signature reads the company name and phone.
        Empresas = oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("empresa não encontrada.", vbCritical)
            Exit Sub
        End If


        For Each Linha As DataGridViewRow In Me.DataGridView1.Rows
            If Linha.Selected = True Then
                ' Concatenating with "" turns a missing cell value into an empty string before
                ' Trim.
                ws_email = (Me.DataGridView1.Rows(Linha.index).Cells("email").Value & "").Trim
                ws_cliente = Me.DataGridView1.Rows(Linha.index).Cells("cliente").Value & ""
                ws_nome = Me.DataGridView1.Rows(Linha.index).Cells("nome").Value & ""
                ' The two-argument If falls back to 0 only when the cell value is Nothing.
                ws_valor = If(Me.DataGridView1.Rows(Linha.index).Cells("valor").Value, 0)
                ws_erro = False

                If ws_email.Trim <> "" Then
                    ' Text starts with the optional extra message, or empty, and the name, period
                    ' and total follow with space separators.
                    If txtMensagemAdicional.Text.Trim <> "" Then
                        corpo = txtMensagemAdicional.Text.Trim
                    Else
                        corpo = ""
                    End If

                    mensagem = "Nome do Aluno: " & ws_nome.Trim & "  "
                    corpo = corpo & mensagem

                    mensagem = "Pedidos realizados no período de: " & Format(DataIni.Value, "dd/MM/yyyy") & " a " & Format(DataFim.Value, "dd/MM/yyyy") & "   "
                    corpo = corpo & mensagem

                    ' The value uses the default Decimal text, not the two-decimal FormatNumber
                    ' used for items.
                    mensagem = " Valor R$ " & ws_valor & " - "
                    corpo = corpo & mensagem

                    ListaRetiras = oRetira.ConsultarRetiraPorPeríodo(ws_cliente, " and flag <> 'P' and data >=#" & Format(DataIni.Value, "yyyy/MM/dd") & "# and data <=#" & Format(DataFim.Value, "yyyy/MM/dd") & "# ")
                    If ListaRetiras Is Nothing Then
                        MsgBox("Pedidos do cliente: " & ws_nome & " não encontrados.", vbCritical)
                        MeuLog.log(Now & "Pedidos do cliente: " & ws_nome & " não encontrados.", "logRetira.dat")
                        Obs.Text = Obs.Text & Now & " Pedidos do cliente: " & ws_nome & " não encontrados." & vbCrLf
                        ws_erro = True
                    End If

                    If ws_erro = False Then
                        ListaDePedidos = ""
                        ' Item lines are joined without separators and used only to detect whether
                        ' any product resolved; their text is not added to corpo.
                        For p = 0 To ListaRetiras.Count - 1
                            produto = oProduto.ConsultarProdutoPorCódigo(ListaRetiras(p).produto)
                            If produto Is Nothing Then
                                MsgBox("Produto: " & ListaRetiras(p).produto & " não encontrado.", vbCritical)
                                MeuLog.log(Now & " - produto não encontrado: " & ListaRetiras(p).produto, "logRetira.dat")
                                Obs.Text = Obs.Text & Now & " - produto não encontrado: " & ListaRetiras(p).produto & vbCrLf
                                ws_erro = True
                            Else
                                ListaDePedidos = ListaDePedidos & ListaRetiras(p).data & " - " & ListaRetiras(p).qte & " x " & produto.estoque_descrição & " R$ " & FormatNumber(ListaRetiras(p).valor, 2)
                            End If
                        Next
                        If ListaDePedidos.Trim = "" Then
                            MsgBox("itens do aluno: " & ws_nome & " não encontrados, verificar.", vbCritical)
                            MeuLog.log(Now & " - itens do aluno não encontrados: " & ws_nome, "logRetira.dat")
                            Obs.Text = Obs.Text & Now & " - itens do aluno não encontrados: " & ws_nome & vbCrLf
                            ws_erro = True
                        End If
                    End If
                    mensagem_assinatura = "   Atenciosamente, " & Empresas.Empresa & " - Fone: " & Empresas.Fone
                    ' Pads the signature with '+' up to tam (86) characters; for example, a
                    ' 60-character signature gets 26 '+' appended. A signature already
                    ' longer than 86 gets no padding.
                    mensagem_assinatura &= Space(Math.Max(0, tam - mensagem_assinatura.Length)).Replace(" ", "+")
                    corpo = corpo & mensagem_assinatura
                    ' The phone argument is the literal in this call, not a value from the row,
                    ' and no counters change on this path.
                    If ws_erro = False Then
                        Enviar_mensagem(ws_nome, "5511900000000", corpo)
                    End If

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Opens the link with the system's default URL handler. EscapeDataString encodes '+' as %2B,
    ''' and the Replace restores it, so "a+b" reaches the URL as "a+b" while spaces stay %20.
    ''' </summary>
    Private Sub Enviar_mensagem(nome As String, Fone As String, mensagem As String)
        Process.Start("https://wa.me/" & Fone & "?text=" & Uri.EscapeDataString(mensagem).Replace("%2B", "+"))
    End Sub
End Class
