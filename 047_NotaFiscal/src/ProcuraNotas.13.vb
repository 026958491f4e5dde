' Two buttons open the customer or order of the selected invoice row in a separate program from
' the application folder, passing the trimmed cell value as its one command-line argument.
Imports System.Net.Mail
Imports System.Windows.Forms.DataGridViewButtonColumn
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Data.[SqlClient]
Imports System.Data.Sql
Imports System

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    'AQUI ABRIR PEDIDO 

    Private Sub AbrirCliente_click(sender As Object, e As EventArgs) Handles AbrirCliente.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", vbCritical)


        Else
            ' Dir returns an empty string when the program file is absent, so the click then ends
            ' without a message.
            If Dir(App_Path() & "\clientes.ex", vbNormal) = "" Then
                Exit Sub
            End If

            ' A blank customer cell also ends silently; only a missing selection is reported.
            If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("cliente").Value) = "" Then
                Exit Sub
            End If
            ' Shell starts the program with focus and returns at once without waiting for it.
            Shell(App_Path() & "\clientes.ex " & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("cliente").Value), vbNormalFocus)


        End If
    End Sub

    Private Sub AbrirPedido_click(sender As Object, e As EventArgs) Handles AbrirPedido.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", vbCritical)


        Else
            If Dir(App_Path() & "\pedidos.ex", vbNormal) = "" Then
                Exit Sub
            End If
            If Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("Pedido").Value) = "" Then
                Exit Sub
            End If
            Shell(App_Path() & "\pedidos.ex " & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("pedido").Value), vbNormalFocus)

        End If

    End Sub

End Class
