' Turns the choices on a report form into filter text and printed captions, and moves focus
' forward when Enter is pressed. FuncaoTitulo walks the filter controls in a fixed order: document
' type, cost center, seller, representative, bank, branch, account and title number. For each
' filled control it appends a condition to the shared LinhaTitulo, and it builds two caption lines
' in FiltrosRelatorio1 and FiltrosRelatorio2. Text typed by the user passes through TextoSQL
' before it is placed inside quotes. VerificaCódigoCCusto replaces the cost-center code held in
' CCustoRPT with its description through a parameterized query.
Imports System.Data.OleDb

Partial Public Class ImprimirDocumento
    Inherits Form

    ''' <summary>
    ''' Overwrites CCustoRPT in place. The code it holds on entry is replaced by the matching
    ''' description, or by an empty string when the description is null. When no row matches,
    ''' CCustoRPT keeps the code, so callers must set it before the call and read it afterwards.
    ''' </summary>
    Private Sub VerificaCódigoCCusto()
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql3 = "select Descrição from [Centro de Custo]" & " where Código = ?"
        cmd3 = New OleDbCommand(MySql3, ConexaoRPT)
        ' The OleDb provider binds parameters by position, so the single ? receives this value
        ' whatever name it is given. The code is trimmed so that padded input still matches.
        cmd3.Parameters.AddWithValue("?", Trim(CCustoRPT))

        Try
            cmd3.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block still closes
            ' the connection if the reader was never created or was left open.
            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR3.Read Then
                If IsDBNull(MyDR3!Descrição) Then
                    CCustoRPT = ""
                Else
                    CCustoRPT = MyDR3!Descrição
                End If
            End If

        Catch excecao As Exception

            ' The error is shown to the user and then swallowed, so the caller carries on with
            ' CCustoRPT unchanged.
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally

            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If

        End Try

    End Sub

    Private Shared Function TextoSQL(ByVal valor As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal; D'Água
        ' becomes D''Água.
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' The two caption strings are reset at the start, but LinhaTitulo is only appended to, so
    ''' whatever it holds on entry stays as a prefix. Each filter adds " And " only when some later
    ''' filter is also filled, so the text never ends with a dangling And. For example, with only
    ''' document type and bank filled, the result is Tipo = &lt;TipoDocumentoRPT&gt; And Banco =
    ''' '&lt;bank&gt;' followed by a space.
    ''' </summary>
    Private Sub FuncaoTitulo() 'Cabeçalho de Títulos
        FiltrosRelatorio1 = "" : FiltrosRelatorio2 = ""
        ' When none of the four options is checked, the caption shows an empty title kind.
        Dim MyTitulo As String = "" 'Muda o titulo conforme o radiobutton
        If CheckTodos.Checked = True Then
            MyTitulo = "Todos"
        ElseIf CheckPagos.Checked = True Then
            MyTitulo = "Pagos"
        ElseIf CheckVencer.Checked = True Then
            MyTitulo = "À Vencer"
        ElseIf CheckVencidos.Checked = True Then
            MyTitulo = "Vencidos"
        End If
        ' Dates are formatted in the short date form of the machine's regional settings.
        FiltrosRelatorio1 = "Periodo: " & PeriodoRPT & ",  Dia " & FormatDateTime(Me.DateInicial.Value, DateFormat.ShortDate) & "  Até " & FormatDateTime(Me.DateFinal.Value, DateFormat.ShortDate) & ",  Titulos: " & MyTitulo & ",  Ordem: " & OrdemRPT & ""
        If Trim(cbTipoDoc.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            VerificaDescricaoTipoDocumento()
            If Trim(cbCCusto.Text) = "" And Trim(cbVendedor.Text) = "" And Trim(cbRepresentante.Text) = "" And Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
                ' Tipo is compared without quotes, so TipoDocumentoRPT is inserted as it stands.
                LinhaTitulo = LinhaTitulo & "Tipo = " & Trim(TipoDocumentoRPT)
                ' Mid keeps at most the first 20 characters for the caption, so a 30-character
                ' entry shows only its first 20.
                FiltrosRelatorio1 = FiltrosRelatorio1 & ",  Documento: " & Mid(cbTipoDoc.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "Tipo = " & Trim(TipoDocumentoRPT) & " And "
                FiltrosRelatorio1 = FiltrosRelatorio1 & ",  Documento: " & Mid(cbTipoDoc.Text, 1, 20) & ",  "
            End If
        End If

        If Trim(cbCCusto.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            VerificaDescricaoCCusto()
            If Trim(cbVendedor.Text) = "" And Trim(cbRepresentante.Text) = "" And Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
                ' The cost center is quoted and escaped, so it is compared as text, unlike Tipo.
                LinhaTitulo = LinhaTitulo & "CCusto = '" & TextoSQL(Trim(CCustoRPT)) & "' "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Centro de Custo: " & Mid(cbCCusto.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "CCusto = '" & TextoSQL(Trim(CCustoRPT)) & "' And "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Centro de Custo: " & Mid(cbCCusto.Text, 1, 20) & ",  "
            End If
        End If

        If Trim(cbVendedor.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            VerificaNomeVendedor()
            If Trim(cbRepresentante.Text) = "" And Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
                ' Vendedor and CodRepres are written without quotes, so VendedorRPT and
                ' RepresentanteRPT are inserted as they stand.
                LinhaTitulo = LinhaTitulo & "Vendedor = " & Trim(VendedorRPT) & " "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Vendedor: " & Mid(cbVendedor.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "Vendedor = " & Trim(VendedorRPT) & " And "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Vendedor: " & Mid(cbVendedor.Text, 1, 20) & ",  "
            End If
        End If

        If Trim(cbRepresentante.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            VerificaNomeRepresentante()
            If Trim(cbBanco.Text) = "" And Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
                LinhaTitulo = LinhaTitulo & "CodRepres = " & Trim(RepresentanteRPT) & " "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Representante: " & Mid(cbRepresentante.Text, 1, 20) & ""
            Else
                LinhaTitulo = LinhaTitulo & "CodRepres = " & Trim(RepresentanteRPT) & " And "
                FiltrosRelatorio2 = FiltrosRelatorio2 & "Representante: " & Mid(cbRepresentante.Text, 1, 20) & ",  "
            End If
        End If

        If Trim(cbBanco.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(cbAgencia.Text) = "" And Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
            LinhaTitulo = LinhaTitulo & "Banco = '" & TextoSQL(Trim(cbBanco.Text)) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Banco: " & Mid(cbBanco.Text, 1, 20) & ""
        Else
            LinhaTitulo = LinhaTitulo & "Banco = '" & TextoSQL(Trim(cbBanco.Text)) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Banco: " & Mid(cbBanco.Text, 1, 20) & ",  "
        End If

        If Trim(cbAgencia.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(cbConta.Text) = "" And Trim(txtNumOrigem.Text) = "" Then
            LinhaTitulo = LinhaTitulo & "Agencia = '" & TextoSQL(Trim(cbAgencia.Text)) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Agência: " & Mid(cbAgencia.Text, 1, 20) & ""
        Else
            LinhaTitulo = LinhaTitulo & "Agencia = '" & TextoSQL(Trim(cbAgencia.Text)) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Agência: " & Mid(cbAgencia.Text, 1, 20) & ",  "
        End If

        If Trim(cbConta.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        ElseIf Trim(txtNumOrigem.Text) = "" Then
            ' The account filter takes the combo's SelectedValue, while the emptiness check reads
            ' its Text. Convert.ToString turns a missing SelectedValue into an empty string,
            ' giving Contabil = ''.
            LinhaTitulo = LinhaTitulo & "Contabil = '" & TextoSQL(Convert.ToString(cbConta.SelectedValue)) & "'"
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Conta: " & cbConta.SelectedValue
        Else
            LinhaTitulo = LinhaTitulo & "Contabil = '" & TextoSQL(Convert.ToString(cbConta.SelectedValue)) & "' And "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Conta: " & cbConta.SelectedValue & ",  "
        End If

        If Trim(txtNumOrigem.Text) = "" Then
            LinhaTitulo = LinhaTitulo & ""
        Else
            ' The title number is always the last condition, so it never gets a trailing And.
            LinhaTitulo = LinhaTitulo & "NumeroTitulo = '" & TextoSQL(Trim(txtNumOrigem.Text)) & "' "
            FiltrosRelatorio2 = FiltrosRelatorio2 & "Numero do Titulo: " & Mid(txtNumOrigem.Text, 1, 20) & ""
        End If
    End Sub

    ''' <summary>
    ''' Character 13 is Enter, and sending TAB moves focus to the next control in tab order. The
    ''' KeyPress handlers below repeat this same pattern.
    ''' </summary>
    Private Sub DateInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateInicial.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub DateFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateFinal.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CheckTodos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckTodos.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckPagos.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub GroupTitulos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GroupTitulos.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckVencidos.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckTituloOrdem_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CheckEmissaoPeriodo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckEmissaoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencimentoPeriodo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckVencimentoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagamentoPeriodo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckPagamentoPeriodo.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckClienteOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckClienteOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckEmissaoOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckEmissaoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckVencimentoOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckVencimentoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub CheckPagamentoOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckPagamentoOrdem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNumOrigem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumOrigem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Each click calls the matching Enche routine again, so the list is rebuilt on every click
    ''' rather than once.
    ''' </summary>
    Private Sub cbTipoDoc_Click(sender As Object, e As EventArgs) Handles cbTipoDoc.Click
        EncheTipoDoc()
    End Sub
    Private Sub cbTipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbTipoDoc.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbCCusto_Click(sender As Object, e As EventArgs) Handles cbCCusto.Click
        EncheCCusto()
    End Sub
    Private Sub cbCCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbCCusto.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbVendedor_Click(sender As Object, e As EventArgs) Handles cbVendedor.Click
        EncheVendedor()
    End Sub
    Private Sub cbVendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbVendedor.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbRepresentante_Click(sender As Object, e As EventArgs) Handles cbRepresentante.Click
        EncheRepresentante()
    End Sub
    Private Sub cbRepresentante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbRepresentante.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbBanco_Click(sender As Object, e As EventArgs) Handles cbBanco.Click
        EncheBanco()
    End Sub
    Private Sub cbBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbBanco.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbAgencia_Click(sender As Object, e As EventArgs) Handles cbAgencia.Click
        EncheAgencia()
    End Sub
    Private Sub cbAgencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbAgencia.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbConta_Click(sender As Object, e As EventArgs) Handles cbConta.Click

    End Sub
    Private Sub cbConta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbConta.KeyPress

    End Sub

    Private Sub cbTipoRelatorio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cbTipoRelatorio.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Show returns at once, leaving this form usable while the search window is open. Focus moves
    ''' to txtCod and Tela is set before the window appears.
    ''' </summary>
    Private Sub btProcurarForn_Click(sender As Object, e As EventArgs) Handles btProcurarForn.Click
        txtCod.Focus()
        Tela = "ImprimirExplorar"
        ExplorarClientes.Show()
    End Sub

    Private Sub txtCod_TextChanged(sender As Object, e As EventArgs) Handles txtCod.TextChanged

    End Sub

    Private Sub cbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbBanco.SelectedIndexChanged

    End Sub

    Private Sub cbAgencia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAgencia.SelectedIndexChanged

    End Sub

    Private Sub cbConta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbConta.SelectedIndexChanged

    End Sub

End Class
