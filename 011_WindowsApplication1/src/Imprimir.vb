' Prints by starting gerapdf.exe from App_Path, passing Val of the start code; non-numeric text
' like "12abc" yields 12, empty yields 0.
Imports System.Drawing.Printing

Imports WindowsApplication1.ComprasModulo

Public Class Imprimir

    Private Sub btsair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btsair.Click
        Me.Close()
    End Sub

    Private Sub btimprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btimprimir.Click

        Shell(App_Path() & "gerapdf.exe " & Val(txtcodinicial.Text), AppWinStyle.MinimizedFocus)

    End Sub

End Class
