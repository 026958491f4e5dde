' Windows form that closes itself through Close, raising its usual closing events, when btSair is
' clicked.
Imports System.Data.SqlClient
Imports Recebimentos.Utils
Imports System.Drawing.Printing



Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

End Class
