' Handles clicks on the second tab control by the selected tab's name: the "IBS/CBS" and "Item"
' tabs redisplay the selected item, and "NotaReferência" opens references only for a numbered
' note; other tabs do nothing.
Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Private Sub TabControl2_Click(sender As Object, e As EventArgs) Handles TabControl2.Click

        Select Case TabControl2.SelectedTab.Name
            Case "IBS/CBS"
                Call ExibirItemSelecionado()
            Case "Item"
                Call ExibirItemSelecionado()
            Case "NotaReferência"
                GoTo Da_Referência
            Case Else
                Exit Sub
        End Select
        Exit Sub
Da_Referência:
        ' Val yields 0 for a zero or non-numeric number, so references are refused until the note
        ' has a number and the user is sent back to the first tab.
        If Val(Me.NúmeroDaNota.Text) = 0 Then
            MsgBox("Gravar Nota Fiscal, Em Seguida Informar Referência.")
            TabControl2.SelectedIndex = 0
            Exit Sub
        End If
        Call ExibirNotaReferência()

    End Sub

End Class
