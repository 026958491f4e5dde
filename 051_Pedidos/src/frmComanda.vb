' Asks for a comanda number for the current order and stores it in the shared NumComanda. When the
' order has no items yet, it looks up an existing order by that comanda and loads its number into
' frmTelaPedidos. GravaNComanda writes the typed comanda to the order number captured when the
' form loaded.
Imports System.Data.OleDb

Public Class frmComanda
    Private Pedido As String
    Private Opedidos As New Pedidos.BLL.Pedidos
    Private ListadePedidos As New List(Of Pedidos.Model.Pedidos)

    Private Sub frmComanda_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Pedido = frmTelaPedidos.nPedido
        txtNComanda.Clear()
    End Sub

    Private Sub txtNComanda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNComanda.KeyDown


        If e.KeyCode = Keys.Escape Then 'Ao Pressionar a Tecla Esc(ESCAPE) Sai da Tela sem Gravar anotação.
            NumComanda = ""
            Me.Close()
        End If
        If e.KeyCode = Keys.Enter Then
            ' An empty box leaves the form open and NumComanda unchanged.
            If txtNComanda.Text = "" Then
                Return
            End If
            NumComanda = Trim(txtNComanda.Text)


            If Val(frmTelaPedidos.lblTotalItens.Text) = 0 Then


                ListadePedidos = Opedidos.ConsultarPedidoComanda(txtNComanda.Text)

                If (Not ListadePedidos Is Nothing) Then
                    frmTelaPedidos.txtPedNumTB1.Text = ListadePedidos(0).Número
                Else
                    MsgBox("Comanda Não Encontrada.")
                End If

            End If
            Me.Close()

        End If
    End Sub

    Public Sub GravaNComanda()

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        ' OleDb binds ? parameters by position, not by name, so the AddWithValue calls must stay
        ' in this order: comanda first, order number second.
        Sql = "update Pedidos set SeuPedido = ? where número = ?"
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@SeuPedido", txtNComanda.Text)
            cmd.Parameters.AddWithValue("@número", Pedido)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    Private Sub txtNComanda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNComanda.TextChanged

    End Sub
End Class
