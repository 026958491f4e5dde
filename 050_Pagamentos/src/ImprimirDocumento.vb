' Collects filters for a payment report, then previews and prints it. On load, the form sets
' default check boxes and report types. Each Enche method fills one combo box with distinct
' database values. All of them share the module-level Conexao, cmd, MySql2 and MyDR2 fields and
' overwrite them on every call. FornecedorImpressao puts a supplier's name in the disabled
' txtNome. btImprimir_Click validates the dates and options and resets shared report state. It
' then runs FuncaoTitulo and Contadores, and opens a print preview only when ContadorMax is not
' "0".
Imports System
Imports System.Drawing.Font
Imports System.Linq

Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

#Region "Módulo de ""Inicializações"""

    Private Sub ImprimirDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        CheckEmissaoPeriodo.Checked = True
        CheckTodos.Checked = True
        CheckEmissaoOrdem.Checked = True

        ' The list is cleared first so that a repeated load does not duplicate entries.
        ' btImprimir_Click compares the text "Fluxo Caixa" literally, so renaming this item also
        ' changes the preview title.
        cbTipoRelatorio.Items.Clear()
        cbTipoRelatorio.Items.Add("Completo")
        cbTipoRelatorio.Items.Add("Lista")
        cbTipoRelatorio.Items.Add("Simples")
        cbTipoRelatorio.Items.Add("Fluxo Caixa")
        cbTipoRelatorio.Items.Add("Planilha")
        cbTipoRelatorio.Text = "Completo"

        ' Disabled because its text comes only from the supplier lookup in FornecedorImpressao.
        txtNome.Enabled = False

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The blank first item lets the user choose no document type. The database rows follow in
    ''' alphabetical order.
    ''' </summary>
    Private Sub EncheTipoDoc()
        cbTipoDoc.Items.Clear()
        cbTipoDoc.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql2 = " select distinct Descrição from Documentos order by Descrição"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block still closes the connection when an exception left it open.
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first Read takes row one and the While loop takes the rest. An empty table
            ' leaves only the blank item.
            If MyDR2.Read Then
                cbTipoDoc.Items.Add(MyDR2("Descrição"))
                While MyDR2.Read
                    cbTipoDoc.Items.Add(MyDR2("Descrição"))
                End While
            End If
        Catch ex As Exception
            ' Inside a Catch block, Err.Description holds the message of the caught exception.
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    Private Sub EncheCCusto()
        cbCCusto.Items.Clear()
        cbCCusto.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' Brackets are required because the table name contains a space.
        MySql2 = " select distinct Descrição from [Centro de Custo] order by Descrição"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbCCusto.Items.Add(MyDR2("Descrição"))
                While MyDR2.Read
                    cbCCusto.Items.Add(MyDR2("Descrição"))
                End While
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    Private Sub EncheBanco()
        cbBanco.Items.Clear()
        cbBanco.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' Values come from the payment records themselves, not from a lookup table. Trim drops
        ' whitespace-only entries, and NULLs never satisfy the <> comparison.
        MySql2 = " select distinct Banco from Pagamento where trim(Banco) <> '' order by Banco"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbBanco.Items.Add(MyDR2("Banco"))
                While MyDR2.Read
                    cbBanco.Items.Add(MyDR2("Banco"))
                End While
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    Private Sub EncheAgencia()
        cbAgencia.Items.Clear()
        cbAgencia.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' Without Trim, an agency made only of spaces passes this filter. Banco and Conta apply
        ' Trim.
        MySql2 = " select distinct Agencia from Pagamento where Agencia <> '' order by Agencia"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbAgencia.Items.Add(MyDR2("Agencia"))
                While MyDR2.Read
                    cbAgencia.Items.Add(MyDR2("Agencia"))
                End While
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    Private Sub EncheConta()
        cbConta.Items.Clear()
        cbConta.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql2 = " select distinct Conta from Pagamento where trim(Conta) <> '' order by Conta"
        cmd = New OleDb.OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbConta.Items.Add(MyDR2("Conta"))
                While MyDR2.Read
                    cbConta.Items.Add(MyDR2("Conta"))
                End While
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Requires a non-blank txtCod. When it is blank, the user gets a message and no query runs.
    ''' </summary>
    Public Function FornecedorImpressao(ByVal CodigoForn As Integer) As Integer
        If Trim(txtCod.Text) = "" Then
            MsgBox("Preencha o Campo Código.", MsgBoxStyle.Information, "Garmevio")
            Exit Function
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' The Integer parameter is concatenated directly. For example, 15 gives "... where
        ' Forn_Codigo = 15;".
        MySql = "select Forn_Razao from Fornecedores where Forn_Codigo = " & CodigoForn & ";"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' A NULL company name must become an empty string, because assigning DBNull to
                ' Text would raise an error.
                If IsDBNull(MyDR("Forn_Razao")) Then
                    txtNome.Text = ""
                Else
                    txtNome.Text = MyDR("Forn_Razao")
                End If

                ' After a successful lookup, focus moves on to the next filter.
                cbTipoDoc.Focus()
            Else
                MsgBox("Fornecedor Não Localizado no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fornecedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

#End Region

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click

        'verificação 1
        If DateInicial.Value > DateFinal.Value Then
            ' DateTimePicker.Value includes the time of day, so the comparison also counts hours
            ' on the same date.
            MsgBox("Data Inicial Maior Que Data Final.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        'verificação 2
        If CheckPagamentoOrdem.Checked = True And CheckPagamentoPeriodo.Checked = False And CheckPagos.Checked = False And CheckEmAberto.Checked = False Then
            MsgBox("Para Proseguir, Selecione Periodo Por Pagamento ou Titulos Pagos.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' Shared report state is reset on every click, so totals and counters from an earlier
        ' print do not leak into the new one. Totals are kept as text, such as "0".
        OrdemRPT = ""
        PeriodoRPT = ""
        LinhaTitulo = ""
        DataComparação = Nothing
        DiaFornecedor = ""
        SomaValorTotal = "0"
        SomaValorDia = "0"
        ContadorMax = "0"

        'Ordem do Relatório 
        If CheckEmissaoPeriodo.Checked = True Then
            PeriodoRPT = "Emissao"
        ElseIf CheckPagamentoPeriodo.Checked = True Then
            PeriodoRPT = "Pagamento"
        ElseIf CheckVencimentoPeriodo.Checked = True Then
            PeriodoRPT = "Vencimento"
        End If

        ' Payment order takes precedence. The supplier option maps to the name "IDFornecedor".
        If CheckPagamentoOrdem.Checked = True Then
            OrdemRPT = "Pagamento"
        ElseIf CheckVencimentoOrdem.Checked = True Then
            OrdemRPT = "Vencimento"
        ElseIf CheckFornecedorOrdem.Checked = True Then
            OrdemRPT = "IDFornecedor"
        ElseIf CheckEmissaoOrdem.Checked = True Then
            OrdemRPT = "Emissao"
        End If

        ' Must run after PeriodoRPT and OrdemRPT are set. Contadores must run before the
        ' ContadorMax test, because that test reads its result.
        FuncaoTitulo()
        Contadores()

        If ContadorMax = "0" Then
            MsgBox("Não Existem Titulos Para o Periodo Solicitado." & Err.Description, MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' A new PrintDocument is created on each click, so the handlers added below never pile up
        ' on an old document.
        PrintDocument = New Printing.PrintDocument
        PrintDialog.Document = PrintDocument
        ' Cancelling the printer dialog skips the preview entirely.
        If PrintDialog.ShowDialog() = DialogResult.OK Then
            Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument
            AddHandler pd.PrintPage, New System.Drawing.Printing.PrintPageEventHandler(AddressOf pdRelatorios_PrintPage)
            AddHandler pd.BeginPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf Begin_Print)
            AddHandler pd.EndPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf End_Print)
            ' Showing the preview makes the document raise BeginPrint, PrintPage and EndPrint to
            ' render the pages. A Zoom of 1.0 is 100%.
            Dim ppd As New System.Windows.Forms.PrintPreviewDialog
            Try
                With ppd
                    .Document = pd
                    .WindowState = FormWindowState.Maximized
                    .PrintPreviewControl.Zoom = 1.0
                    ' This comparison must match the text added to cbTipoRelatorio in the Load
                    ' handler exactly.
                    If cbTipoRelatorio.Text = "Fluxo Caixa" Then
                        .Text = "Fluxo de Caixa"
                    Else
                        .Text = "Relação de Pagamentos"
                    End If
                    .ShowDialog()
                End With

            Catch ex As Exception
                ' Any preview error is shown in full, and the Finally block still disposes the
                ' dialog.
                MessageBox.Show((ex.ToString))
            Finally
                ppd.Dispose()
            End Try

        End If

    End Sub

End Class
