' Changes the price of one row in the grade table for the product open in CatalogoProdutos.
' Button1 writes the Valor text to the row that matches that product's code and the id field,
' refreshes the catalog's grade grid, logs the change and closes. Button2 closes without saving.
' Queries go through the shared MySql, Conexao and cmd variables.
Imports System.Data.OleDb

Public Class GradeAlterar

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MySql = " Update grade set preço = ? " _
                & "where código = ? " _
                & "and id = ?"
        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb binds ? placeholders by position, not by name, so these three must be added in
            ' the SQL's order: price, code, id. A comma in the price is turned into a dot, so
            ' "12,50" is sent as the text "12.50".
            cmd.Parameters.AddWithValue("@preco", Valor.Text.Replace(",", "."))
            cmd.Parameters.AddWithValue("@codigo", CatalogoProdutos.txtCodigo.Text)
            cmd.Parameters.AddWithValue("@id", id.Text)
            cmd.Connection.Open()
            ' The affected row count is not read, so when no row matches, the grid is still
            ' refreshed, the change logged and the form closed.
            cmd.ExecuteNonQuery()
            CatalogoProdutos.VerificarDataGridviewGrade()
            ' The user name is padded with spaces to 20 characters: a 3-letter name gets 17
            ' spaces, and Math.Max keeps longer names from giving a negative count.
            MeuLog.log(String.Format("{0}", CStr(Now) & " - Produto - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) _
                                     & " - atualizando grade, produto. " & CatalogoProdutos.txtCodigo.Text & " id: - " & id.Text & " valor: " & Valor.Text), PastaSistema & "LOGWALLEG.dat")
            Me.Close()
        Catch ex As Exception
            MsgBox("Erro atualizando grade: " & Err.Description)
            MeuLog.log(String.Format("{0}", CStr(Now) & " - Erro Produto       - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) _
                                     & " - atualizando grade, produto. " & CatalogoProdutos.txtCodigo.Text & " id: - " & id.Text & " " & Err.Description), PastaSistema & "LOGWALLEG.dat")
        Finally
            ' The grid's refresh puts its own connection in Conexao: the command still holds this one.
            cmd.Connection.Close()
        End Try
    End Sub

    Private Sub GradeAlterar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Valor.SelectAll()
    End Sub
End Class
