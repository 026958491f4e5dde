' Routes the form's Excel button to one report routine, chosen by the first two characters of the
' selected report entry. Companies whose name contains "GLASS" or "KV STUDIO" use a separate code
' table, so the same code can start different reports. Checkbox handlers enable or disable their
' matching combo boxes. Pressing Enter in the supplier code box looks the supplier up, and the
' status filter combo resolves status text to a code in the shared CodStatus field through a
' parameterized OleDb query.
Imports BarcodeLib
Imports System.ComponentModel
Imports System.Net.Mail
Imports Independentsoft.Office.Odf
Imports Microsoft.VisualBasic.ApplicationServices
Imports Independentsoft.Office
Imports System.Data.OleDb


Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

    'Exigido pelo Windows Form Designer

    Private Sub ButtonExcel_Click(sender As Object, e As EventArgs) Handles ButtonExcel.Click


        ' A SelectedIndex of -1 means no report is chosen; this exit happens before the button is
        ' disabled, so nothing has to be restored.
        If ComboRelatório.SelectedIndex = -1 Then
            MsgBox("Selecionar tipo de relatório.", vbCritical)
            Exit Sub
        End If

        Me.TítuloRelatório = ""
        ButtonExcel.Enabled = False
        ' ToUpper makes the match case-insensitive, so "Glass Ltda" becomes "GLASS LTDA" and takes
        ' this branch; Or evaluates both Contains calls.
        If Empresa.nome.ToUpper().Contains("GLASS") Or Empresa.nome.ToUpper().Contains("KV STUDIO") Then
            ' Mid takes characters 1 and 2, so an entry such as "09 - Vendas" gives "09"; text
            ' shorter than two characters matches no case and reaches Case Else.
            Select Case Mid(Me.ComboRelatório.Text, 1, 2)
                Case "01"
                    ListaFaturasEDI()
                Case "02"
                    ListaFaturasEDI_MAel()
                Case "06"
                    PosiçãoDeEstoque()
                Case "09"
                    MovimentodeVendas_Pedidos_ABC_Valor_Excel()
                Case "10"
                    MovimentodeVendas_Pedidos_ABC_Qtde_Excel()
                Case "11"
                    ListaFaturasExcel()
                Case "12"
                    PedidosStatus_XLS()
                Case "13"
                    ListapedidosdoPeriodoExcel()
                Case "14"
                    ResumoRecebimentosExcel_2()
                Case "15"
                    ResumoPagamentosExcel_2()


                ' Codes with no case in this table, such as "03" or "16", only show a message.
                Case Else
                    MsgBox("Opção inválida.", vbInformation)
            End Select
        Else
            ' Second code table: "01" here runs a stock report, while in the branch above it runs
            ' ListaFaturasEDI.
            Select Case Mid(Me.ComboRelatório.Text, 1, 2)
                Case "01"
                    PosiçãoEstoqueExcel()

                Case "02"
                    MovimentodeVendasExcel()

                Case "03"
                    MovimentodeVendasSintéticoExcel()
                Case "04"
                    MovimentodeVendasFiltroExcel()
                Case "05"
                    MsgBox("Não disponível.", vbInformation)
                    Me.ButtonExcel.Enabled = True
                    Exit Sub
                Case "06"
                    MovimentodeVendasLinhaSetorMarcaExcel()
                Case "07"
                    MovimentodeVendasLinhaSetorMarcaSintéticoExcel()
                Case "08"
                    TransferênciaEstoqueExcel()
                Case "09"
                    tabelaPreçosExcel()
                Case "10"
                    ComissãoVendasCaixaExcel()
                Case "11"
                    VendasPorClienteExcel()
                Case "12"
                    ListaItensNFEntradaExcel()

                Case "13"
                    CaixaResumoRecebimentosExcel()
                Case "14"
                    InventárioDeEstoqueExcel()
                Case "15"
                    VendasporprodutoExcel()

                Case "16"
                    ResumoRecebimentosExcel()
                Case "17"
                    ' Code 17 here and code 11 in the other table run the same routine; codes 27
                    ' and 13 also share ListapedidosdoPeriodoExcel.
                    ListaFaturasExcel()

                Case "18"

                    ' Code 18 hides the filter labels, boxes and buttons before the list runs, and
                    ' this handler does not make them visible again.
                    Label5.Visible = False
                    Label6.Visible = False
                    Label7.Visible = False
                    Label8.Visible = False
                    Label9.Visible = False

                    txtPedidoFinal.Visible = False
                    txtPedidoInicial.Visible = False
                    txtCodpro.Visible = False
                    txtCodcli.Visible = False
                    txtCodFor.Visible = False
                    Label4.Visible = False
                    ComboOrdenar.Visible = False
                    txtDescriçãoProduto.Visible = False
                    txtDescriçãoCliente.Visible = False
                    txtNomeFor.Visible = False
                    CheckSintético.Visible = False
                    GroupBox1.Visible = False
                    Button3.Visible = False
                    Button4.Visible = False
                    Button6.Visible = False
                    ListaSatExcel()

                Case "19"

                    ListaDespesasExcel()
                Case "22"


                    ' Code 22 needs a report type, so an empty ComboTipoRelatório returns focus to
                    ' it and re-enables the button before exiting.
                    If Me.ComboTipoRelatório.Text = "" Then
                        MsgBox("Selecionar tipo de relatório.", vbInformation)
                        Me.ComboTipoRelatório.Focus()
                        Me.ButtonExcel.Enabled = True
                        Exit Sub

                    Else
                        PagamentosAgrupandoFiliais_Excel()

                    End If

                Case "24"
                    ListaClientesExcel()

                Case "25"
                    PosiçãoEstoqueContábil_Emp()


                Case "26"
                    MovimentovendasPorVendedor()

                Case "27"
                    ListapedidosdoPeriodoExcel()

                ' Codes missing from this table, such as 20, 21 and 23, fall through to this
                ' message.
                Case Else
                    MsgBox("Opção inválida.", vbInformation)

            End Select
        End If
        Me.ButtonExcel.Enabled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCCusto.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The cost-centre combo can be used only while its checkbox is ticked; the two handlers below
    ''' apply the same rule to the expense and document combos.
    ''' </summary>
    Private Sub CheckCCusto_CheckedChanged(sender As Object, e As EventArgs) Handles CheckCCusto.CheckedChanged
        If Me.CheckCCusto.Checked = True Then
            Me.ComboCCusto.Enabled = True
        Else
            Me.ComboCCusto.Enabled = False
        End If
    End Sub

    Private Sub CheckDespesa_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDespesa.CheckedChanged
        If Me.CheckDespesa.Checked = True Then
            Me.ComboDespesa.Enabled = True
        Else
            Me.ComboDespesa.Enabled = False
        End If
    End Sub


    Private Sub CheckDocumentos_CheckedChanged(sender As Object, e As EventArgs) Handles CheckDocumentos.CheckedChanged
        If Me.CheckDocumentos.Checked = True Then
            Me.ComboDocumento.Enabled = True
        Else
            Me.ComboDocumento.Enabled = False
        End If
    End Sub

    Private Sub ComboTipoRelatório_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTipoRelatório.SelectedIndexChanged

    End Sub

    Private Sub txtCodFor_TextChanged(sender As Object, e As EventArgs) Handles txtCodFor.TextChanged

    End Sub

    Private Sub ComboOrdenar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboOrdenar.SelectedIndexChanged

    End Sub

    Private Sub txtCodcli_TextChanged(sender As Object, e As EventArgs) Handles txtCodcli.TextChanged

    End Sub

    Private Sub txtPedidoInicial_TextChanged(sender As Object, e As EventArgs) Handles txtPedidoInicial.TextChanged

    End Sub

    Private Sub txtCodFor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodFor.KeyPress

    End Sub

    ''' <summary>
    ''' Only the Enter key triggers the lookup, so typing alone does not query suppliers.
    ''' </summary>
    Private Sub txtCodFor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodFor.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' CDbl needs a numeric code, so empty or non-numeric text is reported and skipped.
            If Not IsNumeric(txtCodFor.Text.Trim()) Then
                MsgBox("Fornecedor não encontrado.", vbInformation)
                Exit Sub
            End If
            ' Overwrites the shared Fornecedor field with the lookup result.
            Fornecedor = OFornecedor.ConsultarFornecedorPorCódigo(CDbl(txtCodFor.Text.Trim()))
            ' If no supplier is found, txtNomeFor keeps whatever name it showed before.
            If Fornecedor Is Nothing Then
                MsgBox("Fornecedor não encontrado.", vbInformation)
            Else
                txtNomeFor.Text = Fornecedor.forn_razao
            End If
        End If
    End Sub

    Private Sub ComboFiltro1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFiltro1.SelectedIndexChanged

        ' A blank selection leaves CodStatus unchanged and opens no connection.
        If Me.ComboFiltro1.Text.Trim <> "" Then

            Conexao = New OleDbConnection(ConnectionString)
            mysql = " select * from statuspedido where status = ?"


            cmd = New OleDbCommand(mysql, Conexao)
            cmd.Parameters.AddWithValue("?", Me.ComboFiltro1.Text)

            Try
                cmd.Connection.Open()
                ' CloseConnection closes the connection together with the reader; the Finally
                ' block also closes it when the query throws.
                MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR2.Read = True Then

                    ' Only the first matching row is read, so if status texts repeat, the first
                    ' code returned wins.
                    CodStatus = MyDR2.Item("codigo")

                Else
                    MsgBox("Status não localizado", vbInformation)
                    ' When the status is not found, CodStatus is set to "99" instead of keeping
                    ' its earlier value.
                    CodStatus = "99"
                End If
                MyDR2.Close()


            Catch EX As Exception
                ' Inside the Catch, Err holds the caught exception, so Err.Description gives the
                ' same text as EX.Message.
                MsgBox("erro: " & Err.Description)
            Finally
                Conexao.Close()
            End Try

        End If


    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is Nothing when the designer created no components, and it is released
            ' only when disposing is True.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub


End Class
