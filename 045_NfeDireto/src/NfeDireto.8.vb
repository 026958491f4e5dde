' Drives electronic-invoice (NFe) work on this form: voiding a range of invoice numbers, blanking
' the stored key data of one invoice, listing invoices in a filtered grid with each one's event
' history, and opening an invoice's PDF. The gateway is reached through files: a request line is
' written with MeuLog.log to PathEntNfe after LimparLog.logEvento is called on the reply path
' PathSaiNfe. The form then polls until a file exists at PathSaiNfe and reads it with LerLog.log
' or LerLinha.LerLinhalog. Form-level fields such as ws_nota, ws_chave, Xmotivo, ws_ok, mysql,
' cmd, da, ds and the connections are shared and reassigned by every handler. So ws_nota holds
' whatever the last filter, grid click or PDF request stored.
Imports System.Data.OleDb

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    Private Sub Inutilizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Inutilizar.Click

        ' Leading and trailing blanks do not count, so a justification of 14 characters plus
        ' spaces is still rejected.
        If Len(Trim(Justificativas.Text)) < 15 Then

            MsgBox("Favor Preencher Justificativa da Inutilização ( min. 15 caracteres).", MsgBoxStyle.OkOnly)
            Justificativas.Focus()
            Exit Sub

        End If

        ' Blank boxes are caught here before the numeric parse below, so the user gets the "fill
        ' in" message rather than the "numbers only" one.
        If Trim(NotaInicial.Text) = "" Or Trim(NotaFinal.Text) = "" Then
            MsgBox("Favor Preencher Nota Fiscal Inicial e Final.", MsgBoxStyle.Critical)
            NotaInicial.Focus()
            Exit Sub
        End If

        ' Text that is not a number stops the void here. A valid number is padded to 8 digits,
        ' e.g. 123 becomes 00000123.
        Dim numInicial As Integer
        Dim numFinal As Integer
        ' Or (not OrElse) evaluates both TryParse calls, so numFinal is filled even when the first
        ' parse succeeds.
        If Not Integer.TryParse(NotaInicial.Text, numInicial) Or Not Integer.TryParse(NotaFinal.Text, numFinal) Then
            MsgBox("Favor Preencher Nota Fiscal Inicial e Final com Números.", MsgBoxStyle.Critical)
            NotaInicial.Focus()
            Exit Sub
        End If
        ' Writing the padded value back into the boxes is what makes the request line and the
        ' occurrence row below use the 8-digit form.
        NotaInicial.Text = Format(numInicial, "00000000")
        NotaFinal.Text = Format(numFinal, "00000000")

        ' Consulta is False for this request and True for the PDF request in GeraPDF_Click.
        Consulta = False
        mensagem = ""
        ws_função = "Inutilização"
        LimparLog.logEvento(PathSaiNfe)

        ' The request carries the current year and the fixed values 55 and 001 alongside the
        ' company's cgc and the number range. Line breaks, tabs and commas in the justification
        ' become spaces, as commas separate the arguments.
        MeuLog.log("NFE.InutilizarNfe(" & Empresas.cgc & "," & Trim(Justificativas.Text.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Replace(",", " ")) & "," & Year(Today) & "," & "55,001" & "," & Trim(NotaInicial.Text) & "," & Trim(NotaFinal.Text) & ")", PathEntNfe)

        ' The form polls for the reply file once per second, asking every 30 seconds whether to
        ' keep waiting. The UI thread stays blocked until the gateway writes that file.
        System.Threading.Thread.Sleep(1000)
        Dim espera As Integer = 0
        ' Answering No leaves the handler with no reply read, no message about the result and no
        ' occurrence row written.
        While Dir(PathSaiNfe) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        End While

        System.Threading.Thread.Sleep(1000)

        ' ws_nota is not assigned anywhere in this handler, so the value passed here is the one
        ' left by the last filter, grid click or PDF request. ws_ok and Xmotivo are tested right
        ' after this call.
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok Then

            MsgBox(Xmotivo)

            Dim ocorr As New Model.OcorrenciasNfe
            Dim BLLOcorr As New BLL.OcorrenciasNfe
            Dim lstOcorr As New List(Of Model.OcorrenciasNfe)

            ' Occurrences are numbered per invoice and type: a null list gives 001, and two
            ' earlier INU rows give Count 2, so the next number is "003". An empty list also gives
            ' "001".
            lstOcorr = BLLOcorr.ConsultarOcorrenciaPorNotaEvento(ws_nota, "INU")
            If lstOcorr Is Nothing Then
                PróximoEvento = "001"
            Else
                PróximoEvento = Format(Integer.Parse(lstOcorr.Count + 1), "000")
            End If


            ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
            If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()

            Try

                ' OleDb parameters are positional, so the AddWithValue calls below must stay in
                ' the same order as the ? marks. Only the starting number of the range is stored
                ' as the invoice number, and the full range goes into the description text.
                mysql = " insert into ocorrencias(númerodanota,tipoevento,númeroevento,seqevento,DataOcorrencia,Ocorrencia,DataRegistro,CodigoEvento,Protocolo,Status,DescricaoEvento) values "
                mysql = mysql + "(?,'INU',?,?,"
                mysql = mysql + "?,' ',?,'INU',?,?,?)"
                cmd = New OleDbCommand(mysql, ConexaoNfe)
                cmd.Parameters.AddWithValue("?", Trim(NotaInicial.Text))
                ' The same counter is written twice with different widths: 3 becomes "003" for the
                ' event number and "03" for the sequence.
                cmd.Parameters.AddWithValue("?", Format(Integer.Parse(PróximoEvento), "000"))
                cmd.Parameters.AddWithValue("?", Format(Integer.Parse(PróximoEvento), "00"))
                ' Occurrence date and registration date both get today's date as text in the
                ' machine's short date format.
                cmd.Parameters.AddWithValue("?", CStr(Today))
                cmd.Parameters.AddWithValue("?", CStr(Today))
                ' A Nothing protocol or status is stored as an empty string.
                cmd.Parameters.AddWithValue("?", If(Protocolo, ""))
                cmd.Parameters.AddWithValue("?", If(Status, ""))
                cmd.Parameters.AddWithValue("?", Xmotivo + " " + "Notas: " + Trim(NotaInicial.Text) + " a " + Trim(NotaFinal.Text))
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ' A failed insert is only reported. The connection is still closed below, and the
                ' handler goes on to its final message.
                MsgBox("Erro Durante Gravação da Última Ocorrência: " + Err.Description)
            Finally

            End Try


            ConexaoNfe.Close()

        Else
            ' A rejected void writes no occurrence row.
            MsgBox("Erro: " + Xmotivo)
        End If

        Me.Cursor = Cursors.Default

        ' Both the success and failure paths end here. The justification and start number are
        ' cleared, but NotaFinal keeps its value.
        MsgBox("Operação Concluída.")


        Justificativas.Text = ""
        NotaInicial.Text = ""
        NotaInicial.Focus()
    End Sub


    Private Sub LimparChave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimparChave.Click

        If MsgBox("Atenção! Esta Operação Elimina os Dados(Chave, Protocolo) da Fatura, Confirma?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub


        ConexaoGarmevio = New OleDbConnection(connectionStringGarmevio)
        If ConexaoGarmevio.State = ConnectionState.Closed Then ConexaoGarmevio.Open()

        Try

            ' The fields are set to a single space, not NULL. So an invoice cleared here no longer
            ' matches the "Em Aberto" filter, which tests isnull(status).
            mysql = " update fatura set chave =' ',Recibo=' ',Motivo=' ',Protocolo=' ',Status=' ' where número = ?"
            cmd = New OleDbCommand(mysql, ConexaoGarmevio)
            ' The number is matched exactly as typed. It is only padded to 8 digits if the filter
            ' or the void has already reformatted the box.
            cmd.Parameters.AddWithValue("?", NotaInicial.Text)
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox("Erro Atualizando Informações em Fatura: " + Err.Description + vbCrLf)
        End Try
        ' The completion message appears even after the error message above.
        MsgBox("Operação Concluída.")
        ConexaoGarmevio.Close()


    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub



    Private Sub Filtrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filtrar.Click

        ' In Visual Basic, comparing a string with Nothing treats Nothing as "". So a box holding
        ' only spaces, e.g. "   ", is reset to "".
        If Trim(NotaInicial.Text) = Nothing Then NotaInicial.Text = ""
        If Trim(NotaFinal.Text) = Nothing Then NotaFinal.Text = ""

        If ComboTipoFiltro.Text = "NFe" Then

            ' Padding applies only when both values are above zero. For example, "45" becomes
            ' "00000045", so the text comparison on número in AplicarFiltro orders numbers of
            ' equal width correctly.
            If Val(NotaInicial.Text) > 0 And Val(NotaFinal.Text) > 0 Then
                ws_nota = Format(Integer.Parse(NotaInicial.Text), "00000000")
                NotaInicial.Text = Format(Integer.Parse(ws_nota), "00000000")
                ws_nota = Format(Integer.Parse(NotaFinal.Text), "00000000")
                NotaFinal.Text = Format(Integer.Parse(ws_nota), "00000000")

            End If

        Else

            ' For order numbers the text is left as typed, and AplicarFiltro converts it with Val
            ' instead.
            ws_nota = NotaInicial.Text
            NotaInicial.Text = ws_nota

            ws_nota = NotaFinal.Text
            NotaFinal.Text = ws_nota

        End If


        Obs.Text = ""

        AplicarFiltro()


    End Sub

    ''' <summary>
    ''' The query starts with "where 1=1" so each optional condition can be appended with a leading
    ''' "and". The parametros list collects values in the same order as the ? marks it adds, because
    ''' OleDb binds by position.
    ''' </summary>
    Public Sub AplicarFiltro()

        Me.Cursor = Cursors.WaitCursor

        Dim parametros As New List(Of Object)

        ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()

        mysql = " select Número,Emissão,NomeCliente,Estado as UF,format(TotalNota,'0.00') as [Total Nota],Chave,Recibo,Status,Motivo,Protocolo,"
        mysql = mysql + " Pedido,Vendedor,Tipo,Transportadora,QteVolume,EspécieVolume,NúmeroVolume,PesoBruto"
        mysql = mysql + " from fatura where 1=1 "

        If ComboTipoFiltro.Text = "NFe" Then

            ' The range filter applies only when both boxes are filled; one empty box means no
            ' range condition at all.
            If NotaInicial.TextLength > 0 And NotaFinal.TextLength > 0 Then
                mysql = mysql + " and número >= ? and número <= ? "
                parametros.Add(NotaInicial.Text)
                parametros.Add(NotaFinal.Text)
            End If

        Else

            If NotaInicial.TextLength > 0 And NotaFinal.TextLength > 0 Then
                mysql = mysql + " and pedido >= ? and pedido <= ?"
                ' Order numbers are compared as numbers: Val("0012") gives 12.
                parametros.Add(Val(NotaInicial.Text))
                parametros.Add(Val(NotaFinal.Text))
            End If

        End If

        ' Status is compared as text. With "Rejeitadas", '204' and '539' pass > '200', while '150'
        ' does not. "Todas", or any text not listed, adds no condition.
        If Trim(ComboFiltro.Text) <> "" Then

            Select Case ComboFiltro.Text

                Case "Autorizadas"

                    mysql = mysql + " and status = '100' "

                Case "Em Aberto"

                    mysql = mysql + " and isnull(status) and flag <> 'C'   "

                Case "Canceladas"
                    mysql = mysql + " and flag='C' "

                Case "Rejeitadas"
                    mysql = mysql + " and status > '200' "


                Case "Todas"


                    mysql = mysql + " "

            End Select

        End If

        mysql = mysql & " order by número desc, emissão desc"

        ' The connection opened above is used by Fill and is closed right after, before the grid
        ' is bound.
        da = New OleDbDataAdapter(mysql, ConexaoNfe)
        For Each valor In parametros
            da.SelectCommand.Parameters.AddWithValue("?", valor)
        Next
        ds = New DataSet()

        da.Fill(ds, "fatura")
        ConexaoNfe.Close()

        ' The grid layout below is set by column position, so reordering the select list moves
        ' widths and alignments onto other columns.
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
        ' Full-row selection is what lets DataGridView1_CellClick and GeraPDF_Click read
        ' SelectedRows.
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False


        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        DataGridView1.Columns(0).Width = 20
        DataGridView1.Columns(1).Width = 60
        DataGridView1.Columns(2).Width = 80
        DataGridView1.Columns(3).Width = 300
        DataGridView1.Columns(4).Width = 50
        DataGridView1.Columns(5).Width = 80
        DataGridView1.Columns(6).Width = 300
        DataGridView1.Columns(7).Width = 100
        DataGridView1.Columns(8).Width = 100
        DataGridView1.Columns(9).Width = 100
        DataGridView1.Columns(10).Width = 100
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(12).Width = 70
        DataGridView1.Columns(13).Width = 70
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(15).Width = 80
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(18).Width = 70

        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1.Focus()
        Me.Cursor = Cursors.Default
        Exit Sub


    End Sub



    Private Sub NotaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub NotaInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NotaInicial.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            ' Enter copies the start number into the end box, making a one-invoice range by
            ' default.
            NotaFinal.Text = NotaInicial.Text

            NotaFinal.Focus()

        Else

        End If
    End Sub

    Private Sub ComboFiltro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub NotaFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub NotaFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NotaFinal.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then

            ' Enter in the end box runs the same path as the Filtrar button, including the 8-digit
            ' padding.
            Filtrar.PerformClick()

        End If
    End Sub


    Private Sub Menu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If DataGridView1.SelectedRows.Count = 0 Then

            Exit Sub

        End If

        ' The number is read from the "número" column of the first selected row. It is also stored
        ' in ws_nota, which the void later passes to LerLog.log.
        ws_nota = Trim(DataGridView1.SelectedRows(0).Cells("número").Value.ToString)

        ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
        If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()

        Try

            ' Newest events come first, by descending contador.
            mysql = " select NúmerodaNota as Nota, TipoEvento as Tipo, SeqEvento as Seq,DataOcorrencia as Data,Ocorrencia,CodigoEvento as Evento, Protocolo,Status,DescricaoEvento  from Ocorrencias "
            mysql = mysql + " where númerodanota = ? order by contador desc "
            cmd = New OleDbCommand(mysql, ConexaoNfe)
            cmd.Parameters.AddWithValue("?", ws_nota)
            ' The reader only tests whether any occurrence exists. The grid is then filled by a
            ' separate adapter running the same query and parameter.
            MyDr = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDr.Read Then

                da = New OleDbDataAdapter(mysql, ConexaoNfe)
                da.SelectCommand.Parameters.AddWithValue("?", ws_nota)
                ds = New DataSet()

                da.Fill(ds, "ocorrencias")

                DataGridView2.DataSource = ds.Tables("ocorrencias")

                With DataGridView2.RowTemplate
                    .Height = 30
                    .MinimumHeight = 30
                End With

                DataGridView2.GridColor = Color.Red
                DataGridView2.CellBorderStyle = DataGridViewCellBorderStyle.None
                DataGridView2.BackgroundColor = Color.LightGray


                DataGridView2.DefaultCellStyle.SelectionBackColor = Color.Green
                DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Yellow
                DataGridView2.DefaultCellStyle.WrapMode = DataGridViewTriState.True
                DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView2.AllowUserToResizeColumns = False


                DataGridView2.RowsDefaultCellStyle.BackColor = Color.Bisque
                DataGridView2.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

                DataGridView2.Columns(0).Width = 60
                DataGridView2.Columns(1).Width = 50
                DataGridView2.Columns(2).Width = 50
                DataGridView2.Columns(3).Width = 70
                DataGridView2.Columns(4).Width = 300
                DataGridView2.Columns(5).Width = 50
                DataGridView2.Columns(6).Width = 100
                DataGridView2.Columns(7).Width = 50
                DataGridView2.Columns(8).Width = 300

            Else
                ' When the invoice has no occurrences, the grid's columns are removed.
                DataGridView2.Columns.Clear()
            End If


        Catch ex As Exception
            MsgBox("erro: " + Err.Description)
        Finally
            ' The reader and the connection are closed whether the query succeeds or fails.
            If MyDr IsNot Nothing Then MyDr.Close()
            ConexaoNfe.Close()
        End Try

    End Sub

    Private Sub GeraPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeraPDF.Click

        If DataGridView1.SelectedRows.Count = 0 Then

            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub

        End If

        ' Every row is visited, and each selected one gets its own request and wait, one after
        ' another. row is late-bound, so selected and index are resolved at run time.
        For Each row In DataGridView1.Rows

            If row.selected = True Then

                ws_nota = Trim(DataGridView1.Rows(row.index).Cells("número").Value.ToString)
                Me.Cursor = Cursors.WaitCursor

                ' A key must have at least 44 characters after trimming. A shorter key, e.g. 43
                ' characters, stops the whole loop, so later selected rows are not processed.
                If Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then

                    Me.Cursor = Cursors.Default
                    MsgBox("Chave Não Encontrada.")
                    Exit Sub

                End If

                ws_chave = Trim(DataGridView1.Rows(row.index).Cells("chave").Value.ToString)

                Consulta = True
                mensagem = ""
                LimparLog.logEvento(PathSaiNfe)
                ' The request names the key's XML file under PathResposta. The PDF opened
                ' afterwards is expected under PathPDF with the same key and a "-nfe.pdf" suffix.
                MeuLog.log("NFE.ImprimirDanfePdf(" + PathResposta + "\" + ws_chave + "-nfe.xml)", PathEntNfe)

                Dim espera As Integer = 0
                While Dir(PathSaiNfe) = ""
                    System.Threading.Thread.Sleep(1000)
                    espera += 1
                    ' Here, unlike the void, answering No also restores the cursor before leaving.
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End While
                System.Threading.Thread.Sleep(1000)

                LerLinha.LerLinhalog(PathSaiNfe)

                ' Process.Start opens the PDF with the application Windows associates with that
                ' file type.
                System.Diagnostics.Process.Start(PathPDF + "\" + ws_chave + "-nfe.pdf")

                Me.Cursor = Cursors.Default

            End If

        Next

        ' The message also appears when the loop handled the selected rows without an error.
        MsgBox("Operação Concluída.")

    End Sub


End Class
