' Brings rows that are newer in the database behind Conexao over to the side reached through
' ConexaoGarmevio, table by table, while this form shows progress. Each of the four routines reads
' the current maximum key through ConexaoGarmevio, fills a DataSet from Conexao with rows whose
' key is greater, and passes each row to the matching Inserir routine, advancing ProgressBar1 and
' the row count in Label2. They share module-level counters, the flag erro, the last query in
' MySql and the summary text in mensagem. That is why each routine zeroes its counters first and
' appends its own result line to mensagem at the end.
Imports System.Data.OleDb
Imports Tulpep.NotificationWindow

Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must hold an open OleDb connection before any routine runs, because it is handed to
    ''' OleDbCommand at run time; it is only used to read the current maximum key.
    ''' </summary>
    Public ConexaoGarmevio As Object

    Sub IncluirProdutos()
        Me.Label1.Text = "Verificando novos produtos, aguarde..."
        Me.Label2.Text = ""

        ' These counters are shared module state, so they are zeroed here or the totals from a
        ' previous routine would carry over.
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0

        ''Primeiro vamos pegar o ultimo produto do GarmeVio
        MySql = "select max(estoque_codigo) as código from produtos "
        ' If this query fails, the message is shown and the method continues with whatever
        ' ws_opção already held.
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then

                ' MAX over an empty table returns NULL, so 0 is used instead and every product
                ' with a code above 0 is fetched.
                If IsDBNull(MyDR("código")) Then
                    ws_opção = 0
                Else
                    ws_opção = MyDR("código")
                End If
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro verificando último produto. " & Err.Description)
        End Try

        ''Agora vamos buscar somente os produtos de código maior que o verificado
        Dim MyAdapter As New OleDbDataAdapter("SELECT * from produtos where estoque_codigo > ?", Conexao)
        ' OleDb binds "?" placeholders by position, so the parameter name is ignored; the binary
        ' If passes ws_opção through unless it is Nothing.
        MyAdapter.SelectCommand.Parameters.AddWithValue("@codigo", If(ws_opção, ""))
        Dim Ds As New DataSet
        MyAdapter.Fill(Ds, "produtos")

        If Ds.Tables("produtos").Rows.Count > 0 Then
            ' Spreads 100 progress points over the rows, e.g. 8 rows give 12.5 per row; with no
            ' rows the loop never runs and incremento stays 0.
            incremento = 100 / Ds.Tables("produtos").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In Ds.Tables("produtos").Rows
            contaregistros = contaregistros + 1
            Label2.Text = contaregistros

            ' erro = 2 is only set when the operator answers Yes to the cancel prompt for an
            ' earlier row, so the check runs before this row is processed.
            If erro = 2 Then
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema OFF-Line - Operação cancelada pelo operador, produto " & row("estoque_codigo")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            ' Clamped because accumulating fractional increments can push the total slightly past
            ' the bar's Maximum of 100.
            If contador > 100 Then contador = 100

            ProgressBar1.Value = contador

            ' Lets queued window messages run so the label and bar repaint and the form stays
            ' responsive during a long loop.
            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try

                InserirProduto(row)
                ' From the first successful row on, ws_opção holds this word instead of the
                ' maximum code, and the error messages below use it.
                ws_opção = "Incluindo"
                incluidos = incluidos + 1

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro atualizando produto: " & row("estoque_codigo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            ' Written after every row, so the log holds one running total per processed product.
            Call MeuLog.log(String.Format(Now & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " produtos", App_Path() & "LOGBackup.dat")

            Try

                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " produto: " & row("estoque_codigo") & " " & Err.Description)

                ' 6 is the value MsgBox returns for Yes; the resulting erro = 2 stops the loop at
                ' the top of the next iteration.
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = 6 Then
                    erro = 2
                End If

                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo produto: " & row("estoque_codigo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        ' mensagem accumulates across routines, so each call adds one line to the summary rather
        ' than replacing it.
        mensagem = mensagem & "Produtos, foram incluídos " & incluidos & " registros" & vbCrLf
    End Sub

    Sub IncluirFaturas()
        ''Atualizando Faturas
        Me.Label1.Text = "Verificando notas fiscais, aguarde..."
        Me.Label2.Text = ""

        ' Clearing erro here keeps a cancellation chosen during a previous routine from stopping
        ' this loop before its first row.
        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0

        ''Primeiro vamos pegar a ultima fatura do GarmeVio
        MySql = "select max(número) as número from fatura "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read Then

                ' An empty fatura table yields NULL, which becomes 0 so every invoice number above
                ' 0 is fetched.
                If IsDBNull(MyDR("número")) Then
                    ws_opção = 0
                Else
                    ws_opção = MyDR("número")
                End If
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro verificando última fatura. " & Err.Description)
        End Try

        ''Agora vamos buscar somente as faturas de número maior que o verificado
        Dim MyAdapter As New OleDbDataAdapter("SELECT * from fatura where número > ?", Conexao)
        ' The maximum invoice number read from ConexaoGarmevio becomes the lower bound, excluded,
        ' for the rows taken from Conexao.
        MyAdapter.SelectCommand.Parameters.AddWithValue("@numero", If(ws_opção, ""))
        Dim Ds As New DataSet
        MyAdapter.Fill(Ds, "fatura")

        If Ds.Tables("fatura").Rows.Count > 0 Then
            ' Same spreading as for products: for example, 3 invoices give about 33.3 points each,
            ' and the clamp below keeps the sum at or under 100.
            incremento = 100 / Ds.Tables("fatura").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In Ds.Tables("fatura").Rows
            contaregistros = contaregistros + 1
            Label2.Text = contaregistros

            ' Set by a Yes on the cancel prompt for the previous invoice; the loop is left and the
            ' number that was not processed is logged.
            If erro = 2 Then
                Call MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Operação cancelada pelo operador, fatura " & row("número")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then contador = 100

            ProgressBar1.Value = contador

            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try

                InserirFatura(row)
                ' After a successful insert the key held in ws_opção is replaced by this word for
                ' later error messages.
                ws_opção = "Incluindo"
                incluidos = incluidos + 1

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro incluindo fatura: " & row("número") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            Try

                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " Nota Fiscal: " & row("número") & " " & Err.Description)

                ' Answering Yes (6) marks the run as cancelled; answering No leaves erro at 1 and
                ' the loop continues.
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = 6 Then
                    erro = 2
                End If

                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo Nota Fiscal: " & row("número") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        ' Adds the invoice total to the shared summary in mensagem.
        mensagem = mensagem & "Notas fiscais, foram incluídos " & incluidos & " registros" & vbCrLf
    End Sub
    Sub IncluirItensDaNota()
        Me.Label1.Text = "Verificando Itens da nota fiscal, aguarde..."
        Me.Label2.Text = ""

        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0

        ''Primeiro vamos pegar o ultimo item da nota do GarmeVio
        MySql = "select max(númerodanota) as número from itensnota "
        ' The maximum here is taken over the note number, not over any item key.
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' With CloseConnection, closing this reader also closes the connection it came from.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If IsDBNull(MyDR("número")) Then
                    ' No items stored yet: 0 lets every item whose note number is above 0 through.
                    ws_opção = 0
                Else
                    ws_opção = MyDR("número")
                End If

            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último item da nota. " & Err.Description)
        End Try

        ''Agora vamos buscar somente os itens de nota de número maior que o verificado
        Dim MyAdapter As New OleDbDataAdapter("SELECT * from itensnota where númerodanota > ?", Conexao)
        ' Items are chosen by their note number, so only items belonging to notes newer than the
        ' newest stored note are fetched.
        MyAdapter.SelectCommand.Parameters.AddWithValue("@numero", If(ws_opção, ""))
        Dim Ds As New DataSet
        MyAdapter.Fill(Ds, "itensnota")

        If Ds.Tables("itensnota").Rows.Count > 0 Then
            ' With 200 items each row adds 0.5; the loop below relies on this value being computed
            ' before it starts.
            incremento = 100 / Ds.Tables("itensnota").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In Ds.Tables("itensnota").Rows
            contaregistros = contaregistros + 1
            Label2.Text = contaregistros

            ' A Yes on the previous row's cancel prompt ends the loop here, logging the note
            ' number of the row left unprocessed.
            If erro = 2 Then
                Call MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Operação cancelada pelo operador, fatura " & row("númerodanota")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then contador = 100

            ProgressBar1.Value = contador

            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try

                InserirItemDaNota(row)
                ws_opção = "Incluindo"
                incluidos = incluidos + 1

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro incluindo item da nota: " & row("númerodanota") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            Try

                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " Itens da  Nota Fiscal: " & row("númerodanota") & " " & Err.Description)

                ' 6 is the Yes answer; erro = 2 is then seen at the top of the next iteration.
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = 6 Then
                    erro = 2
                End If

                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo item da nota Fiscal:  " & row("númerodanota") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        ' Appends the item total to the shared summary.
        mensagem = mensagem & "Itens da nota, foram incluídos " & incluidos & " registros" & vbCrLf
    End Sub
    Sub IncluirMovimentos()
        ''Atualizando Movimentos
        Me.Label1.Text = "Verificando movimento de vendas, aguarde..."
        Me.Label2.Text = ""

        erro = 0
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0

        ''Primeiro vamos pegar o ultimo Movimento do GarmeVio
        MySql = "select max(data) as data from movimento "
        ' The most recent date stored through ConexaoGarmevio is the cut-off for new movements.
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' Closing this reader also closes its connection because of CloseConnection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Concatenating with an empty string turns a NULL maximum into an empty string, so
                ' no IsDBNull test is needed here.
                ws_opção = MyDR("data") & ""
            End If
            FecharLeitorBackup()

        Catch ex As Exception
            MsgBox("Erro verificando último movimento. " & Err.Description)
        End Try

        ''Agora vamos buscar somente os movimentos de data maior que a verificada
        Dim MyAdapter As New OleDbDataAdapter("SELECT * from movimento where data > ?", Conexao)
        ' The cut-off date travels as the only positional parameter; an empty table leaves it as
        ' an empty string.
        MyAdapter.SelectCommand.Parameters.AddWithValue("@data", If(ws_opção, ""))
        Dim Ds As New DataSet
        MyAdapter.Fill(Ds, "movimento")

        If Ds.Tables("movimento").Rows.Count > 0 Then
            ' Same progress spreading as the other routines, e.g. 40 movements give 2.5 points
            ' each.
            incremento = 100 / Ds.Tables("movimento").Rows.Count
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If

        For Each row As DataRow In Ds.Tables("movimento").Rows
            contaregistros = contaregistros + 1
            Label2.Text = contaregistros

            ' Checked before processing so a cancellation from the previous movement stops the
            ' loop and logs the document number.
            If erro = 2 Then
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema OFF-Line - Operação cancelada pelo operador, movimento " & row("numdoc")), App_Path() & "LOGBackup.dat")
                Exit For
            End If

            contador = contador + incremento
            If contador > 100 Then contador = 100

            ProgressBar1.Value = contador

            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try

                InserirMovimento(row)
                ' After the first successful insert, error messages show this word instead of the
                ' cut-off date.
                ws_opção = "Incluindo"
                incluidos = incluidos + 1

            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                Call MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro incluindo movimento: " & row("numdoc") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            ' Logs the running total after each movement, not once at the end.
            Call MeuLog.log(String.Format(Now & " - Garmevio - OFF-Line - Foram incluídos: " & incluidos) & " movimentos.", App_Path() & "LOGBackup.dat")

            Try

                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                erro = 1
                ' Unlike the other routines, this message also shows the text held in MySql.
                MsgBox("Erro " & ws_opção & " Nota Fiscal: " & row("numdoc") & " " & MySql & " " & Err.Description)

                ' A Yes answer (6) sets erro = 2, which ends the loop on the next row.
                If MsgBox("Deseja cancelar esta operação?", vbInformation + vbYesNo) = 6 Then
                    erro = 2
                End If

                Call MeuLog.log(String.Format(Now & " - Sistema - OFF-Line - Erro inserindo Nota Fiscal: " & row("número") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")

            End Try

        Next

        ' Adds the movement total to the shared summary built up by all four routines.
        mensagem = mensagem & "Movimentos, foram incluídos " & incluidos & " registros" & vbCrLf
    End Sub

End Class
