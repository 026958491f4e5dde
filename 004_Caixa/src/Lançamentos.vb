' Fills the grid with the caixa entries of the day chosen on the Caixa form and closes on Escape.
Imports System.Data.OleDb

''' <summary>The caixa entries of the till's day.</summary>
Public Class Lançamentos

    Private Sub Lançamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabela As New DataTable
        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' The day is a half-open range: for 05/03 the rows run from 05/03 00:00 up to, but not
            ' including, 06/03 00:00, so entries with a time of day still count.
            da = New OleDbDataAdapter("select lançamento, data, DC, recebimento, documento, valor, operador, obs from caixa where data >= ? and data < ? order by lançamento", Conexao)
            da.SelectCommand.Parameters.AddWithValue("?", Caixa.DataDoCaixa.Value.Date)
            da.SelectCommand.Parameters.AddWithValue("?", Caixa.DataDoCaixa.Value.Date.AddDays(1))
            da.Fill(tabela)
        Catch ex As Exception
            MsgBox("Erro lendo lançamentos do caixa. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' The table is bound even after an error, so the grid then shows no rows.
        dgvLançamentos.DataSource = tabela
    End Sub

    Private Sub Lançamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
