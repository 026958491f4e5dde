' Copies new rows of two tables from the Conexao database into the ConexaoGarmevio database, while
' a progress bar and two labels show how far each copy has got. Each procedure first reads the
' highest key already in the destination and loads every source row above it into a DataSet. It
' then walks those rows, calling a per-row insert helper and running the command held in MySql
' against ConexaoGarmevio. Both procedures share the form's counters, the flag erro, ws_opção and
' MySql, so each resets them on entry. Both append a summary line to mensagem rather than
' replacing it.
Imports System.ComponentModel
Imports System.Data.OleDb


Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

#Region "Procedimento de carga  "
    Public Sub IncluirRecebimento()

        Label1.Text = "Verificando Recebimentos, aguarde..."
        Label2.Text = ""

        ' erro is a three-state flag: 0 means no failure, 1 means some row failed and 2 means the
        ' operator asked to cancel. Only 2 stops the loop.
        erro = 0
        incluidos = 0
        Alterados = 0


        contador = 0
        incremento = 0
        contaregistros = 0

        MySql = "select max(emissao) as data from recebimento "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' Closing this reader also closes ConexaoGarmevio, the connection that receives the
            ' copies.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' max() always yields one row. When the destination table is empty it returns NULL,
            ' which the & "" concatenation turns into an empty string. If the lookup throws,
            ' ws_opção keeps its previous value, and that value becomes the cutoff.
            If MyDR.Read = True Then
                ws_opção = MyDR.Item("data") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último recebimento. " & Err.Description)
        End Try


        ' The cutoff comes from ConexaoGarmevio, but rows are read from Conexao. The filter is
        ' strictly greater, so rows with the same emissao as the newest copied one are not loaded
        ' again.
        Dim _da As New OleDbDataAdapter("SELECT * from recebimento where emissao > '" & ws_opção & "'", Conexao)
        Dim _ds As New DataSet
        _da.Fill(_ds, "recebimento")
        ' The division runs only when rows exist, so an empty result leaves incremento at 0 and
        ' the loop body never runs.
        If _ds.Tables("recebimento").Rows.Count > 0 Then

            ' Each row moves the bar forward by an equal share. With 400 rows, incremento is
            ' 100/400 = 0.25, so contador reaches 100 after the last row.
            incremento = 100 / _ds.Tables("recebimento").Rows.Count
            Me.ProgressBar1.Maximum = 100
            Me.ProgressBar1.Minimum = 0

        End If
        For Each dr As DataRow In _ds.Tables("recebimento").Rows

            contaregistros = contaregistros + 1
            Label2.Text = contaregistros
            ' A cancellation chosen after a failed command takes effect here, on the next row.
            ' That row is logged as cancelled by its numerotitulo and is not copied.
            If erro = 2 Then

                MeuLog.log(String.Format("{0}", Now & " - Sistema OFF-Line - Operação cancelada pelo operador, recebimento " & dr.Item("numerotitulo")), App_Path() & "LOGBackup.dat")

                Exit For
            End If
            contador = contador + incremento

            ' Accumulated rounding can push the sum past 100, and this clamp keeps Value within
            ' Maximum.
            If contador > 100 Then contador = 100
            ProgressBar1.Value = contador

            ' Processes pending window messages so the label and the bar repaint during a long
            ' copy on the UI thread.
            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try
                InserirRecebimento(dr)
                ' After the first successful insert, ws_opção no longer holds the cutoff. Later
                ' error messages show "Incluindo" instead.
                ws_opção = "Incluindo"
                ' incluidos counts successful InserirRecebimento calls, whether or not the command
                ' that follows on ConexaoGarmevio succeeds.
                incluidos = incluidos + 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro incluindo recebimento: " & dr.Item("numerotitulo") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

            ' Runs whatever MySql holds on ConexaoGarmevio with no time limit. A failure here is
            ' the only point that offers cancellation.
            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " recebimento: " & MySql & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = vbYes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo recebimento:  - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

        Next
        ' Appends to mensagem, so a caller can collect the totals of several procedures in one
        ' message.
        mensagem = mensagem & "Recebimentos, foram incluídos " & incluidos & " registros" & vbCrLf

End Sub

    ''' <summary>
    ''' Follows the same flow as IncluirRecebimento, but is keyed on CodCli instead of emissao.
    ''' </summary>
    Public Sub IncluirCodOriginal()

        Label1.Text = "Verificando CodOriginal, aguarde..."
        Label2.Text = ""

        erro = 0
        incluidos = 0
        Alterados = 0


        contador = 0
        incremento = 0
        contaregistros = 0

        MySql = "select max(CodCli) as lançamento from CodOriginal "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                ws_opção = MyDR.Item("lançamento") & ""
            End If
            FecharLeitorBackup()
        Catch ex As Exception
            MsgBox("Erro verificando último código original. " & Err.Description)
        End Try


        ' The cutoff is embedded as a quoted literal. CodCli in Conexao is compared against the
        ' highest value found in ConexaoGarmevio.
        Dim _da As New OleDbDataAdapter("SELECT * from CodOriginal where CodCli > '" & ws_opção & "'", Conexao)
        Dim _ds As New DataSet
        _da.Fill(_ds, "CodOriginal")
        If _ds.Tables("CodOriginal").Rows.Count > 0 Then

            ' Same equal-share step as for recebimento. With 3 rows, each row adds about 33.3, and
            ' the clamp below catches any overshoot.
            incremento = 100 / _ds.Tables("CodOriginal").Rows.Count
            Me.ProgressBar1.Maximum = 100
            Me.ProgressBar1.Minimum = 0

        End If
        For Each dr As DataRow In _ds.Tables("CodOriginal").Rows

            contaregistros = contaregistros + 1
            Label2.Text = contaregistros
            ' Checked before the row is processed, so the CodCli logged as cancelled is never
            ' copied.
            If erro = 2 Then

                MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Operação cancelada pelo operador, código original " & dr.Item("CodCli")), App_Path() & "LOGBackup.dat")

                Exit For
            End If
            contador = contador + incremento

            If contador > 100 Then contador = 100
            ProgressBar1.Value = contador

            Application.DoEvents()
            Me.Refresh()
            Me.Show()

            Try
                InserirCodOriginal(dr)
                ws_opção = "Incluindo"
                incluidos = incluidos + 1
            Catch ex As Exception
                erro = 1
                MsgBox("Erro " & ws_opção & " " & Err.Description)
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro incluindo código original: " & dr.Item("CodCli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try
            ' This runs inside the loop, so the log gets one line per row with the running total
            ' instead of a single summary.
            MeuLog.log(String.Format(Now & " - Garmevio - OFF-Line - " & "Foram incluídos: " & incluidos) & " códigos originais.", App_Path() & "LOGBackup.dat")
            Try
                cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                erro = 1
                ' Unlike the recebimento version, this message names the row's CodCli instead of
                ' the MySql text.
                MsgBox("Erro " & ws_opção & " código original: " & dr.Item("CodCli") & " " & Err.Description)
                If MsgBox("Deseja cancelar esta operação?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = vbYes Then
                    erro = 2
                End If
                MeuLog.log(String.Format("{0}", Now & " - Sistema - OFF-Line - Erro inserindo código original: " & dr.Item("CodCli") & " - " & Err.Description & " - " & MySql), App_Path() & "LOGBackup.dat")
            End Try

        Next
        ' Adds this table's total to the same mensagem that IncluirRecebimento writes to.
        mensagem = mensagem & "Códigos originais, foram incluídos " & incluidos & " registros" & vbCrLf

    End Sub
#End Region
End Class
