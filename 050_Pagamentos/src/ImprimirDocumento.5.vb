' Builds the filter captions and the filter text for a payables-title report, and handles the
' keyboard, clear and exit actions of the print form. FuncaoTitulo reads the filter controls. For
' the document type and cost center it calls the lookup routines, which turn a combo description
' into a code through a short OleDb query. The lookup routines exchange values through class-level
' fields such as TipoDocumentoRPT, CCustoRPT and FornecedorRPT rather than through parameters and
' return values. Each lookup opens its own ConexaoRPT and closes it in Finally. End_Print
' separately closes the MyDR reader and the Conexao connection used by the printing code.
Imports System.drawing.Printing
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has the signature of a PrintEventArgs handler. MyDR and Conexao must already be assigned
    ''' when it runs, because it closes both without checking them. It then puts back the default
    ''' cursor.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Turns the description picked in cbTipoDoc into its Documento code in TipoDocumentoRPT. The
    ''' field is cleared first, so a missing row, a null column or a failed query all leave it
    ''' empty.
    ''' </summary>
    Private Sub VerificaDescricaoTipoDocumento()
        TipoDocumentoRPT = ""
        ' Uses a new connection held in ConexaoRPT, so this lookup never opens or closes the
        ' Conexao connection that End_Print closes.
        ConexaoRPT = New OleDb.OleDbConnection(ConnectionString)

        ' OleDb binds "?" placeholders by position, so the name given to AddWithValue does not
        ' matter; only the order of the calls does.
        MySql2 = "select Documento from Documentos where Descrição = ?"

        cmd2 = New OleDb.OleDbCommand(MySql2, ConexaoRPT)
        cmd2.Parameters.AddWithValue("?", cbTipoDoc.Text)

        Try
            cmd2.Connection.Open()

            ' CloseConnection ties the connection to the reader. Because MyDR2 is not closed here,
            ' the Finally block closes the connection explicitly instead.
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is read. If several rows share a description, the first
            ' one returned sets the code.
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Documento")) = True Then
                    TipoDocumentoRPT = ""
                Else
                    TipoDocumentoRPT = MyDR2("Documento")
                End If

            End If

        Catch ex As Exception
            ' Err.Description holds the message of the caught exception. The target field keeps
            ' the empty value it was given at the start.
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' The State test skips Close when Open itself threw and the connection never opened.
            If ConexaoRPT.State = ConnectionState.Open Then ConexaoRPT.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Works like the document-type lookup but for cost centers: it maps the cbCCusto description
    ''' to its Código in CCustoRPT and clears the field first.
    ''' </summary>
    Private Sub VerificaDescricaoCCusto()
        CCustoRPT = ""
        ConexaoRPT = New OleDb.OleDbConnection(ConnectionString)

        MySql2 = "select Código from [Centro de Custo] where Descrição = ?"

        cmd2 = New OleDb.OleDbCommand(MySql2, ConexaoRPT)
        cmd2.Parameters.AddWithValue("?", cbCCusto.Text)

        Try
            cmd2.Connection.Open()

            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR2.Read Then

                If IsDBNull(MyDR2("Código")) = True Then
                    CCustoRPT = ""
                Else
                    CCustoRPT = MyDR2("Código")
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then ConexaoRPT.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Works in the opposite direction and in place: it replaces the supplier code held in
    ''' FornecedorRPT with that supplier's Forn_Razao. The field is not cleared first, so when no
    ''' row matches it keeps the code.
    ''' </summary>
    Private Sub VerificaCódigoFornecedor()
        ConexaoRPT = New OleDb.OleDbConnection(ConnectionString)

        MySql3 = "select Forn_Razao from Fornecedores where Forn_Codigo = ?"

        cmd3 = New OleDb.OleDbCommand(MySql3, ConexaoRPT)
        ' Val(Trim(...)) turns " 15 " into 15 for the numeric comparison. Text that does not start
        ' with a digit, such as "abc", becomes 0.
        cmd3.Parameters.AddWithValue("?", Val(Trim(FornecedorRPT)))

        Try
            cmd3.Connection.Open()

            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR3.Read Then

                If IsDBNull(MyDR3("Forn_Razao")) = True Then
                    FornecedorRPT = ""
                Else
                    FornecedorRPT = MyDR3("Forn_Razao")
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fornecedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then ConexaoRPT.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the Documento code in TipoDocumentoRPT with its Descrição, in place. When no row
    ''' matches, the code is left as it was.
    ''' </summary>
    Private Sub VerificaCódigoTipoDocumento()
        ConexaoRPT = New OleDb.OleDbConnection(ConnectionString)

        MySql3 = "select Descrição from Documentos where Documento = ?"

        cmd3 = New OleDb.OleDbCommand(MySql3, ConexaoRPT)
        cmd3.Parameters.AddWithValue("?", Trim(TipoDocumentoRPT))

        Try
            cmd3.Connection.Open()

            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR3.Read Then

                If IsDBNull(MyDR3("Descrição")) = True Then
                    TipoDocumentoRPT = ""
                Else
                    TipoDocumentoRPT = MyDR3("Descrição")
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then ConexaoRPT.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the code in CCustoRPT with the cost center's Descrição, in place. When no row
    ''' matches, the code is left as it was.
    ''' </summary>
    Private Sub VerificaCódigoCCusto()
        ConexaoRPT = New OleDb.OleDbConnection(ConnectionString)

        MySql3 = "select Descrição from [Centro de Custo] where Código = ?"

        cmd3 = New OleDb.OleDbCommand(MySql3, ConexaoRPT)
        cmd3.Parameters.AddWithValue("?", Trim(CCustoRPT))

        Try
            cmd3.Connection.Open()

            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR3.Read Then

                If IsDBNull(MyDR3("Descrição")) = True Then
                    CCustoRPT = ""
                Else
                    CCustoRPT = MyDR3("Descrição")
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then ConexaoRPT.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares text to go between single quotes in SQL: it trims the value and doubles each quote,
    ''' so "  Caixa 'A' " becomes "Caixa ''A''".
    ''' </summary>
    Private Function TextoLiteral(ByVal valor As String) As String
        Return Replace(Trim(valor), "'", "''")
    End Function
    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        LimparTela()
    End Sub
    ''' <summary>
    ''' Puts the filters back to their defaults: both dates take the value of DataAtual, the
    ''' emission period, emission order and "all titles" choices are checked, and focus goes to
    ''' DateInicial. txtNome is disabled, which leaves txtCod as the supplier field the user can
    ''' edit.
    ''' </summary>
    Private Sub LimparTela()
        txtCod.Text = ""
        txtNome.Text = ""
        txtCod.Text = ""
        txtNome.Text = ""
        cbCCusto.Text = ""
        cbTipoDoc.Text = ""
        cbAgencia.Text = ""
        cbBanco.Text = ""
        cbCCusto.Text = ""
        cbConta.Text = ""
        txtNumTitulo.Text = ""
        cbTipoDoc.Text = ""
        DateInicial.Value = DataAtual.Value
        DateFinal.Value = DataAtual.Value
        CheckEmissaoPeriodo.Checked = True
        CheckEmissaoOrdem.Checked = True
        CheckTodos.Checked = True
        txtCod.Enabled = True
        txtNome.Enabled = False
        DateInicial.Focus()
    End Sub
    ''' <summary>
    ''' SoNumeros returns 0 for a key that should be rejected, and setting e.Handled then drops that
    ''' key.
    ''' </summary>
    Private Sub txtCod_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCod.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        Tecla = SoNumeros(Tecla)

        If Tecla = 0 Then
            e.Handled = True
        End If

        ' This test reads e.KeyChar, so Enter still triggers the supplier lookup even if the check
        ' above marked the key as handled.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            FornecedorImpressao(Val(txtCod.Text))
        End If
    End Sub
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        ' Disposing the form closes it and releases its controls.
        Me.Dispose()

    End Sub
    ''' <summary>
    ''' Rebuilds FiltrosRelatorio1 and FiltrosRelatorio2 from scratch but only appends to
    ''' LinhaTitulo, so whatever LinhaTitulo holds beforehand stays at its front. Clauses are added
    ''' in a fixed order: type, cost center, bank, branch, account, title number. A clause gets "
    ''' And " only when a later field is filled. For example, bank "001" plus account "123" gives
    ''' "Banco = '001' And Conta = '123' ".
    ''' </summary>
    Private Sub FuncaoTitulo()
        FiltrosRelatorio1 = ""
        FiltrosRelatorio2 = ""
        Dim SituacaoTitulos As String = ""

        If CheckTodos.Checked = True Then
            SituacaoTitulos = "Todos"
        ElseIf CheckPagos.Checked = True Then
            SituacaoTitulos = "Pagos"
        ElseIf CheckVencer.Checked = True Then
            SituacaoTitulos = "A Vencer"
        ElseIf CheckVencidos.Checked = True Then
            SituacaoTitulos = "Vencidos"
        ElseIf CheckEmAberto.Checked = True Then
            SituacaoTitulos = "Em Aberto"
        End If
        ' PeriodoRPT and OrdemRPT are read here, so they must be set before this routine runs.
        FiltrosRelatorio1 = ("Periodo: " & PeriodoRPT & ",  Dia " & FormatDateTime(DateInicial.Value, DateFormat.ShortDate) & "  Até " & FormatDateTime(DateFinal.Value, DateFormat.ShortDate) & ",  Titulos: " & SituacaoTitulos & ",  Ordem: " & OrdemRPT)

        If Trim(cbTipoDoc.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            ' The lookup must run before TipoDocumentoRPT is used below. If nothing matches, the
            ' field stays empty and the clause ends as "Tipo = ".
            VerificaDescricaoTipoDocumento()

            If Trim(cbCCusto.Text) = "" And Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumTitulo.Text) = "" Then
                ' Unlike the other clauses, the type code is written without quotes.
                LinhaTitulo = LinhaTitulo & "Tipo = " & Trim(TipoDocumentoRPT) & ""
                ' Mid(...,1,20) keeps only the first 20 characters of each value shown in a
                ' caption.
                FiltrosRelatorio1 = FiltrosRelatorio1 & ",  Documento: " & Mid(cbTipoDoc.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "Tipo = " & Trim(TipoDocumentoRPT) & " And "
                FiltrosRelatorio1 = FiltrosRelatorio1 & ",  Documento: " & Mid(cbTipoDoc.Text, 1, 20) & ",  "
            End If

        End If

        If Trim(cbCCusto.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            ' CCustoRPT receives the looked-up code, which is quoted through TextoLiteral. The
            ' cost center text starts the second caption line.
            VerificaDescricaoCCusto()

            If Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumTitulo.Text) = "" Then
                LinhaTitulo = LinhaTitulo & "CCusto = '" & TextoLiteral(CCustoRPT) & "' "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Centro de Custo: " & Mid(cbCCusto.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "CCusto = '" & TextoLiteral(CCustoRPT) & "' And "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Centro de Custo: " & Mid(cbCCusto.Text, 1, 20) & ",  "
            End If
        End If

        ' Bank, branch and account use the combo text directly, with no lookup.
        If Trim(cbBanco.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumTitulo.Text) = "" Then
            LinhaTitulo = LinhaTitulo & "Banco = '" & TextoLiteral(cbBanco.Text) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Banco: " & Mid(cbBanco.Text, 1, 20) & ""
        Else
            LinhaTitulo = LinhaTitulo & "Banco = '" & TextoLiteral(cbBanco.Text) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Banco: " & Mid(cbBanco.Text, 1, 20) & ",  "
        End If

        If Trim(cbAgencia.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(cbConta.Text) = "" And Trim(txtNumTitulo.Text) = "" Then
            LinhaTitulo = LinhaTitulo & "Agencia = '" & TextoLiteral(cbAgencia.Text) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Agência: " & Mid(cbAgencia.Text, 1, 20) & ""
        Else
            LinhaTitulo = LinhaTitulo & "Agencia = '" & TextoLiteral(cbAgencia.Text) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Agência: " & Mid(cbAgencia.Text, 1, 20) & ",  "
        End If

        If Trim(cbConta.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(txtNumTitulo.Text) = "" Then
            LinhaTitulo = LinhaTitulo & "Conta = '" & TextoLiteral(cbConta.Text) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Conta: " & Mid(cbConta.Text, 1, 20) & ""
        Else
            LinhaTitulo = LinhaTitulo & "Conta = '" & TextoLiteral(cbConta.Text) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Conta: " & Mid(cbConta.Text, 1, 20) & ",  "
        End If

        If Trim(txtNumTitulo.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            ' The title number is always the last clause and is never followed by And. Its clause
            ' starts with a space.
            LinhaTitulo = LinhaTitulo & " NumeroTitulo = '" & TextoLiteral(txtNumTitulo.Text) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Numero do Titulo: " & Mid(txtNumTitulo.Text, 1, 20) & ""
        End If
    End Sub
    Private Sub DateInicial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateInicial.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' SendKeys turns Enter into Tab, moving focus to the next control in the tab order.
            ' The other KeyPress handlers below repeat this.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub DateFinal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateFinal.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckTodos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckTodos.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckPagos.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencer_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckVencer.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencidos_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckVencidos.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckTituloOrdem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckFornecedorOrdem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckFornecedorOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagamentoOrdem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckPagamentoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencimentoOrdem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckVencimentoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbTipoDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipoDoc.Click
        ' Each click on the combo calls EncheTipoDoc. The cost center, bank, branch and account
        ' combos follow the same click-to-fill pattern.
        EncheTipoDoc()
    End Sub
    Private Sub cbTipoDoc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTipoDoc.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbCCusto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCCusto.Click
        EncheCCusto()
    End Sub
    Private Sub cbCCusto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbCCusto.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbBanco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBanco.Click
        EncheBanco()
    End Sub
    Private Sub cbBanco_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbBanco.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbAgencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAgencia.Click
        EncheAgencia()
    End Sub
    Private Sub cbAgencia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbAgencia.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbAgencia_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAgencia.SelectedIndexChanged

        ' Changing the selected branch fills the account list again.
        EncheConta()
    End Sub
    Private Sub cbConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbConta.Click
        ' The account list is filled both when the combo is clicked and when the selected branch
        ' changes.
        EncheConta()
    End Sub
    Private Sub cbConta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbConta.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbNumTitulo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub cbTipoRelatorio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTipoRelatorio.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btLimpar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btLimpar.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btSair_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles btSair.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckEmissaoPeriodo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckEmissaoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencimentoPeriodo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckVencimentoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagamentoPeriodo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckPagamentoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckEmissaoOrdem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckEmissaoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtNumTitulo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumTitulo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btProcurarForn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurarForn.Click
        txtCod.Focus()
        ' Tela is set before ExplorarFornecedores opens. Show is non-modal, so this handler
        ' returns straight away, with focus already on txtCod.
        Tela = "ImprimirExplorar"
        ExplorarFornecedores.Show()
    End Sub

End Class
