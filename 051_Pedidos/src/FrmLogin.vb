''' <summary>
''' Lets the user pick the terminal the order screen works with, then opens frmTelaPedidos and
''' closes itself. On load, unless the value read for "Pedido"/"Terminal" is "S", the choice is
''' skipped and the terminal is left empty. A chosen terminal is accepted only if a matching
''' wped&lt;terminal&gt;.mdb file exists under winDir.
''' </summary>
Public Class FrmLogin

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListaTerminal.SelectedItem = Nothing Then
            MsgBox("Favor Selecionar Terminal", MsgBoxStyle.Critical)
        Else
            ' Dir returns "" when no file matches, so a missing database stops the login here.
            If Dir(ModuloPedidos.winDir & "\" & "wped" & Me.ListaTerminal.SelectedItem.ToString & ".mdb") = "" Then
                MsgBox("Arquivo " & Me.ListaTerminal.SelectedItem.ToString & ".mdb" & " Não Encontrado na Pasta Windows, verificar.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ModuloPedidos.Terminal = Me.ListaTerminal.SelectedItem.ToString

            frmTelaPedidos.Show()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' End terminates the whole application, not just this form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        End

    End Sub

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' UCase makes a lowercase "s" count as "S".
        Dim x As String = UCase(ModuloPedidos.Fu_le_Meuini("Pedido", "Terminal", 3))
        If x = "S" Then
        Else
            ModuloPedidos.Terminal = ""
            frmTelaPedidos.Show()
            Me.Close()
            Exit Sub
        End If
    End Sub
End Class
