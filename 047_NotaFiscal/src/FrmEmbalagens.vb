''' <summary>The kinds of packing (table embalagens) that the invoice offers for its volumes.</summary>
Public Class FrmEmbalagens

    Private Sub FrmEmbalagens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim da As New OleDb.OleDbDataAdapter("select descrição from embalagens order by descrição", ConnectionString)
        Dim dt As New DataTable
        Try
            da.Fill(dt)
            DataGridView1.DataSource = dt
        Catch ex As Exception
            MsgBox("Erro na Busca de Embalagens. " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
