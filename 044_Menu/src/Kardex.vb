' Builds a daily stock snapshot: on load it looks for stock rows dated today and, if none exist,
' shows itself and stores each product's current stock and average cost under today's date.
' Control runs Kardex_Load, VerificarKardex, ProcessarKarkdex, then ProcessarRegistros. These
' share module-level MyDR, cmd, MySql, the connections and ws_erro, and ProcessarRegistros reads
' the product reader that ProcessarKarkdex opened. Any error deletes today's rows so the next
' start rebuilds them; success writes today's date to the ini.
Imports System.Data.OleDb
Public Class Kardex

    ''' <summary>
    ''' Per-product working values, overwritten on each row of the loop; afterwards they hold the
    ''' last product read.
    ''' </summary>
    Public Estoque As Double
    Public Anterior As Double
    Public Entradas As Double
    Public Saídas As Double
    Public custo As Double

    ''' <summary>
    ''' The form closes right after the check, so it is only visible while a snapshot is being
    ''' built.
    ''' </summary>
    Public Sub Kardex_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        VerificarKardex()
        Me.Close()

    End Sub

    Private Sub ProgressBar1_Click(sender As Object, e As EventArgs) Handles ProgressBar1.Click


    End Sub

    Public Sub VerificarKardex()

        ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)
        If ConexaoEstoque.State = ConnectionState.Closed Then
            ConexaoEstoque.Open()
        End If
        ' Access date literal written month first between # delimiters, matching only rows stamped
        ' with today's date.
        MySql = "select * from estoque where data =#" & Format(Date.Today, "MM-dd-yyyy") & "#"
        cmd = New OleDbCommand(MySql, ConexaoEstoque)
        Try
            If ConexaoEstoque.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Today's snapshot already exists, so nothing is rebuilt; the Finally block still
            ' closes the connection.
            If MyDR.HasRows Then
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Verificação na Leitura do Kardex. " & Err.Description, vbCritical)

        Finally
            If ConexaoEstoque.State = ConnectionState.Open Then
                ConexaoEstoque.Close()
            End If

        End Try

        ' Shown before processing so the progress bar and title counter are visible during the
        ' loop.
        Show()
        ProcessarKarkdex()

    End Sub

    Private Sub ProcessarKarkdex()

        Conexao = New OleDbConnection(ConnectionString)

        ' Reset so the Finally block judges only this run.
        ws_erro = 0
        MySql = "select * from produtos order by estoque_codigo"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then
                cmd.Connection.Open()
            End If
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.HasRows Then
                Me.Cursor = Cursors.WaitCursor
                ProcessarRegistros()
                Me.Cursor = Cursors.Default

            Else
                MsgBox("Registro de produtos não encontrado ( Kardex )", vbCritical)
            End If

        Catch ex As Exception
            MsgBox("Erro durante leitura da tabela produtos ( Kardex ) " & Err.Description, vbCritical)
            ws_erro = 1
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            If ConexaoEstoque IsNot Nothing AndAlso ConexaoEstoque.State = ConnectionState.Open Then
                ConexaoEstoque.Close()
            End If
            ' ws_erro is 1 if reading products failed here or any insert failed in
            ' ProcessarRegistros; deleting today's rows makes the next VerificarKardex find none
            ' and rebuild.
            If ws_erro = 1 Then
                MsgBox("Atenção!! Kardex finalizado com erros, necessário reprocessar, feche o sistema e abra novamente.", vbCritical)
                ExcluirKardex()
            Else
                MsgBox("Kardex Finalizado.", vbInformation)
                EscreveIni("Geral", "DataEstoque", Date.Today)

            End If

        End Try

    End Sub
    Private Sub ExcluirKardex()

        Sql = " delete * from estoque where data =#" & Format(Date.Today, "MM-dd-yyyy") & "#"
        ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)
        If ConexaoEstoque.State = ConnectionState.Closed Then
            ConexaoEstoque.Open()
        End If
        cmd = New OleDbCommand(Sql, ConexaoEstoque)

        Try
            cmd.CommandText = Sql
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro excluindo Kardex: " & Err.Description)

        Finally
            ' Runs whether or not the delete succeeded, so the confirmation message also appears
            ' after an error.
            ConexaoEstoque.Close()
            MsgBox("Kardex excluído", vbInformation)
        End Try

    End Sub


    Private Sub ProcessarRegistros()
        Dim progressamax As Double
        Dim progressamin As Double = 0
        Dim valormax As Double
        Dim valormin As Double = 0
        Dim Errors As Double = 0

        valormax = VerificarQuantidadeRegistros("estoque_codigo", "produtos")

        progressamax = valormax
        ' Converted to percent per row: 400 products give 0.25 per row.
        valormax = 100 / valormax

        ProgressBar1.Maximum = 100
        ProgressBar1.Minimum = 0

        ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)
        If ConexaoEstoque.State = ConnectionState.Closed Then
            ConexaoEstoque.Open()
        End If

        ws_erro = 0
        Errors = 0
        Do While MyDR.Read()
            ' Set before adding the step, so it stays below 100 inside the loop: with 400 rows the
            ' last value assigned is 99.75.
            ProgressBar1.Value = progressamin
            progressamin += valormax
            valormin += 1
            Application.DoEvents()
            Refresh()
            Show()

            'Inicializando var
            If IsDBNull(MyDR("estoque_anterior")) Then
                Anterior = 0
            Else
                Anterior = (MyDR("estoque_anterior"))
            End If
            If IsDBNull(MyDR("entradas")) Then
                Entradas = 0
            Else
                Entradas = (MyDR("entradas"))
            End If
            If IsDBNull(MyDR("saídas")) Then
                Saídas = 0
            Else
                Saídas = (MyDR("saídas"))
            End If
            If IsDBNull(MyDR("estoque_customédio")) Then
                custo = 0
            Else
                custo = (MyDR("estoque_customédio"))
            End If
            ' Current stock is previous plus inflows minus outflows, e.g. 10 + 5 - 3 = 12.
            Estoque = ((Anterior) + (Entradas)) - (Saídas)

            Dim codigo As String = Trim(CStr(MyDR("estoque_codigo")))
            ' Positional OleDb parameters: they must be added in the same order as the column
            ' list.
            MySql = " insert into estoque(produto,data,atual,custo) " &
                        "values (?,?,?,?)"

            Try
                cmd = New OleDbCommand(MySql, ConexaoEstoque)
                cmd.Parameters.AddWithValue("?", codigo)
                cmd.Parameters.Add("?", OleDbType.Date).Value = Date.Today
                ' CStr formats with the current culture, so the decimal separator in these values
                ' follows system settings.
                cmd.Parameters.AddWithValue("?", CStr(Estoque))
                cmd.Parameters.AddWithValue("?", CStr(custo))
                cmd.ExecuteNonQuery()


            Catch ex As Exception

                ' Replaces rather than appends, so only the latest failure is shown.
                TxtOcorrencias.Text = "Erro na Leitura do Produto: " & MyDR("estoque_codigo") & " " & Err.Description & vbCrLf
                ws_erro = 1
                Errors += 1
            End Try
            Text = "Kardex " & valormin & " de " & progressamax

            ' A failed insert skips only that product; the eleventh failure ends the loop.
            If Errors > 10 Then

                MsgBox("Ocorreram erros durante realização do Kardex, entrar em contato com o suporte, erro :" & TxtOcorrencias.Text, vbCritical)
                Exit Do

            End If

        Loop

        ProgressBar1.Value = 100
        ConexaoEstoque.Close()



    End Sub

End Class
