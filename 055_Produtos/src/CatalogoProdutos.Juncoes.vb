Imports System.Data.OleDb

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the saved product into the branch open on ConexaoSQL: the insert where
    ''' VerificarCadastroProduto did not find it there, the update where it did.
    ''' </summary>
    Private Sub VerificarProduto_Lojas(ByVal SQL As OleDbCommand)
        If LeuProduto <> (ws_opção = "Alterar") Then
            Atualizadas = Atualizadas & "*** Produto não atualizado em: " & NomeDaFilial & vbNewLine
            Exit Sub
        End If
        SQL.Connection = ModuloProduto.ConexaoSQL
        SQL.ExecuteNonQuery()
        Atualizadas = Atualizadas & "Produto atualizado na filial: " & NomeDaFilial & vbNewLine
    End Sub

    ''' <summary>
    ''' The ACBr monitor's folder, from [NotaFiscal]PathAcBrNfeMonitor, and its command files.
    ''' </summary>
    Public Sub VerificarACBR()
        PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200).Trim
        If PathAcBrNfeMonitor = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"
        PathSaiNfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"
    End Sub

    ''' <summary>Totals beside the stock boxes: the open orders (Button5) and the warehouse (Button6).</summary>
    Private Sub Button5_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        VerificarPedidosEmAberto(txtCodigo.Text.Trim)
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        VerificarPedidosGalpão(txtCodigo.Text.Trim)
    End Sub

    ''' <summary>
    ''' The internal barcode: "2000000" and the product code with the EAN-13 check digit, as the bulk change makes it;
    ''' a barcode the product already has stays.
    ''' </summary>
    Private Sub Button3_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        If txtCodigo.Text.Trim = "" Or txtCodBarras.Text.Trim <> "" Then Exit Sub
        For digito As Integer = 0 To 9
            If Ean13("2000000" & txtCodigo.Text.Trim & digito) Then
                txtCodBarras.Text = "2000000" & txtCodigo.Text.Trim & digito
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Opens the product's picture with its program, as the product search does.</summary>
    Private Sub Button4_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        If txtFigura.Text.Trim = "" Then Exit Sub
        Try
            Process.Start(App_Path() & "figuras\" & txtFigura.Text.Trim)
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' "Preço Site": every size of the product in txtCodigo takes the site price, as GradeAlterar sets one, and the
    ''' grid of sizes is shown again.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        MySql = "Update grade set preço = ? where código = ?"
        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@preco", CDbl(txtPreçoSite.Text))
            cmd.Parameters.AddWithValue("@codigo", txtCodigo.Text)
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
            Conexao.Close()
            VerificarDataGridviewGrade()
        Catch ex As Exception
            MsgBox("Erro atualizando grade: " & Err.Description)
        End Try
    End Sub

    ''' <summary>A size's price: GradeAlterar saves the row's id and price for the product in txtCodigo.</summary>
    Private Sub DataGridViewGrade_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewGrade.CellDoubleClick
        If DataGridViewGrade.SelectedRows.Count > 0 Then
            GradeAlterar.id.Text = DataGridViewGrade.SelectedRows(0).Cells("id").Value
            GradeAlterar.Valor.Text = DataGridViewGrade.SelectedRows(0).Cells("preço").Value
            GradeAlterar.Show()
        End If
    End Sub
End Class
