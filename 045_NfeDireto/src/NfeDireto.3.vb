' Splits the configured database path into file name and folder, keeps the log text box scrolled
' to its end, and sends the number of each selected grid row to ProcessarNota one at a time.
' Progress is written both to LogNfe.dat and to the text box.
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Net.Security
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim indice As Integer

        ' Walks backward to the last backslash: "C:\Sis\dados.mdb" stops at 7, giving name
        ' "dados.mdb" and folder "C:\Sis\". Without a backslash the loop ends at 0, so the folder
        ' is empty.
        For indice = BancoDeDados.Length To 1 Step -1
            Dim strIndice As String = Mid(BancoDeDados, indice, 1)
            If strIndice = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, indice, 1) & NomeDoBancoDados
            End If
        Next

        PastaSistema = Mid(BancoDeDados, 1, indice)
    End Sub

    Private Sub Obs_TextChanged(sender As System.Object, e As System.EventArgs) Handles Obs.TextChanged
        If Trim(Obs.Text) <> "" Then
            ' The Trim check guarantees at least one character, so Length - 1 is never negative.
            Obs.SelectionStart = Obs.Text.Length - 1
            Obs.Focus()
            Obs.ScrollToCaret()

            Me.Show()
        End If

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Enviar_Click(sender As System.Object, e As System.EventArgs) Handles Enviar.Click

        ' An empty grid exits before anything is logged.
        If DataGridView1.RowCount = 0 Then Exit Sub

        contador = 0

        MeuLogObs.log(Now & " - Processando: " & DataGridView1.Rows.Count & " Notas. ", ModuloNfeDireto.App_Path & "LogNfe.dat")
        Obs.Text += (Now & " - Processando: " & DataGridView1.Rows.Count & " Notas. " & vbNewLine)

        For Each rowElement As Object In DataGridView1.Rows

            If rowElement.selected = True Then

                ws_nota = Trim(DataGridView1.Rows(rowElement.index).Cells("número").Value.ToString())

                Cursor = Cursors.WaitCursor

                Obs.Text += "Processando..." & ws_nota & vbCrLf
                ProcessarNota(ws_nota)

                contador += 1

                ' Sleep blocks the UI thread for one second, then DoEvents lets the appended text
                ' repaint.
                Thread.Sleep(1000)
                Application.DoEvents()
                Cursor = Cursors.Default
            End If

        Next

        Obs.Text += ("Processo Concluído, Foram Processadas: " & contador & " Notas." & vbNewLine)

        MeuLogObs.log(Now & " - Processando Concluído. ", ModuloNfeDireto.App_Path & "LogNfe.dat")
        Me.Refresh()
    End Sub

End Class
