''' <summary>
''' Stores the commission values for the current order's salesperson and representative in shared
''' variables when the user confirms. On load, the salesperson is copied from the order screen and
''' locked. On confirm, the representative's code is looked up by name before the form closes.
''' </summary>
Public Class frmComissaoPedido

    Private Sub frmComissaoPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboxVendedorComissao.Text = frmTelaPedidos.cboxVendedorTB1.Text
        cboxVendedorComissao.Enabled = False
        cboxRepresentanteComissao.SelectedIndex = cboxRepresentanteComissao.SelectionStart

    End Sub

    Private Sub cmdConfirmaComissao_Click(sender As Object, e As EventArgs) Handles cmdConfirmaComissao.Click
        ' Empty boxes are stored as "0" rather than as empty text.
        If txtComissaoVendedor.Text = "" Then
            ComissaoVendedor = "0"
        Else
            ComissaoVendedor = txtComissaoVendedor.Text
        End If
        If txtComissaoRepresentante.Text = "" Then
            ComissaRepresetante = "0"
        Else
            ComissaRepresetante = txtComissaoRepresentante.Text

        End If
        Sql = "Select código from vendedores where nome = ?"
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", cboxRepresentanteComissao.Text)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When no representative has that name, the previously held code stays unchanged.
            If MyDR.Read() Then
                CodigoDoRepresetante = MyDR("código")
            End If

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
        End Try
        Me.Close()
    End Sub
End Class
