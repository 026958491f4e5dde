' Fills the report screen's five filter combos from lookup tables. Printing is left to the order
' screen's ImprimindoRelatórioPedidoA4, reached through that form's default instance.
Imports System.Data.OleDb

''' <summary>The filters of the orders report (ImprimindoRelatórioPedidoA4 on the order screen).</summary>
Public Class FrmRelatóriosPedidos

    Private Sub FrmRelatóriosPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar(ComboVendedor, "select código, nome from vendedores order by nome", "nome", "código")
        Carregar(ComboRegião, "select codigo, descricao from regiao order by descricao", "descricao", "codigo")
        Carregar(ComboTransportadora, "select código, empresa from transportadora order by empresa", "empresa", "código")
        Carregar(ComboTipo, "select codigo, Tipo from TipoPedido order by Tipo", "Tipo", "codigo")
        Carregar(ComboStatus, "select codigo, Status from StatusPedido order by Status", "Status", "codigo")
    End Sub

    ''' <summary>
    ''' Each combo shows the column named by texto and yields the one named by valor. If the query
    ''' fails, the error is shown and the combo is still bound, to an empty table. SelectedIndex -1
    ''' leaves every filter unchosen after loading.
    ''' </summary>
    Private Sub Carregar(combo As ComboBox, consulta As String, texto As String, valor As String)
        Dim tabela As New DataTable
        Try
            ' Fill opens and closes the connection itself.
            Using da As New OleDbDataAdapter(consulta, New OleDbConnection(ConnectionString))
                da.Fill(tabela)
            End Using
        Catch ex As Exception
            MsgBox("Erro na Busca de " & combo.Name & ". " & Err.Description, MsgBoxStyle.Critical, "ERRO")
        End Try
        combo.DataSource = tabela
        combo.DisplayMember = texto
        combo.ValueMember = valor
        combo.SelectedIndex = -1
    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        frmTelaPedidos.ImprimindoRelatórioPedidoA4()
    End Sub

    Private Sub BtnSair_Click(sender As Object, e As EventArgs) Handles BtnSair.Click
        Close()
    End Sub
End Class
