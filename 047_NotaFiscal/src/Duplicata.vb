''' <summary>
''' One instalment of the invoice (from the instalment grid): changes its due date and value in
''' wduplicatas.
''' </summary>
Public Class Duplicata

    ''' <summary>
    ''' The row is matched on both the instalment number and the note number shown on the NotaFiscal
    ''' form, so the same instalment number on another note is left alone. CDec needs a numeric
    ''' value in TxtValor.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "update wduplicatas set vencto=?, valor=? where duplicata=? and notafiscal=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", TxtData.Value.Date)
        cmd.Parameters.AddWithValue("?", CDec(TxtValor.Text))
        cmd.Parameters.AddWithValue("?", Trim(TxtDuplicata.Text))
        cmd.Parameters.AddWithValue("?", Trim(My.Forms.NotaFiscal.NúmeroDaNota.Text))
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Gravação de Duplicatas: " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
        ' The note form's payment view is refreshed, and this window closes, whether or not the
        ' update succeeded.
        My.Forms.NotaFiscal.VisualizarCondiçãoPagto()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
