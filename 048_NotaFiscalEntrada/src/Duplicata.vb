Imports System.Data.OleDb
''' <summary>
''' One instalment (duplicatasin) of the invoice open in NotaFiscalEntrada: number, due date and
''' value. TxtDuplicata keeps the number the row was opened with, the key of the update.
''' </summary>
Public Class Duplicata

    Private Sub Gravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gravar.Click
        MySql = "update duplicatasin set duplicata=?, vencto=?, valor=? where codfor=? and nfiscal=? and duplicata=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@duplicata", Trim(Txtdocumento.Text))
        cmd.Parameters.AddWithValue("@vencto", TxtData.Value.ToShortDateString)
        cmd.Parameters.AddWithValue("@valor", Trim(TxtValor.Text))
        cmd.Parameters.AddWithValue("@codfor", Val(NotaFiscalEntrada.CodFor.Text))
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscalEntrada.NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@duplicataAnterior", Trim(TxtDuplicata.Text))
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Gravação da Duplicata: " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        NotaFiscalEntrada.VisualizarCondiçãoPagto()
        Me.Close()
    End Sub

    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        Me.Close()
    End Sub

End Class
