''' <summary>
''' Opens the cash register for the date chosen on the main Caixa form by inserting a credit entry
''' labelled "Saldo Inicial" that carries the typed opening balance. The Confirm button and the
''' Enter key in the balance box follow the same path. They ask the Caixa form to check for an
''' existing opening, stop if the shared CaixaAberto flag is set, confirm a zero opening when the
''' box is empty, call SaldoInicial, check again and close. SaldoInicial works through the shared
''' Conexao, cmd and MyDR objects.
''' </summary>
Public Class frmAberturaCaixa

    Private Sub frmAberturaCaixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The entry itself is dated from the Caixa form's DataDoCaixa, not from this box.
        TextData.Text = Today
    End Sub

    ''' <summary>
    ''' Works in two phases, reading the next entry number and then inserting, and opens the
    ''' connection before each phase.
    ''' </summary>
    Private Sub SaldoInicial()

        Log(Now & " " & "Abrindo Caixa ", App_Path() & "logCaixa.txt")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        MySql = "select max(Lançamento) as CodigoMax from Caixa "

        Dim CodigoMax As Integer

        Try
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            ' With CloseConnection, closing MyDR also closes Conexao, which is why the insert
            ' phase reopens it.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' A MAX over an empty table returns one row holding NULL, so CodigoMax becomes 1; if
            ' the highest existing Lançamento is 41, it becomes 42.
            If MyDR.HasRows Then
                If MyDR.Read Then
                    If IsDBNull(MyDR("CodigoMax")) Then ' não tem registros na tabela
                        CodigoMax = 1
                    Else
                        CodigoMax = MyDR("CodigoMax") + 1
                    End If
                Else
                    CodigoMax = 1
                End If
            Else
                CodigoMax = 1
            End If
            MyDR.Close()
        Catch ex As Exception
            ' On a read failure nothing is inserted, but the callers still check again and close
            ' the form.
            MsgBox("Erro Durante Leitura da Tabela: " & Err.Description & "", MsgBoxStyle.Critical)
            Conexao.Close()
            Exit Sub
        End Try

        ' An empty balance is stored as 0, so the Valor values in the insert are never blank.
        If TextSaldo.Text = "" Then
            TextSaldo.Text = 0
        End If

        ' The SQL branch turns a decimal comma into a period, so "150,75" is sent as 150.75, and
        ' puts lançamento last; the other branch sends the text as typed with short-date dates.
        If TipoBcoDados = "SQL" Then

            Sql = " INSERT INTO Caixa( Data, DC, Recebimento, Valor,documento,banco,agência,vencto,pedidos,movto,valorrecebido,operador,obs,lançamento)"
            ' Valor and valorrecebido both receive the balance, and vencto repeats the entry date.
            Sql = Sql & " values ('" & ConverteDataSQL(My.Forms.Caixa.DataDoCaixa.Value) & "' ,'C', 'Saldo Inicial', '" & TextSaldo.Text.Replace(",", ".").Replace("'", "''") & "',' ',' ',' ','" & ConverteDataSQL(My.Forms.Caixa.DataDoCaixa.Value) & "',' ',' ','" & TextSaldo.Text.Replace(",", ".").Replace("'", "''") & "',' ',' '," & CodigoMax & ")"

        Else

            Sql = " INSERT INTO Caixa(lançamento, Data, DC, Recebimento, Valor,documento,banco,agência,vencto,pedidos,movto,valorrecebido,operador,obs)"
            Sql = Sql & " values (" & CodigoMax & " ,'" & FormatDateTime(My.Forms.Caixa.DataDoCaixa.Value, DateFormat.ShortDate) & "' ,'C', 'Saldo Inicial','" & TextSaldo.Text.Replace("'", "''") & "',' ',' ',' ','" & FormatDateTime(My.Forms.Caixa.DataDoCaixa.Value, DateFormat.ShortDate) & "',' ',' ','" & TextSaldo.Text.Replace("'", "''") & "',' ',' ')"

        End If


        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.ExecuteNonQuery()
            MsgBox("Operação concluída.", MsgBoxStyle.Information)

            ' Logged only after the insert succeeds.
            Log(Now & " " & "Abriu Caixa, Saldo: " & TextSaldo.Text, App_Path() & "logCaixa.txt")

        Catch ex As Exception
            MsgBox("Erro Durante abertura de caixa: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        End Try

        Conexao.Close()



    End Sub

    Private Sub TextSaldo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextSaldo.KeyPress
        ' Drops the key whenever SoNumeros returns 0 for its code.
        If SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TextSaldo_TextChanged(sender As Object, e As EventArgs) Handles TextSaldo.TextChanged
        TextBoxMoeda(TextSaldo)
    End Sub

    Private Sub cmdCancelarAberturaCaixa_Click(sender As Object, e As EventArgs) Handles cmdCancelarAberturaCaixa.Click
        Close()
    End Sub

    Private Sub TextData_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextData.KeyPress
        If Sonada(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    Private Sub TextSaldo_KeyDown(sender As Object, e As KeyEventArgs) Handles TextSaldo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Refreshes CaixaAberto first so a second opening for the same date is refused.
            My.Forms.Caixa.VerificarAberturaCaixa()
            If CaixaAberto = True Then
                MsgBox("Atenção! Caixa para esta data, já esta aberto, operação cancelada.", MsgBoxStyle.Question)
                Exit Sub
            End If
            If TextSaldo.Text = "" Then

                If MsgBox("Iniciar o Caixa Com Valor de R$ 0,00 ?", MsgBoxStyle.YesNo, "Abre o Caixa?") = MsgBoxResult.Yes Then
                    SaldoInicial()
                End If

                ' Waits one second before checking again; the form closes even if the user
                ' answered No.
                System.Threading.Thread.Sleep(1000)

                My.Forms.Caixa.VerificarAberturaCaixa()
                Me.Close()
                Exit Sub

            End If
            SaldoInicial()

            My.Forms.Caixa.VerificarAberturaCaixa()
            Me.Close()
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Same flow as pressing Enter in the balance box, but the zero-balance prompt also shows the
    ''' question icon.
    ''' </summary>
    Public Sub cmdConfirmaAberturaCaixa_Click(sender As Object, e As EventArgs) Handles cmdConfirmaAberturaCaixa.Click

        My.Forms.Caixa.VerificarAberturaCaixa()

        If CaixaAberto = True Then
            MsgBox("Atenção! Caixa para esta data, já esta aberto, operação cancelada.", MsgBoxStyle.Question)
            Exit Sub
        End If
        If TextSaldo.Text = "" Then
            If MsgBox("Iniciar o Caixa Com Valor de R$ 0,00 ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Abre o Caixa?") = MsgBoxResult.Yes Then
                SaldoInicial()
            End If

            System.Threading.Thread.Sleep(1000)

            My.Forms.Caixa.VerificarAberturaCaixa()
            Me.Close()
            Exit Sub


        End If
        SaldoInicial()
        My.Forms.Caixa.VerificarAberturaCaixa()
        Me.Close()


    End Sub

End Class
