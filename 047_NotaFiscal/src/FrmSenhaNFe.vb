''' <summary>
''' Asks for the password of [NotaFiscal]SenhaParaCancelar (kept coded by CripSenha, as the settings
''' screen writes it) before a cancellation or a correction letter; sets ws_ValidaSenha = True when
''' it matches.
''' </summary>
Public Class FrmSenhaNFe

    Private Sub FrmSenhaNFe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxtSenha.Text = ""
        TxtSenha.Select()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If CripSenha(TxtSenha.Text) = Fu_le_Meuini("NotaFiscal", "SenhaParaCancelar", 100).Trim Then
            ws_ValidaSenha = True
            Me.Close()
        Else
            MsgBox("Senha Inválida!", MsgBoxStyle.Critical, "Erro")
            TxtSenha.Text = ""
            TxtSenha.Select()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TxtSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSenha.KeyDown
        If e.KeyCode = Keys.Enter Then Button1.PerformClick()
    End Sub
End Class
