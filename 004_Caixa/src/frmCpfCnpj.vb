''' <summary>Asks the consumer's CPF/CNPJ for the coupon: Enter keeps its digits in ImpCpfCnpj, Esc sets EscCNPJ.</summary>
Public Class frmCpfCnpj

    Private Sub frmCpfCnpj_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EscCNPJ = False
        txtCPFCNPJ.Text = ""
        txtCPFCNPJ.Select()
    End Sub

    Private Sub frmCpfCnpj_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ImpCpfCnpj = EliminaPontoseBarras(txtCPFCNPJ.Text)
            ' A document must have 11 (CPF) or 14 (CNPJ) digits; none is also accepted.
            If ImpCpfCnpj <> "" AndAlso ImpCpfCnpj.Length <> 11 AndAlso ImpCpfCnpj.Length <> 14 Then
                MsgBox("CPF/CNPJ inválido.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            EscCNPJ = True
            Me.Close()
        End If
    End Sub

    Private Sub txtCPFCNPJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCPFCNPJ.KeyPress
        If SoNumeros(Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

End Class
