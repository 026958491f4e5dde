' Asks for the master password before a pedido may be opened, setting the shared flag
' PermissãoAbrirPedido to "Sim" on a match or "Não" on exit and then closing the form. The
' expected password is loaded at form load into the shared SenhaMaster, which both the Enter key
' and the confirm button compare against.
Imports System.Data.OleDb
Public Class frmPermissao

    Private Sub frmPermissao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        ConexaoEmpresa.Open()
        Sql = "select Senha from senhas where usuário = 'Master'"
        cmd = New OleDbCommand(Sql, ConexaoEmpresa)
        ' CloseConnection makes MyDR.Close below also close ConexaoEmpresa; if no Master row
        ' exists, SenhaMaster keeps its earlier value.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            ' A nonempty SenhaDescontoINI overrides the password stored in the database.
            If SenhaDescontoINI = "" Then
                SenhaMaster = CStr(MyDR("Senha"))
            Else
                SenhaMaster = SenhaDescontoINI
            End If
        End If
        MyDR.Close()

        masktxtSenha.Text = "*****"
        masktxtSenha.Select()
    End Sub

    Private Sub masktxtSenha_KeyDown(sender As Object, e As KeyEventArgs) Handles masktxtSenha.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On a mismatch the flag stays unchanged and focus returns for another try.
            If ModuloPedidos.SenhaMaster = masktxtSenha.Text Then
                PermissãoAbrirPedido = "Sim"
                Me.Close()
            Else
                MsgBox("Sua Senha Não Confere! Verifique Suas Tecla Caps Lock / Num Lock, e Tente Novamente!", MsgBoxStyle.Critical, "SENHA INVÁLIDA!")
                masktxtSenha.Select()
            End If
        End If
    End Sub

    Private Sub cmdSairPermissao_Click(sender As Object, e As EventArgs) Handles cmdSairPermissao.Click
        ' Closing the window any other way leaves the flag at its previous value.
        PermissãoAbrirPedido = "Não"
        Me.Close()
    End Sub

    Private Sub cmdConfirmaPermissao_Click(sender As Object, e As EventArgs) Handles cmdConfirmaPermissao.Click
        If ModuloPedidos.SenhaMaster = masktxtSenha.Text Then
            PermissãoAbrirPedido = "Sim"
            Me.Close()
        Else
            MsgBox("Sua Senha Não Confere! Verifique Suas Tecla Caps Lock / Num Lock, e Tente Novamente!", MsgBoxStyle.Critical, "SENHA INVÁLIDA!")
            masktxtSenha.Select()
        End If
    End Sub

    Private Sub masktxtSenha_TextChanged(sender As Object, e As EventArgs) Handles masktxtSenha.TextChanged

    End Sub
End Class
