' Windows form that prepares a service invoice, saves it, and then generates and signs its XML.
' The customer comes either from a typed code or from an order number: the order's rows load into
' dgvProdutos, column 5 is summed into the invoice value, and the customer code is taken from
' column 6. Customer lookups fill the shared Clientes and Enderecos objects, which
' Preenchendo_Dados_Cliente then reads. Sql, Cmd, Mydr and ConexaoNFSe are shared variables
' declared outside this class, and several handlers reuse them in turn. On load the next invoice
' number is computed, and every close clears the inputs.
Imports System.Data.OleDb

Public Class frmGeraNFSe

    Dim Busca_Cliente As New cBuscaCliente_controll
    ''' <summary>
    ''' Same controller type as Busca_Cliente, but this instance is only used for the address
    ''' lookup.
    ''' </summary>
    Dim Busca_EndCli As New cBuscaCliente_controll
    Dim GeraXMLRPS As New cGeraXML_EnvioLoteRPS
    Dim TrataNFSe As New cNFSe_controll
    Dim buscaPedido As New cBuscaPedido_controll
    Dim callDTPed As New cCarregaGridPedido

    Private Sub txtCodCliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodCliente.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCodCliente.Text = "" Then
                Exit Sub
            End If
            Busca_Cliente.Consulta_Cliente(txtCodCliente.Text)
            ' A CodigoCliente of 0 after Consulta_Cliente is taken as "not found".
            If Clientes.CodigoCliente = 0 Then
                MsgBox("Cliente Não Localizado.", vbCritical)
                txtNomeCliente.Text = ""
            Else
                ' The address is checked only after the customer is found; a CodCli of 0 means
                ' there is no address, and the name box is cleared.
                Busca_EndCli.Consulta_EndereCli(txtCodCliente.Text)
                If Enderecos.CodCli = 0 Then
                    MsgBox("Endereço do Cliente Não Localizado.", vbCritical)
                    txtNomeCliente.Text = ""
                    Exit Sub
                Else
                    Preenchendo_Dados_Cliente()
                    txtDescricaoNota.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Preenchendo_Dados_Cliente()
        txtNomeCliente.Text = Clientes.RazaoSocial
        txtCPFCNPJ.Text = Clientes.CgcCpf
    End Sub

    Private Sub cmdGravarNFSe_Click(sender As System.Object, e As System.EventArgs) Handles cmdGravarNFSe.Click

        If Trim(txtValorDeducoesNFSe.Text) = "" Then
            ' A blank deduction becomes 0, so later steps always get a number.
            txtValorDeducoesNFSe.Text = 0
        End If

        If txtDescricaoNota.Text.Trim = "" Then
            MsgBox("Informar Descrição da Nota.", vbCritical)
            Exit Sub
        End If

        If txtCodCliente.Text.Trim = "" Then
            MsgBox("Informar Código do Cliente.", vbCritical)
            Exit Sub
        End If

        ' Item lines from column index 1 are added to the description box itself. If saving fails
        ' the text typed before is put back.
        Dim DescricaoOriginal As String = txtDescricaoNota.Text
        txtDescricaoNota.Text = txtDescricaoNota.Text & vbCrLf

        ' Adds one line per grid row, taking the text from cell 1; with no rows only the blank
        ' line is added.
        For Each row As DataGridViewRow In dgvProdutos.Rows
            txtDescricaoNota.Text = txtDescricaoNota.Text & row.Cells(1).Value & vbCrLf
        Next

        Try
            ' The XML is generated and signed before the database insert, and the form closes only
            ' if both succeed. Any exception keeps the form open with the description restored.
            GeraXMLRPS.Processo_Gera_e_Assina_XML()
            TrataNFSe.InsereNFSeDB()
            Me.Close()
        Catch oleEx As OleDbException
            ' Database errors raised here are shown with their own message.
            txtDescricaoNota.Text = DescricaoOriginal
            MsgBox(oleEx.Message, vbExclamation, "Aviso")
        Catch exI As InvalidCastException
            txtDescricaoNota.Text = DescricaoOriginal
            MsgBox(exI.Message, vbExclamation, "Aviso")
        Catch ex As Exception
            txtDescricaoNota.Text = DescricaoOriginal
            MsgBox(ex.Message, vbExclamation, "Aviso")
        End Try
    End Sub

    Private Sub cboxCodServicos_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboxCodServicos.SelectedValueChanged
        ' The code, description and rate lists are matched by position, so all three must hold
        ' items in the same order.
        cboxDescicaoServicos.SelectedIndex = cboxCodServicos.SelectedIndex
        cboxAliquota.SelectedIndex = cboxCodServicos.SelectedIndex
    End Sub

    Private Sub cboxDescicaoServicos_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboxDescicaoServicos.SelectedValueChanged
        ' Mirror of the code-list handler, so picking either list selects the matching row in the
        ' other two.
        cboxCodServicos.SelectedIndex = cboxDescicaoServicos.SelectedIndex
        cboxAliquota.SelectedIndex = cboxDescicaoServicos.SelectedIndex
    End Sub

    Private Sub cmdChamaBuscaCliente_Click(sender As System.Object, e As System.EventArgs) Handles cmdChamaBuscaCliente.Click
        frmBusca_De_Clientes.ShowDialog()
        txtCodCliente.Select()
        ' SendKeys queues an Enter for the focused code box, so txtCodCliente_KeyDown runs the
        ' same lookup as typing a code.
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub cmdBuscaPed_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscaPed.Click
        frmProcuraPedidos.ShowDialog()
    End Sub

    Private Sub txtCodPedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodPedido.KeyDown
        If e.KeyCode = Keys.Enter Then
            callDTPed.ChamaDataGridPedido()
            ' Mono raises no RowsAdded when the grid is bound, so the total is summed here too.
            dgvProdutos_RowsAdded(dgvProdutos, Nothing)
            ' The customer code is read from cell 6 of the current row. Unlike the typed path, the
            ' lookup results here are not checked for zero before the name and CPF/CNPJ boxes are
            ' filled.
            txtCodCliente.Text = dgvProdutos.CurrentRow.Cells(6).Value
            Busca_Cliente.Consulta_Cliente(txtCodCliente.Text)
            Busca_EndCli.Consulta_EndereCli(txtCodCliente.Text)
            Preenchendo_Dados_Cliente()
        End If
    End Sub

    Private Sub dgvProdutos_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvProdutos.RowsAdded
        ' With no rows the previous value is left as it is. Example: rows with 10.5 and 20 in cell
        ' 5 sum to 30.5 and show as 30.50, with separators following the current culture.
        If dgvProdutos.RowCount > 0 Then
            Dim TotalProdutos As Double
            For Each row As DataGridViewRow In dgvProdutos.Rows
                TotalProdutos += row.Cells(5).Value
            Next

            txtValorNFSe.Text = Format(TotalProdutos, "##,##0.00")
        End If

    End Sub

    Private Sub frmGeraNFSe_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including after a successful save, so the clearing code is shared
        ' with the Clear button.
        LimpaFormularioNFSe()
    End Sub
    Private Sub LimpaFormularioNFSe()
        txtCodCliente.Text = vbNullString
        txtNomeCliente.Text = vbNullString
        txtCPFCNPJ.Text = vbNullString
        txtCodPedido.Text = vbNullString
        dgvProdutos.DataSource = Nothing
        cboxCodServicos.Text = vbNullString
        cboxDescicaoServicos.Text = vbNullString
        cboxAliquota.Text = vbNullString
        cboxTipoTributacao.Text = vbNullString
        cboxStatusNota.Text = vbNullString
        txtDescricaoNota.Text = vbNullString
        txtValorDeducoesNFSe.Text = vbNullString
        txtValorNFSe.Text = vbNullString
        txtCodCliente.Focus()
    End Sub

    Private Sub frmGeraNFSe_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Dim NumNota As Integer
        ' CarregaPosicaoNota fills PosicaoNota. The number shown from it is then replaced by the
        ' database maximum plus one.
        carregaBancosControll.CarregaPosicaoNota()
        txtNumNota.Text = PosicaoNota.NumNotaAtual
        txtNumSerie.Text = PosicaoNota.NumSerieAtual
        txtCodPedido.Select()

        Sql = "select max(numero_nota) as numero from nota_servico"

        If ConexaoNFSe.State = ConnectionState.Closed Then
            ConexaoNFSe.Open()
        End If

        Try
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            ' CloseConnection means closing the reader also closes ConexaoNFSe.
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Mydr.HasRows Then
                If Mydr.Read Then
                    If IsDBNull(Mydr("numero")) Then
                        ' An empty nota_servico table gives a NULL maximum, so the configured
                        ' current number is used as the base instead.
                        NumNota = txtNumNota.Text
                    Else
                        NumNota = Mydr("numero")
                    End If
                End If
            End If

            ' Pads to twelve digits; for example, a maximum of 41 shows as 000000000042.
            txtNumNota.Text = Format(NumNota + 1, "000000000000")

            If ConexaoNFSe.State = ConnectionState.Open Then
                ConexaoNFSe.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Default service code, description, rate, taxation type and status are read through
        ' Fu_le_Meuini from the NotaFiscalServico section.
        cboxCodServicos.Text = Fu_le_Meuini("NotaFiscalServico", "CodigoServico", 10)
        cboxDescicaoServicos.Text = Fu_le_Meuini("NotaFiscalServico", "DescricaoServico", 200)
        cboxAliquota.Text = Fu_le_Meuini("NotaFiscalServico", "AliquotaServico", 2)
        cboxTipoTributacao.Text = Fu_le_Meuini("NotaFiscalServico", "TributacaoServico", 100)
        cboxStatusNota.Text = Fu_le_Meuini("NotaFiscalServico", "StatusNotaServico", 50)
        txtCodCliente.Focus()
    End Sub

    Private Sub cmdLimpar_Click(sender As System.Object, e As System.EventArgs) Handles cmdLimpar.Click
        LimpaFormularioNFSe()
    End Sub

    Private Sub cmdCancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnUltimaNota_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUltimaNota.Click
        Dim NumNota As Integer
        Sql = "select max(numero_nota) as numero from nota_servico"

        If ConexaoNFSe.State = ConnectionState.Closed Then
            ConexaoNFSe.Open()
        End If
        Try
            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Same calculation as on load, but without the HasRows check, and the fallback reads
            ' PosicaoNota.NumNotaAtual directly.
            If Mydr.Read Then
                If IsDBNull(Mydr("numero")) Then
                    NumNota = PosicaoNota.NumNotaAtual
                Else
                    NumNota = Mydr("numero")
                End If
            End If
            ' Because of CloseConnection this also closes ConexaoNFSe, so the state check below
            ' normally finds it already closed.
            Mydr.Close()

            txtNumNota.Text = Format(NumNota + 1, "000000000000")

            If ConexaoNFSe.State = ConnectionState.Open Then
                ConexaoNFSe.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Label17_Click(sender As System.Object, e As System.EventArgs)
        frmCadastroCodServ.ShowDialog()
    End Sub

    Private Sub cboxDiscriminacaoServ_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboxDiscriminacaoServ.SelectedValueChanged
        ' Choosing a saved discrimination replaces the whole description text, including any item
        ' lines typed before.
        txtDescricaoNota.Text = cboxDiscriminacaoServ.SelectedItem
    End Sub

    Private Sub btnAdcDescricaoServ_Click(sender As System.Object, e As System.EventArgs) Handles btnAdcDescricaoServ.Click
        frmCadastroCodServ.ShowDialog()
    End Sub

    Private Sub btnAdcDiscriminacao_Click(sender As System.Object, e As System.EventArgs) Handles btnAdcDiscriminacao.Click
        Dim ChecaCod As String
        Sql = "Select * from Discriminacao"

        Try
            ' Flag for the scan below: it stays 0 unless a stored Discriminacao_Servico equals the
            ' current description exactly.
            ChecaCod = 0
            If ConexaoNFSe.State = ConnectionState.Closed Then
                ConexaoNFSe.Open()
            End If


            Cmd = New OleDbCommand(Sql, ConexaoNFSe)
            Mydr = Cmd.ExecuteReader
            ' Reads every stored row and stops at the first match, which shows a notice and skips
            ' the insert.
            While Mydr.Read
                If Mydr("Discriminacao_Servico") = txtDescricaoNota.Text Then
                    MsgBox("Discriminação de serviço ja existe", vbInformation, "Aviso")
                    ChecaCod = 1
                    Exit While
                End If

            End While
            If ChecaCod = 0 Then
                Sql = "Insert into Discriminacao(Discriminacao_Servico)"
                Sql = Sql + " Values(?)"
                ' The reader above and the previous connection are closed before the insert uses a
                ' new connection.
                Mydr.Close()
                ConexaoNFSe.Close()
                ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)
                If ConexaoNFSe.State = ConnectionState.Closed Then
                    ConexaoNFSe.Open()
                End If

                Cmd = New OleDbCommand(Sql, ConexaoNFSe)
                ' OleDb parameters are positional, so this value fills the single ? placeholder.
                Cmd.Parameters.AddWithValue("?", txtDescricaoNota.Text)
                Cmd.ExecuteNonQuery()
                MsgBox("Discriminação de serviço incluida", vbInformation, "Aviso")

                ' Reloads DiscriminacaoNota and rebuilds the list items, so the new entry can be
                ' picked at once.
                carregaBancosControll.CarregaDiscriminacaoNota()
                cboxDiscriminacaoServ.Items.Clear()
                For i As Integer = 0 To DiscriminacaoNota.Count - 1
                    cboxDiscriminacaoServ.Items.Add(DiscriminacaoNota(i).Discriminacao_Servico)
                Next
            End If
            If ConexaoNFSe.State = ConnectionState.Open Then

                ConexaoNFSe.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cboxDiscriminacaoServ_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboxDiscriminacaoServ.SelectedIndexChanged
        ' Returns focus to the description after a selection so it can be edited at once.
        txtDescricaoNota.Focus()
    End Sub

    Private Sub txtCodCliente_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCodCliente.TextChanged

    End Sub

    Private Sub txtCodPedido_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCodPedido.TextChanged

    End Sub
End Class
