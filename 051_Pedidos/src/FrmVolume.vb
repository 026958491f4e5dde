''' <summary>
''' Computes a volume from the width, height and depth text boxes as their product divided by
''' 1000000. Enter in width moves to height, and Enter in height moves to depth. Enter in depth
''' fills blank boxes with 0, runs Calcular and focuses the result box. Editing a box by itself does
''' not recalculate.
''' </summary>
Public Class FrmVolume
    Public Resultado As Decimal
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    
    Private Sub txtProfundidade_TextChanged(sender As Object, e As EventArgs) Handles txtProfundidade.TextChanged


    End Sub

    Private Sub txtProfundidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtProfundidade.KeyDown

        If e.KeyCode = Keys.Enter Then


            If (txtLargura.Text.Trim = "") Then
                ' Assigning 0 to Text stores "0", so CDbl in Calcular sees a number instead of an
                ' empty string.
                txtLargura.Text = 0

            End If

            If (txtAltura.Text.Trim = "") Then
                txtAltura.Text = 0

            End If

            If (txtProfundidade.Text.Trim = "") Then
                txtProfundidade.Text = 0

            End If
            Calcular()

            txtResultado.Focus()




        End If
    End Sub

    Private Sub Calcular()

        Try
            ' For example, 100, 50 and 20 give 100000 / 1000000 = 0.1. Non-numeric text makes CDbl
            ' throw InvalidCastException, which clears the result.
            txtResultado.Text = CDbl(txtLargura.Text) * CDbl(txtAltura.Text) * CDbl(txtProfundidade.Text) / 1000000
        Catch ex As InvalidCastException
            txtResultado.Text = ""
        End Try

    End Sub

    Private Sub txtProfundidade_LostFocus(sender As Object, e As EventArgs) Handles txtProfundidade.LostFocus


    End Sub

    Private Sub txtAltura_TextChanged(sender As Object, e As EventArgs) Handles txtAltura.TextChanged
      

    End Sub

    Private Sub txtLargura_TextChanged(sender As Object, e As EventArgs) Handles txtLargura.TextChanged


    End Sub

    Private Sub txtLargura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLargura.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtAltura.Focus()


        End If
    End Sub

    Private Sub txtAltura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAltura.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtProfundidade.Focus()

        End If
    End Sub
End Class
