''' <summary>
''' Lists NFS-e records in a grid, filtered by the date range, status, note number range and client
''' code chosen on the form, and totals their values. cmdOk_Click is the main refresh path: it calls
''' carregaDataGridNFSe, which asks the cNFSe_controll for rows using the WHERE fragment built by
''' filtroDgv, then sums the value column. The other buttons act on the selected grid rows through
''' that controller: transmit, cancel, delete, print to PDF, or open the e-mail form. Those actions
''' find the note number, client, service, status and document by fixed column positions, so they
''' depend on the query's column order.
''' </summary>
Public Class frmNFSe_Home
#Region "variaveis globais do form"
    Public numnota As String
    Dim controllClientes As New cBuscaCliente_controll
    Dim controllServico As New cServicos_controll
    Dim controllNFSe As New cNFSe_controll
#End Region
    Private Sub frmNFSe_Home_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Adds the last-modified timestamp of the file at the path built from App_Path() to the
        ' window title; FileDateTime throws if that file does not exist.
        Me.Text = Me.Text & "     " & FileDateTime(App_Path() + "\NFS-e.ex")
        'desabilita botões bug de colors
        StartForm.CarregandoObjetosForm()

        cmdConfig.BackColor = Color.SteelBlue
        cmdSair.BackColor = Color.SteelBlue

        ' Runs the same code as the OK button, so the grid opens already loaded with the current
        ' filter and the total label filled.
        cmdOk.PerformClick()

    End Sub

    Private Sub cmdNovaNFSe_Click(sender As System.Object, e As System.EventArgs) Handles cmdNovaNFSe.Click

        ' ShowDialog blocks until the generation form closes, so the reload after it picks up any
        ' note just created there.
        frmGeraNFSe.ShowDialog()
        carregaDataGridNFSe()

        'posiciona cursor no campo codigo
        frmGeraNFSe.txtCodCliente.Focus()

        'chama botão que filtra o datagridview
        cmdOk.PerformClick()

    End Sub

    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        ' Starts at zero, so an empty grid shows a total of 0.00.
        Dim total As Decimal

        'carrega datagridview
        carregaDataGridNFSe()

        'carrega valor total da nota
        For Each dr As DataGridViewRow In Me.dgvNFSe.Rows
            ' Adds column 4 of every bound row, relying on implicit conversion of the cell value
            ' to Decimal. Rows of 100.50 and 49.50 give 150.00, which FormatNumber shows with two
            ' decimals and the current culture's separators.
            total += dr.Cells(4).Value
        Next
        Me.lblValorTotal.Text = FormatNumber(total, 2)

    End Sub

    ''' <summary>
    ''' Rebinds the grid to the controller's result for the current filter and then styles columns
    ''' by index 0 to 13. The query must return at least 14 columns in this order, because the
    ''' handlers below read cells 0, 1, 4, 6, 7, 11 and 12 by position.
    ''' </summary>
    Friend Sub carregaDataGridNFSe()
        Try

            'cria uma variável para controlar o objeto
            Dim controllNFSe As New cNFSe_controll

            'define o formato do datagridview
            With Me.dgvNFSe

                'recebe select da controller para popular o datagridview, passando query 
                .DataSource = controllNFSe.ConsultaDgvCliente(filtroDgv)

                '#######################################################################################################
                'Personalização
                '#######################################################################################################
                .GridColor = Color.Red
                .CellBorderStyle = DataGridViewCellBorderStyle.None
                .BackgroundColor = Color.LightGray
                .DefaultCellStyle.SelectionBackColor = Color.Green
                .DefaultCellStyle.SelectionForeColor = Color.Yellow
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .AllowUserToResizeColumns = False
                .RowsDefaultCellStyle.BackColor = Color.Bisque
                .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
                '################################################################################################

                'Define o tamanho de cada coluna, e alinhamento
                '################################################################################################
                .Columns(0).Width = 60
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(1).Width = 60
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(2).Width = 100
                .Columns(3).Width = 80

                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(4).Width = 100
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(5).Width = 80
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(6).Width = 80
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(7).Width = 90
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                ' Columns 8 to 12 stay in the row data while hidden, so dgvNFSe_CellClick can
                ' still read the document number from column 11 and the description from column
                ' 12.
                .Columns(8).Visible = False
                .Columns(9).Visible = False
                .Columns(10).Visible = False
                .Columns(11).Visible = False
                .Columns(12).Visible = False

                .Columns(13).Width = 300

            End With

        Catch ex As OleDb.OleDbException

            MsgBox("Nenhuma NFS-e encontrada", MsgBoxStyle.Information, "Aviso")

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, "Aviso")

        End Try
    End Sub
    
    ''' <summary>
    ''' Builds the WHERE fragment passed to ConsultaDgvCliente. Dates are written month first
    ''' between # signs, the date literal form of Access SQL, and each later condition is appended
    ''' with " and", so it joins onto the date clause.
    ''' </summary>
    Private Function filtroDgv() As String
        'cria uma variável para controlar o objeto
        Dim str As String = String.Empty

        ' With the "all notes of the client" box unchecked, the date range applies together with
        ' the status chosen by the radio buttons.
        If (Me.cBoxTodasNotasCli.Checked = False) Then

            If (Me.rbGeradas.Checked = True) Then

                str &= " where DataCriacao >= #" & Format(Me.dtInicial.Value, "MM-dd-yyyy") & "# and DataCriacao <= #" & Format(Me.dtFinal.Value, "MM-dd-yyyy") & "# and statusnotaWs='Gerada' "

            ElseIf (Me.rbTransmitidas.Checked = True) Then

                str &= " where DataCriacao >= #" & Format(Me.dtInicial.Value, "MM-dd-yyyy") & "# and DataCriacao <= #" & Format(Me.dtFinal.Value, "MM-dd-yyyy") & "#  and statusnotaWs='Transmitida' "

            ElseIf (Me.rbCanceladas.Checked = True) Then

                ' Cancelled notes are filtered by their cancellation date instead of their
                ' creation date.
                str &= " where DataCancelamento >= #" & Format(Me.dtInicial.Value, "MM-dd-yyyy") & "# and DataCancelamento <= #" & Format(Me.dtFinal.Value, "MM-dd-yyyy") & "# and statusnotaWs='Cancelada' "

            ElseIf (Me.rbTodas.Checked = True) Then

                ' The "all" option keeps the date range but adds no status condition.
                str &= " where DataCriacao >= #" & Format(Me.dtInicial.Value, "MM-dd-yyyy") & "# and DataCriacao <= #" & Format(Me.dtFinal.Value, "MM-dd-yyyy") & "# "
            End If

            'filto numero da nota
            If Me.txtNotaInicial.Text.Trim <> String.Empty And Me.txtNotaFinal.Text.Trim <> String.Empty Then

                'se as duas notas estiverem preenchidas, então faz filtro entre notas
                str &= " and Numero_Nota >= " & Val(Me.txtNotaInicial.Text) & " and Numero_Nota <= " & Val(Me.txtNotaFinal.Text)

            ElseIf Me.txtNotaInicial.Text <> String.Empty And Me.txtNotaFinal.Text = String.Empty Then

                'se a nota inicial estiver preenchida porem não a final, então faz filtro a partir da nota inicial
                str &= " and Numero_Nota >= " & Val(Me.txtNotaInicial.Text)

            ElseIf Me.txtNotaInicial.Text = String.Empty And Me.txtNotaFinal.Text <> String.Empty Then

                'se a nota final estiver preenchida porem não a inicial, então faz filtro até a nota final
                str &= " and Numero_Nota <= " & Val(Me.txtNotaFinal.Text)

            End If

            'filtra por cliente
            If Me.txtCodCliente.Text <> String.Empty Then

                ' Doubling single quotes keeps a quote typed in the client code inside the SQL
                ' string literal.
                str &= " and CodigoCliente='" & Replace(Me.txtCodCliente.Text, "'", "''") & "'"

            End If

        Else

            ' With the box checked, the dates, status and note numbers are ignored; if the client
            ' code is also empty, the method returns an empty string, so no WHERE fragment is
            ' passed.
            If Me.txtCodCliente.Text <> String.Empty Then

                str = "where CodigoCliente='" & Replace(Me.txtCodCliente.Text, "'", "''") & "'"

            End If
        End If

        Return str
    End Function


    ''' <summary>
    ''' Fills the detail fields for the clicked row. It looks up the client from cell 1 and the
    ''' service from cell 6, and stops with a message if either lookup returns Nothing.
    ''' </summary>
    Private Sub dgvNFSe_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNFSe.CellClick
        Dim busca As cCliente_Variaveis
        Dim codcliente As String
        Dim codservico As Integer
        Dim buscaServico As cServicos_Variaveis

        ' An empty grid leaves the detail fields unchanged.
        If dgvNFSe.RowCount = 0 Then

        Else

            codcliente = dgvNFSe.CurrentRow.Cells(1).Value

            busca = controllClientes.Consulta_Cliente(codcliente)

            If busca Is Nothing Then
                MsgBox("Cliente Não Localizado.", MsgBoxStyle.Critical)
                Return
            Else

                ' The service code cell is converted implicitly to Integer before the lookup.
                codservico = dgvNFSe.CurrentRow.Cells(6).Value

                buscaServico = controllServico.BuscaServicos(codservico)

                If buscaServico Is Nothing Then
                    MsgBox("Serviço Não Localizado: " & codservico, MsgBoxStyle.Critical)
                    Return
                Else

                    Me.txtTomador.Text = busca.RazaoSocial
                    ' A missing e-mail or one made of a single space counts as no e-mail, and the
                    ' field is cleared.
                    If busca.Email = Nothing Or busca.Email = " " Then
                        MsgBox("Cliente não possui e-mail cadastrado", vbInformation, "Aviso")
                        Me.txtEmail.Clear()
                    Else
                        Me.txtEmail.Text = busca.Email
                    End If
                    'Mascara cpf/cnpj, de acordo com o tipo de documento
                    'é cnpj
                    If Len(dgvNFSe.CurrentRow.Cells(11).Value) > 11 Then

                        Me.txtCnpjTomador.Text = Convert.ToUInt64(dgvNFSe.CurrentRow.Cells(11).Value).ToString("00\.000\.000\/0000\-00")
                    Else

                        'é cpf
                        Me.txtCnpjTomador.Text = Convert.ToUInt64(dgvNFSe.CurrentRow.Cells(11).Value).ToString("00\.000\.000\-00")
                    End If

                    Me.txtServico.Text = buscaServico.Descricao_Servico

                    Me.rtxtDescricaoServico.Text = dgvNFSe.CurrentRow.Cells(12).Value

                End If
            End If
        End If

    End Sub

    Private Sub cmdTransmiteNFSe_Click(sender As Object, e As EventArgs) Handles cmdTransmiteNFSe.Click
        Try
            ' With no current row, CurrentRow is Nothing and reading its cells raises
            ' NullReferenceException, which the first Catch turns into the "no note selected"
            ' message.
            controllNFSe.enviaNFSe(Me.dgvNFSe.CurrentRow.Cells(0).Value)

            ' Reloads so the grid shows the status after sending; the total label is not
            ' recalculated here.
            carregaDataGridNFSe()

        Catch ex As NullReferenceException
            MsgBox("Nenhuma nota selecionada para transmissão", vbExclamation, "Aviso")
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub

    Private Sub cmdCancelamento_Click(sender As Object, e As EventArgs) Handles cmdCancelamento.Click
        Dim dr As DataGridViewRow

        ' Only an explicit No stops the operation.
        If MsgBox("Confirma Cancelamento da NFe Selecionada ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return
        End If

        For Each dr In Me.dgvNFSe.SelectedRows

            ' Column 7 holds the status text; only rows whose status is "Transmitida" reach the
            ' controller's cancel call.
            If dr.Cells(7).Value <> "Transmitida" Then
                MsgBox("Nota: " & dr.Cells(0).Value & ", já não transmitida! Não pode ser Cancelada.", vbInformation, "Aviso")
            Else
                controllNFSe.cancelaNFSe(Me.dgvNFSe.CurrentRow.Cells(0).Value)

                carregaDataGridNFSe()
            End If

        Next

    End Sub

    Private Sub cmdExcluirNFSe_Click(sender As Object, e As EventArgs) Handles cmdExcluirNFSe.Click
        Dim dr As DataGridViewRow
        Dim lstNFSe As List(Of String)

        If MsgBox("Confirma Exclusão da NFe Selecionada ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return
        End If

        ' Collects the note numbers of all selected rows before any deletion runs.
        lstNFSe = New List(Of String)

        'cria uma lista com todas as linhas selecionadas no datagrid
        For Each dr In Me.dgvNFSe.SelectedRows
            lstNFSe.Add(dr.Cells(0).Value)
        Next

        For Each dr In Me.dgvNFSe.SelectedRows
            ' Rows already transmitted are skipped with a message instead of being deleted.
            If dr.Cells(7).Value = "Transmitida" Then
                MsgBox("Nota: " & dr.Cells(0).Value & ", já transmitida! Não pode ser excluida", vbInformation, "Aviso")
            Else
                controllNFSe.ExcluiNFSe(lstNFSe)

                carregaDataGridNFSe()

            End If
        Next

        'dispara botão ok, limpa filtros
        cmdOk.PerformClick()

    End Sub

    Private Sub cmdConfig_Click(sender As Object, e As EventArgs) Handles cmdConfig.Click
        frmConfiguracoes.ShowDialog()
    End Sub

    Private Sub cmdGeraPDF_Click(sender As Object, e As EventArgs) Handles cmdGeraPDF.Click
        Try

            controllNFSe.impNFSe(Me.dgvNFSe.CurrentRow.Cells(0).Value)

        Catch ex As NullReferenceException
            MsgBox("Nenhuma nota selecionada para gerar pdf", vbExclamation, "Aviso")
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnEnviarEmail_Click(sender As Object, e As EventArgs) Handles btnEnviarEmail.Click
        'variaveis do remetente
        Dim dbEmpresa As New cCarregaBancos_controll
        Dim Empresa As New cEmpresa_Variaveis
        ' Company data loaded here supplies the sender name placed in the e-mail form.
        Empresa = dbEmpresa.CarregaDBEmpresa()

        ' An address is required; one made only of spaces is treated as empty.
        If Trim(Me.txtEmail.Text) = "" Then

            MsgBox("Favor Informar e-mail.", MsgBoxStyle.Critical)
            Exit Sub

        End If

        If dgvNFSe.RowCount = 0 Then

            MsgBox("Nenhuma nfs-e carregada", MsgBoxStyle.Critical)
            Exit Sub

        End If
        'gera pdf para enviar por e-mail
        vEmail = 1
        ' The PDF is generated from the current row before the e-mail form opens for each selected
        ' row.
        controllNFSe.impNFSe(Me.dgvNFSe.CurrentRow.Cells(0).Value)

        Dim dr As DataGridViewRow
        'se a NFS-e estiver transmitida envia email
        For Each dr In Me.dgvNFSe.SelectedRows
            ' Here the status is read by column name, so the query must return a column called
            ' "Status Atual".
            If dr.Cells("Status Atual").Value = "Transmitida" Then
                ' Each transmitted selected row fills the e-mail form with its note number, the
                ' typed address and the company name, then opens that form modally, one after
                ' another.
                EnvioEmail.TxtNúmeroOrçamento.Text = dr.Cells(0).Value
                'carrega variaves e-mail
                EnvioEmail.txtemail.Text = txtEmail.Text
                EnvioEmail.TxtContato.Text = Empresa.Empresa
                EnvioEmail.ShowDialog()
            Else
                MsgBox("Atenção! NFS-e Não Autorizada, e-mail não enviado.", MsgBoxStyle.Critical)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Clears the note number and client filters without reloading the grid; the user must press OK
    ''' to apply.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        txtCodCliente.Clear()
        txtNotaFinal.Clear()
        txtNotaInicial.Clear()
        txtNotaInicial.Focus()
    End Sub

    Private Sub txtNotaInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNotaInicial.KeyPress
        ' Enter moves focus only when the text is numeric. An empty field is not numeric, so
        ' pressing Enter on it shows the message and keeps focus there.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            If IsNumeric(Me.txtNotaInicial.Text) Then
                Me.txtNotaFinal.Focus()
            Else
                MsgBox("Campo Invalido, digite apenas numeros!", vbInformation, "Garmevio")
                Me.txtNotaInicial.Clear()
                Me.txtNotaInicial.Focus()
            End If
        End If
    End Sub
    Private Sub txtNotaFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNotaFinal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            If IsNumeric(Me.txtNotaFinal.Text) Then
                Me.cmdOk.Focus()
            Else
                MsgBox("Campo Invalido, digite apenas numeros!", vbInformation, "Garmevio")
                Me.txtNotaFinal.Clear()
                Me.txtNotaFinal.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same Enter check as the note fields, moving focus to the OK button after a numeric client
    ''' code.
    ''' </summary>
    Private Sub txtCodCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodCliente.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            If IsNumeric(Me.txtCodCliente.Text) Then
                Me.cmdOk.Focus()
            Else
                MsgBox("Campo Invalido, digite apenas numeros!", vbInformation, "Garmevio")
                Me.txtCodCliente.Clear()
                Me.txtCodCliente.Focus()
            End If
        End If
    End Sub

    Private Sub cmdSair_Click(sender As Object, e As EventArgs) Handles cmdSair.Click
        Me.Close()
    End Sub

    Private Sub dgvNFSe_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNFSe.CellContentClick

    End Sub
End Class
