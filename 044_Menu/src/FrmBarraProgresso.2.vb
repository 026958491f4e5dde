' Copies records from the Conexao database into the ConexaoGarmevio database while driving this
' form's progress bar and labels. Each section asks ConexaoGarmevio for the highest key in a
' table, loads the Conexao rows whose key is above it into a DataSet, and hands each row to an
' Inserir routine, counting successes. The sections share class-level state: the counters, MySql,
' ws_opção, cmd, MyDR, the error flag erro and the summary text mensagem, which grows by one line
' per table. AtualizarCaixa covers caixa, and AtualizarClientes runs clientes, enderecos and
' telefones in that order, with erro never cleared between them.
Imports System.Data
Imports System.Data.OleDb

Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

#Region "backup"

#Region "Combo"

    ''' <summary>
    ''' Copies caixa rows dated after the latest date found in ConexaoGarmevio. The counters are
    ''' reset here but erro is not, so a cancel (erro = 2) left by an earlier pass makes the loop
    ''' stop at its first row.
    ''' </summary>
    Public Sub AtualizarCaixa()
        Label1.Text = "Verificando caixa, aguarde..."
        Label2.Text = ""

        incluidos = 0
        Alterados = 0

        contador = 0
        incremento = 0
        contaregistros = 0
        ' Shows the form before the work starts so the labels and bar are visible while the loop
        ' runs on the UI thread.
        Me.Show()

        MySql = "select max(data) as data from caixa "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' CloseConnection means closing this reader also closes ConexaoGarmevio.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Concatenating with "" turns a DBNull max into a string instead of throwing; if
                ' the query fails or returns no row, ws_opção keeps whatever value it held before.
                ws_opção = MyDR("data") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando última data. " + Err.Description)
        End Try

        ' Candidate rows come from Conexao, not ConexaoGarmevio; OleDb binds ? placeholders by
        ' position, so the name passed to AddWithValue plays no part in matching.
        Dim da As New OleDbDataAdapter("SELECT * from caixa where data > ?", Conexao)
        da.SelectCommand.Parameters.AddWithValue("?", If(ws_opção, ""))
        Dim dsCaixa As New DataSet

        da.Fill(dsCaixa, "caixa")

        If dsCaixa.Tables("caixa").Rows.Count > 0 Then
            ' Spreads 100 percent over the rows, e.g. 4 rows give 25 per row and the bar reads 25,
            ' 50, 75, 100; with no rows incremento stays 0 and the loop does not run.
            incremento = (100 / dsCaixa.Tables("caixa").Rows.Count)
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In dsCaixa.Tables("caixa").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            ' erro = 2 is the operator's cancel from the prompt below and is checked before the
            ' row is touched, so a cancel takes effect on the next row; erro = 1 only marks a
            ' failure and does not stop the loop.
            If erro = 2 Then
                ' Logs the row that was about to be processed, then leaves without inserting it.
                MeuLog.log(String.Format("{0}", Now() & " - Sistema OFF-Line - Operação cancelada pelo operador, documento " & row("documento")), App_Path() & "LOGBackup.dat")
                Exit For
            Else
                contador += incremento
                ' Accumulated fractional increments can drift just past 100, and ProgressBar.Value
                ' throws when set above Maximum.
                If contador > 100 Then
                    contador = 100
                End If

                ProgressBar1.Value = Convert.ToInt32(contador)
                ' Pumps pending window messages so the bar and Label2 repaint during this long
                ' UI-thread loop; other event handlers can also run between rows.
                Application.DoEvents()
                Me.Refresh()
                Me.Show()
            End If


            Try
                Inserircaixa(row)
                ' After the first successful insert ws_opção holds the verb used in error
                ' messages; before that, a failure message shows the max value read earlier.
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                ' A failed insert is logged, not counted in incluidos, and the loop moves on to
                ' the next row.
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo caixa, documento: " & row("documento") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação caixa cancelada pelo operador, produto " & row("estoque_codigo")), App_Path() & "LOGBackup.dat")
                Exit For
            Else
                ' The running total is logged after every row, not once per table.
                MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos & " lançamentos"), App_Path() & "LOGBackup.dat")
                Try
                    ' Runs whatever statement MySql holds against ConexaoGarmevio with
                    ' CommandTimeout 0, meaning no time limit; the only assignment to MySql in
                    ' this method is the max query, so what runs here depends on what Inserircaixa
                    ' leaves in MySql.
                    cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                    cmd.CommandTimeout = 0
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    erro = 1
                    MsgBox("Erro " & ws_opção & " documento: " & row("documento") & " " & Err.Description)
                    ' Only a failure of this statement offers cancel; Yes sets erro = 2, which
                    ' ends this loop at the next row and, since erro is not reset, also stops any
                    ' later section at its first row.
                    If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                        erro = 2
                    End If
                    MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo caixa, documento: " & row("documento") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

                End Try
            End If

        Next

        ' mensagem is appended to, never reset here, so it collects one summary line per table
        ' across calls.
        mensagem = mensagem & "Caixa, foram incluídos " & incluidos & " registros" & vbCrLf


    End Sub

    ''' <summary>
    ''' Runs three passes with the same pattern: clientes keyed by codigocliente, then enderecos and
    ''' telefones keyed by codcli. Unlike AtualizarCaixa, a cancel is seen only at the top of the
    ''' next row, so the log and statement below still run for the row on which it was chosen.
    ''' </summary>
    Public Sub AtualizarClientes()
        Label1.Text = "Verificando clientes, aguarde..."
        Label2.Text = ""

        incluidos = 0
        Alterados = 0

        contador = 0
        incremento = 0
        contaregistros = 0
        Me.Show()

        MySql = "select max(codigocliente) as código from clientes "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ws_opção = MyDR("código") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último cliente. " + Err.Description)
        End Try

        Dim da As New OleDbDataAdapter("SELECT * from clientes where codigocliente > ?", Conexao)
        da.SelectCommand.Parameters.AddWithValue("?", If(ws_opção, ""))
        Dim dsClientes As New DataSet

        da.Fill(dsClientes, "clientes")

        If dsClientes.Tables("clientes").Rows.Count > 0 Then
            incremento = (100 / dsClientes.Tables("clientes").Rows.Count)
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In dsClientes.Tables("clientes").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação clientes cancelada pelo operador, cliente " & row("codigocliente")), App_Path() & "LOGBackup.dat")
                Exit For
            Else
                contador += incremento
                If contador > 100 Then
                    contador = 100
                End If

                ProgressBar1.Value = Convert.ToInt32(contador)
                Application.DoEvents()
                Me.Refresh()
                Me.Show()
            End If


            Try
                InserirCliente(row)
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo cliente: " & row("codigocliente") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try
            ' Unlike the caixa loop, this log and the statement below run even when erro is
            ' already 2.
            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos & " clientes"), App_Path() & "LOGBackup.dat")

            Try


                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " cliente: " & row("codigocliente") & " " & Err.Description)

                If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo cliente: " & row("codigocliente") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        mensagem = mensagem & "Clientes, foram incluídos " & incluidos & " registros" & vbCrLf

        ' The next pass starts with its counters reset, while erro and mensagem carry over, so a
        ' cancel chosen during clientes stops enderecos at its first row.
        Label1.Text = "Processando backup de Endereços, aguarde..."

        incluidos = 0
        Alterados = 0

        contador = 0
        incremento = 0
        contaregistros = 0

        MySql = "select max(codcli) as código from enderecos "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ws_opção = MyDR("código") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último endereco. " + Err.Description)
        End Try

        ' Only addresses whose codcli is above the highest codcli already in ConexaoGarmevio are
        ' selected, so rows with a lower or equal codcli are not picked up.
        Dim da_I As New OleDbDataAdapter("SELECT * from enderecos where codcli > ?", Conexao)
        da_I.SelectCommand.Parameters.AddWithValue("?", If(ws_opção, ""))
        Dim dsEnderecos As New DataSet

        da_I.Fill(dsEnderecos, "enderecos")

        contador = 0
        contaregistros = 0


        ' incremento was reset to 0 above, so with no address rows it stays 0 and the bar keeps
        ' the value left by the clientes pass.
        If dsEnderecos.Tables("enderecos").Rows.Count > 0 Then
            incremento = (100 / dsEnderecos.Tables("enderecos").Rows.Count)
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In dsEnderecos.Tables("enderecos").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação endereçõs cancelada pelo operador, endereco " & row("codcli")), App_Path() & "LOGBackup.dat")
                Exit For
            Else
                contador += incremento
                If contador > 100 Then
                    contador = 100
                End If

                ProgressBar1.Value = Convert.ToInt32(contador)
                Application.DoEvents()
                Me.Refresh()
                Me.Show()
            End If


            Try
                InserirEnrereço(row)
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo endereço: " & row("codcli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try
            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos & " endereços"), App_Path() & "LOGBackup.dat")


            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " cliente: " & row("codcli") & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo endereço: " & row("codcli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        mensagem = mensagem & "Endereços, foram incluídos " & incluidos & " registros" & vbCrLf

        Label1.Text = "Processando backup de Telefones, aguarde..."

        incluidos = 0
        Alterados = 0

        contador = 0
        incremento = 0
        contaregistros = 0

        MySql = "select max(codcli) as código from telefones "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ws_opção = MyDR("código") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último telefone. " + Err.Description)
        End Try

        ' Phones follow the same rule as addresses: only codcli values above the highest one in
        ' ConexaoGarmevio are loaded.
        Dim da_T As New OleDbDataAdapter("SELECT * from telefones where codcli > ?", Conexao)
        da_T.SelectCommand.Parameters.AddWithValue("?", If(ws_opção, ""))
        Dim dsTelefones As New DataSet

        da_T.Fill(dsTelefones, "telefones")

        contador = 0
        contaregistros = 0


        If dsTelefones.Tables("telefones").Rows.Count > 0 Then
            incremento = (100 / dsTelefones.Tables("telefones").Rows.Count)
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        ' Same per-row sequence as the address loop: cancel check, progress step, insert,
        ' running-total log, then the MySql statement with its cancel prompt.
        For Each row As DataRow In dsTelefones.Tables("telefones").Rows
            contaregistros += 1
            Label2.Text = contaregistros

            If erro = 2 Then
                MeuLog.log(String.Format(Now() & " - Sistema OFF-Line - Operação telefones cancelada pelo operador, cliente " & row("codcli")), App_Path() & "LOGBackup.dat")
                Exit For
            Else
                contador += incremento
                If contador > 100 Then
                    contador = 100
                End If

                ProgressBar1.Value = Convert.ToInt32(contador)
                Application.DoEvents()
                Me.Refresh()
                Me.Show()
            End If


            Try
                InserirTelefone(row)
                ws_opção = "Incluindo"
                incluidos += 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro incluindo telefone: " & row("codcli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try
            MeuLog.log(String.Format(Now() & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos & " telefones"), App_Path() & "LOGBackup.dat")

            Try

                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " cliente: " & row("codcli") & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now() & " - Sistema - OFF-Line - Erro inserindo telefone: " & row("codcli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        ' This is the last of the three summary lines this method adds to mensagem.
        mensagem = mensagem & "Telefones, foram incluídos " & incluidos & " registros" & vbCrLf


    End Sub


    ''' <summary>
    ''' Only resets the shared counters; it queries and copies nothing and leaves the labels, bar,
    ''' erro and mensagem unchanged.
    ''' </summary>
    Public Sub AtualizarEstoque()
        incluidos = 0
        Alterados = 0

        contador = 0
        incremento = 0
        contaregistros = 0

    End Sub


#End Region

#End Region

End Class
