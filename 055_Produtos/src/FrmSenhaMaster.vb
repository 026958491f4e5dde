''' <summary>
''' Prompts for a password to allow a discount. On Enter, the typed text is checked with
''' VerificarSenhaMaster at the "MASTER" level, and senhadesconto becomes True or False from
''' ValidaSenha. On Escape, the prompt is cancelled with senhadesconto False and ws_erro 1. Other
''' keys do nothing.
''' </summary>
Public Class FrmSenhaMaster

    Private Sub TxtSenhaDesconto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSenhaDesconto.KeyDown

        If e.KeyCode = Keys.Enter Then

            Call VerificarSenhaMaster("MASTER", TxtSenhaDesconto.Text)

            ' ValidaSenha is read only after VerificarSenhaMaster returns, so that call must run
            ' first.
            If ValidaSenha = False Then
                senhadesconto = False
            Else
                senhadesconto = True ' senha é valida, libera o desconto
            End If

            TxtSenhaDesconto.Text = ""
            Me.Close()

        End If

        If e.KeyCode = Keys.Escape Then
            TxtSenhaDesconto.Text = ""
            ws_erro = 1
            senhadesconto = False
            Me.Close()
        End If
    End Sub

    Private Sub TxtSenhaDesconto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSenhaDesconto.TextChanged

    End Sub

End Class
