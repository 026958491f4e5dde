' Edits one volume of an order. It saves the typed dimensions and weights to the PedidosVolume
' table, then sums the total weights of all the order's volumes into the PedidosDetalhe form's
' gross weight box and refreshes that form's grid. A scale button, also reached with F2, runs an
' external jar and loads the weight it writes to Peso.txt into the total weight box. Conexao, cmd,
' MyDR and the SQL strings are fields shared across handlers, so each handler opens and closes the
' connection itself.
Imports System.Data.OleDb

Public Class PedidosVolumes
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        MySql = " UPDATE  `PedidosVolume` " & vbTab & "SET "
        MySql = MySql & " largura = ?,"
        MySql = MySql & "Altura = ?,"
        MySql = MySql & "Profundidade = ?,"
        MySql = MySql & "PesoProduto = ?,"
        MySql = MySql & "PesoEmbalagem = ?,"
        MySql = MySql & "PesoTotal = ?"
        ' The row is matched by order number and volume number together, so only one volume of the
        ' order is changed.
        MySql = MySql & " WHERE número = ? and " & " volumes = ?"
        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb ignores parameter names and binds by position, so these eight calls must stay
            ' in the same order as the ? marks in MySql. The raw text of each box is passed as the
            ' value.
            cmd.Parameters.AddWithValue("?", txtLargura.Text)
            cmd.Parameters.AddWithValue("?", txtAltura.Text)
            cmd.Parameters.AddWithValue("?", txtProfundidade.Text)
            cmd.Parameters.AddWithValue("?", txtPesoProduto.Text)
            cmd.Parameters.AddWithValue("?", txtPesoEmbalagem.Text)
            cmd.Parameters.AddWithValue("?", txtPesoTotal.Text)
            cmd.Parameters.AddWithValue("?", txtNúmeroPedido.Text)
            cmd.Parameters.AddWithValue("?", TxtNumVolume.Text)
            cmd.ExecuteNonQuery()
            ' The log records the SQL text with its ? marks, not the values that were bound.
            log(String.Format(Now & " - " & "Detalhes do Volume do Pedido: " & txtNúmeroPedido.Text & " " & MySql), App_Path() & "LOGwalleg.dat")
        Catch ex As Exception
            MsgBox("Erro Atualizando Detalhes do Volume do Pedido. " & txtNúmeroPedido.Text & " " & Err.Description, MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            log(String.Format(Now & " - " & "Erro Atualizando Detalhes do Volume do Pedido: " & txtNúmeroPedido.Text & " " & Err.Description & " " & MySql), App_Path() & "LOGwalleg.dat")

        Finally

            ' This runs whether the update succeeded or failed, so the sum step below starts with
            ' the connection closed.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()

        End Try


        '***************************
        'Colocando o peso do volume no detalhe
        '***************************

        Sql = "select sum(pesototal) as pesototal FROM `PedidosVolume` where número  = ?"
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try

            cmd = New OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("?", txtNúmeroPedido.Text)
            ' With CloseConnection, closing the reader also closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' The aggregate returns one row covering every volume of the order, including the one
            ' just saved. For example, volumes weighing 3.2 and 4.8 give 8 as the gross weight.
            If MyDR.Read Then
                PedidosDetalhe.TxtPesoBruto.Text = MyDR("pesototal")
            End If

        Catch ex As Exception
            MsgBox("Erro na Leitura Pedidos-Volume.", MsgBoxStyle.Critical)

        End Try
        If Conexao.State = ConnectionState.Open Then Conexao.Close()


        ' The calls after this act on PedidosDetalhe, not on this form.
        Dispose()

        PedidosDetalhe.AtualizarGridVolumes()
        PedidosDetalhe.BtnAtualizarGrid.PerformClick()
        PedidosDetalhe.BtnAtualizarGrid.PerformClick()


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Close()

    End Sub

    Private Sub PedidosVolumes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            ' F2 runs the same scale read as clicking Button3.
            Button3.PerformClick()
        End If
    End Sub

    Private Sub PedidosVolumes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtPesoProduto.Focus()
    End Sub

    Private Sub txtPesoProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPesoProduto.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Sending Tab moves focus to the next control in tab order, so Enter steps through the
            ' fields.
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtPesoProduto_TextChanged(sender As Object, e As EventArgs) Handles txtPesoProduto.TextChanged

    End Sub

    Private Sub txtPesoEmbalagem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPesoEmbalagem.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtPesoEmbalagem_TextChanged(sender As Object, e As EventArgs) Handles txtPesoEmbalagem.TextChanged

    End Sub

    Private Sub txtPesoTotal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPesoTotal.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtPesoTotal_TextChanged(sender As Object, e As EventArgs) Handles txtPesoTotal.TextChanged

    End Sub

    Private Sub txtLargura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLargura.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtLargura_TextChanged(sender As Object, e As EventArgs) Handles txtLargura.TextChanged

    End Sub

    Private Sub txtAltura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAltura.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txtAltura_TextChanged(sender As Object, e As EventArgs) Handles txtAltura.TextChanged

    End Sub

    Private Sub txtProfundidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProfundidade.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub TxtQtdePeças_TextChanged(sender As Object, e As EventArgs) Handles TxtQtdePeças.TextChanged

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Dir returns an empty string when the file is not found, so the scale program is never
        ' started if the jar is missing.
        If Dir(App_Path() & "\Balanca.jar", vbNormal) = "" Then
            MsgBox("Balança Não Configurada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Shell starts the program and waits for it to finish, so the file checked below
        ' is the one it has just written.
        Shell(App_Path() & "\Balanca.jar", AppWinStyle.MinimizedFocus, True)
        If System.IO.File.Exists(App_Path() & "\Peso.txt") = True Then
            Dim Arq As New System.IO.StreamReader(App_Path() & "\Peso.txt")
            Dim Texto As String = Arq.ReadLine
            ' A blank first line sets the total to 0 and deletes the file, so the next read cannot
            ' pick up the same output.
            If Trim(Texto) = "" Then
                MsgBox("Peso Inválido, Verificar.", MsgBoxStyle.Critical)
                txtPesoTotal.Text = 0
                Arq.Close()
                System.IO.File.Delete(App_Path() & "\Peso.txt")
                Exit Sub

            End If

            ' Each line overwrites the box, so the last line read is the one kept. Each value is
            ' divided by 1000, so "12500" shows as 12.5.
            While Texto <> Nothing
                txtPesoTotal.Text = Texto / 1000

                Texto = Arq.ReadLine()
            End While
            Arq.Close()
            ' Deleting the file means the next click only sees a weight the scale program has just
            ' written.
            System.IO.File.Delete(App_Path() & "\Peso.txt")
        End If
    End Sub
End Class
