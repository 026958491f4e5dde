' Copies four tables, duplicatasin, fornecedores, ajuste and pagamento, one increment at a time.
' Each Incluir method asks ConexaoGarmevio for the highest key already there and loads from
' Conexao only the rows above it. It then hands each row to a matching Inserir routine and
' executes on ConexaoGarmevio the statement left in MySql. All four share form-level state (erro,
' incluidos, contador, incremento, contaregistros, ws_opção, MySql, cmd and MyDR), so they must
' run one after another, and each resets its counters at its start. Progress shows in Label1,
' Label2 and ProgressBar1, and every row is logged to LOGBackup.dat. FecharLeitorBackup must
' follow each max query, because closing that reader also closes ConexaoGarmevio, which the
' per-row statements need open.
Imports System.Data.OleDb

Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies duplicatasin rows whose emissão is later than the newest one on ConexaoGarmevio.
    ''' Unlike the other three methods, it abandons the run if the max query fails, skips the
    ''' execute step when InserirDuplicatasIn throws, and counts a row only after ExecuteNonQuery
    ''' succeeds.
    ''' </summary>
    Public Sub IncluirDuplicataIn()
        Label1.Text = "Verificando Duplicatas de entrada, aguarde..."
        Label2.Text = ""
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0

        'Traz a maior data de emissao
        contaregistros = 0
        MySql = "select max(emissão) as data from duplicatasin "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' Closing this reader also closes ConexaoGarmevio, because of
            ' CommandBehavior.CloseConnection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Appending "" turns a DBNull maximum, as an empty table gives, into an empty
                ' string instead of failing.
                ws_opção = MyDR("data") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último duplicatasIn. " & Err.Description)
            Exit Sub
        End Try

        ' OleDb binds "?" placeholders by position, so the parameter name is only a label;
        ' If(ws_opção, "") substitutes an empty string only when ws_opção is Nothing.
        Dim dadosDuplicataIn As New OleDbDataAdapter("SELECT * from duplicatasin where emissão > ?", Conexao)
        dadosDuplicataIn.SelectCommand.Parameters.AddWithValue("@emissao", If(ws_opção, ""))

        Dim dsDuplicataIn As New DataSet
        dadosDuplicataIn.Fill(dsDuplicataIn, "duplicatasin")

        If dsDuplicataIn.Tables("duplicatasin").Rows.Count > 0 Then
            ' The bar works in percent: each row adds 100 divided by the row count, so 4 rows
            ' advance it 25 at a time. With no rows, incremento stays 0, the loop never runs, and
            ' only the summary line with 0 is written.
            incremento = 100 / dsDuplicataIn.Tables("duplicatasin").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each drItem As DataRow In dsDuplicataIn.Tables("duplicatasin").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            ' erro = 2 is set only when the operator answers Yes to the cancel prompt after a
            ' failed execute. The check sits at the top of the next pass, so the loop stops before
            ' this row is processed and logs this row's Nfiscal.
            If erro = 2 Then
                MeuLog.log(String.Format("{0}", Now() & " - Sistema OFF-Line - Operação cancelada pelo operador, duplicata " & drItem("Nfiscal")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            ' The cap keeps ProgressBar1.Value within the Maximum of 100 set above, since a larger
            ' value would throw. If incremento holds whole numbers, 6 rows step by 17 and the sum
            ' reaches 102 on the last row.
            If contador > 100 Then
                contador = 100
            End If

            ProgressBar1.Value = Convert.ToInt32(contador)
            ' DoEvents processes pending window messages, so the labels and bar repaint and the
            ' form stays responsive between rows of this long loop.
            Application.DoEvents()
            ' Esta linha atualiza a form
            Me.Refresh()
            ' Se o usuário clicar no 'x', esconde a form -
            Me.Show()

            Try
                ' MySql is not reassigned in this method after the max query, so ExecuteNonQuery
                ' below runs whatever text MySql holds once InserirDuplicatasIn returns.
                InserirDuplicatasIn(drItem)
                ' From here ws_opção stops holding the max date and becomes the word shown in
                ' later error messages; an error before the first success shows the date instead.
                ws_opção = "Incluindo"
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " " + Err.Description)
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo movimento: " & drItem("Nfiscal") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
                ' Continue For skips the execute step, so a row whose Inserir call failed is never
                ' sent to ConexaoGarmevio and is not counted.
                Continue For
            End Try


            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                ' A CommandTimeout of 0 makes the command wait indefinitely instead of failing
                ' after the default interval.
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " Nota Fiscal: " & drItem("NFiscal") & " " & Err.Description)
                ' Either answer still logs the failure; Yes only sets erro = 2 so the next pass
                ' ends the loop, while No carries on with the next row.
                If MsgBox("Deseja cancelar esta operação?", vbInformation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo DuplicatasIn: " & drItem("NFiscal") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            ' Written once per row, so the log holds a running total rather than a single final
            ' count.
            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " DuplicatasIn.", App_Path() & "LOGBackup.dat")
        Next

        ' mensagem accumulates across the methods, each adding one line ending in vbCrLf with its
        ' own count.
        mensagem = mensagem + "Duplicatas de entrada, foram incluídos " & incluidos & " registros" & vbCrLf

    End Sub

    ''' <summary>
    ''' Copies fornecedores rows whose forn_codigo is above the highest already in ConexaoGarmevio.
    ''' An empty target table is treated as maximum 0, so every code above 0 is copied.
    ''' </summary>
    Public Sub IncluirFornecedores()
        Label1.Text = "Verificando Fornecedores, aguarde..."
        Label2.Text = ""
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0

        contaregistros = 0
        MySql = "select max(forn_codigo) as código from fornecedores "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If IsDBNull(MyDR("código")) Then
                    ws_opção = 0
                Else
                    ws_opção = MyDR("código")
                End If
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            ' A failure here is only reported, and the method goes on with ws_opção still holding
            ' whatever value it had before, possibly one left by an earlier method.
            MsgBox("Erro verificando último Fornecedor. " & Err.Description)
        End Try

        Dim dadosForn As New OleDbDataAdapter("SELECT * from fornecedores where forn_codigo > ?", Conexao)
        dadosForn.SelectCommand.Parameters.AddWithValue("@forn_codigo", If(ws_opção, ""))

        Dim dsForn As New DataSet
        dadosForn.Fill(dsForn, "fornecedores")

        If dsForn.Tables("fornecedores").Rows.Count > 0 Then
            incremento = 100 / dsForn.Tables("fornecedores").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each drItem As DataRow In dsForn.Tables("fornecedores").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação cancelada pelo operador, Fornecedor " & drItem("forn_codigo")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then
                contador = 100
            End If

            ProgressBar1.Value = Convert.ToInt32(contador)
            Application.DoEvents()
            ' Esta linha atualiza a form
            Me.Refresh()
            ' Se o usuário clicar no 'x', esconde a form -
            Me.Show()

            Try
                InserirFornecedores(drItem)
                ws_opção = "Incluindo"
                ' Here a row counts as included as soon as InserirFornecedores returns, before the
                ' statement is executed, so a later execute failure does not lower incluidos.
                incluidos += 1
            Catch ex As Exception
                erro = 1
                ' With no Continue For, execution falls through to the execute step below even
                ' when InserirFornecedores threw.
                MsgBox("Erro " + ws_opção + " " + Err.Description)

                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo Fornecedores: " & drItem("forn_codigo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " Fornecedores.", App_Path() & "LOGBackup.dat")

            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " Fornecedor: " & drItem("forn_codigo") & " " & Err.Description)

                If MsgBox("Deseja cancelar esta operação?", vbInformation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo Fornecedor:  - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
        Next

        mensagem = mensagem + "Fornecedores, foram incluídos " & incluidos & " registros" & vbCrLf

    End Sub

    ''' <summary>
    ''' Copies ajuste rows whose lançamento is above the newest one in ConexaoGarmevio, with the
    ''' same steps, counting and error handling as IncluirFornecedores.
    ''' </summary>
    Public Sub IncluirAjustes()
        Label1.Text = "Verificando Ajuste, aguarde..."
        Label2.Text = ""
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0

        contaregistros = 0
        MySql = "select max(lançamento) as lançamento from ajuste "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' As in IncluirDuplicataIn, appending "" turns an empty table's DBNull maximum
                ' into an empty string.
                ws_opção = MyDR("lançamento") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último ajuste. " & Err.Description)
        End Try

        Dim dadosAjuste As New OleDbDataAdapter("SELECT * from ajuste where lançamento > ?", Conexao)
        dadosAjuste.SelectCommand.Parameters.AddWithValue("@lancamento", If(ws_opção, ""))

        Dim dsAjuste As New DataSet
        dadosAjuste.Fill(dsAjuste, "ajuste")

        If dsAjuste.Tables("ajuste").Rows.Count > 0 Then
            incremento = 100 / dsAjuste.Tables("ajuste").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each drItem As DataRow In dsAjuste.Tables("ajuste").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação cancelada pelo operador, ajuste " & drItem("lançamento")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then
                contador = 100
            End If

            ProgressBar1.Value = Convert.ToInt32(contador)
            Application.DoEvents()
            ' Esta linha atualiza a form
            Me.Refresh()
            ' Se o usuário clicar no 'x', esconde a form -
            Me.Show()

            Try
                InserirAjuste(drItem)
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " " + Err.Description)

                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo ajuste: " & drItem("lançamento") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " ajustes.", App_Path() & "LOGBackup.dat")

            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " ajuste: " & drItem("lançamento") & " " & Err.Description)

                If MsgBox("Deseja cancelar esta operação?", vbInformation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    erro = 2
                End If

                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo Ajuste: " & drItem("lançamento") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
        Next

        mensagem = mensagem + "Ajustes, foram incluídos " & incluidos & " registros" & vbCrLf


    End Sub

    ''' <summary>
    ''' Copies pagamento rows whose emissao is later than the newest one in ConexaoGarmevio. Unlike
    ''' the other methods, an empty target table ends it without copying anything and without adding
    ''' a line to mensagem.
    ''' </summary>
    Public Sub IncluirPagamentos()
        Label1.Text = "Verificando Pagamentos, aguarde..."
        Label2.Text = ""
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0

        'Traz a maior data de emissao
        contaregistros = 0
        MySql = "select max(emissao) as data from pagamento "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If IsDBNull(MyDR("data")) Then
                    ' Closing the reader here also reopens ConexaoGarmevio before leaving, so the
                    ' connection is left open for whatever runs next.
                    FecharLeitorBackup()
                    Exit Sub
                Else
                    ws_opção = MyDR("data")
                End If
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último pagamento. " & Err.Description)
        End Try

        Dim dadosPagamentos As New OleDbDataAdapter("SELECT * from pagamento where emissao > ?", Conexao)
        dadosPagamentos.SelectCommand.Parameters.AddWithValue("@emissao", If(ws_opção, ""))

        Dim dsPagamentos As New DataSet
        dadosPagamentos.Fill(dsPagamentos, "pagamento")

        If dsPagamentos.Tables("pagamento").Rows.Count > 0 Then
            incremento = 100 / dsPagamentos.Tables("pagamento").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each drItem As DataRow In dsPagamentos.Tables("pagamento").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format("{0}", Now() & " - Sistema OFF-Line - Operação cancelada pelo operador, pagamento " & drItem("numerotitulo")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then
                contador = 100
            End If

            ProgressBar1.Value = Convert.ToInt32(contador)
            Application.DoEvents()
            ' Esta linha atualiza a form
            Me.Refresh()
            ' Se o usuário clicar no 'x', esconde a form -
            Me.Show()

            Try
                InserirPagamento(drItem)
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " " + Err.Description)

                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo pagamento: " & drItem("numerotitulo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try


            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " pagamentos.", App_Path() & "LOGBackup.dat")

            ' Still reached when InserirPagamento threw, and a failure here leaves the row already
            ' counted in incluidos.
            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " + ws_opção + " pagamento: " & drItem("numerotitulo") & " " & Err.Description)

                If MsgBox("Deseja cancelar esta operação?", vbInformation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo pagamento: " & drItem("numerotitulo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
        Next

        mensagem = mensagem + "Pagamentos, foram incluídos " & incluidos & " registros" & vbCrLf

    End Sub

    ' Closes the max reader, which also closes ConexaoGarmevio, and opens the connection again
    ' for the inserts that follow.
    Private Sub FecharLeitorBackup()
        ' The IsClosed check keeps a repeated call from opening a connection that is already open,
        ' which OleDbConnection rejects. When the reader was already closed, ConexaoGarmevio is
        ' left as it is.
        If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then
            MyDR.Close()
            ConexaoGarmevio.Open()
        End If
    End Sub

End Class
