' Records a payment against an order in PedidosPagos and shows how much is still owed. Load sums
' the payments already stored for the order number and subtracts them from the order value. The
' save button inserts one row, logs it and closes the form. Both handlers share module-level
' MySql, cmd, Conexao and MyDR, and saving reuses the connection that Load created.
Imports System.Data.OleDb
Public Class FrmPedidosPagos

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            MySql = "INSERT INTO PedidosPagos ( número, valor, data, documento, status )"
            MySql = MySql & "VALUES ( @número, @valor, @data, @documento, @status )"
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb binds parameters by position, not by name, so they must be added in the column
            ' order of the INSERT.
            cmd.Parameters.AddWithValue("@número", Me.txtnúmeropedido.Text)
            cmd.Parameters.AddWithValue("@valor", Me.txtPagamento.Text).DbType = DbType.Currency
            cmd.Parameters.AddWithValue("@data", Me.txtDataPagamento.Text).DbType = DbType.Date
            cmd.Parameters.AddWithValue("@documento", Me.TxtDocumento.Text)
            cmd.Parameters.AddWithValue("@status", 0)
            cmd.ExecuteNonQuery()
            MeuLog.log(String.Format(Now & " - Pagamento do Pedido: " & Me.txtnúmeropedido.Text & " " & MySql), App_Path() & "LOGwalleg.dat")

        Catch
            ' The bare Catch leaves the error details in Err.Description.
            MsgBox("Erro Atualizando Pagamento do Pedido: " & Me.txtnúmeropedido.Text & " " & Err.Description, MsgBoxStyle.Information)
            MeuLog.log(String.Format(Now & " - Erro Atualizando Pagamento do Pedido: " & Me.txtnúmeropedido.Text & " " & Err.Description & " " & MySql), App_Path() & "LOGwalleg.dat")
        Finally

        End Try

        ' Reached after success or error; the form closes either way.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        Me.Close()
    End Sub

    Private Sub FrmPedidosPagos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MySql = " select sum(valor) as Soma from pedidospagos where número = @número"
        Conexao = New OleDbConnection(ConnectionString)
        Try

            cmd = New OleDbCommand(MySql, Conexao)
            ' CLng throws on a non-numeric order number, so the balance is left blank.
            cmd.Parameters.AddWithValue("@número", CLng(txtnúmeropedido.Text))
            cmd.Connection.Open()
            ' CloseConnection makes MyDR.Close also close Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' SUM over no matching rows returns one NULL row, hence the IsDBNull check; e.g. value
            ' 100.00 with payments 30 and 45.5 gives Soma 75.5 and balance 24.50.
            If MyDR.Read Then
                If IsDBNull(MyDR.Item("soma")) Then
                    Me.txtSaldoAPagar.Text = FormatNumber(Me.TxtValorPedido.Text, 2)
                Else
                    Me.txtSaldoAPagar.Text = FormatNumber(Me.TxtValorPedido.Text - MyDR.Item("soma"), 2)
                End If
            Else
                Me.txtSaldoAPagar.Text = FormatNumber(Me.TxtValorPedido.Text, 2)
            End If
            MyDR.Close()

        Catch ex As Exception
            MsgBox("Erro na Leitura do Pedido Pago. " & ex.Message.ToString, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        ' Focus moves to the payment box even after a read error.
        Me.txtPagamento.Focus()
    End Sub
End Class
