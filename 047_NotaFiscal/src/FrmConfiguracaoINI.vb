' Partial Windows Forms class where clicking Button2 simply closes this form.
Partial Public Class FrmConfiguraçãoINI
    Inherits System.Windows.Forms.Form

   Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
      Me.Close()
   End Sub

End Class
