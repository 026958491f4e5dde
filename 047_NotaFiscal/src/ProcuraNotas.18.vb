' For each selected grid row, the click handler reads the note number, confirms through OFatura
' that the invoice exists, and has the NotaFiscal form export it with ExportaSimplesINI. Shared
' NotaFiscalEletronica state (Recriar, counters, ws_nota) is set around the batch, and progress is
' appended to Obs.
Imports Componentes
Imports NotaFiscal.Utils
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Recriar o arquivo TXT de notas selecionadas atualmente.
    ''' </summary>
    Private Sub RecriarTXT_Click(sender As Object, e As EventArgs) Handles RecriarTXT.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If DataGridViewProcuraProduto.RowCount = 0 Then
            Exit Sub
        End If
        ' Recriar is set before the loop and reset on the not-found exit and after the loop.
        NotaFiscalEletronica.Recriar = True
        NotaFiscalEletronica.contador = 0
        NotaFiscalEletronica.contadorNotas = 0
        Obs.Text = Obs.Text & Now & " - Processando... "
        Me.Cursor = Cursors.WaitCursor
        For Each linha As Object In DataGridViewProcuraProduto.Rows
            If linha.selected = True Then
                NotaFiscalEletronica.ws_nota = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString)
                Obs.Text = Obs.Text & "Processando..." & NotaFiscalEletronica.ws_nota & vbCrLf
                fatura = OFatura.ConsultarFaturaPorNúmero(NotaFiscalEletronica.ws_nota)
                ' A missing invoice stops the whole batch, but notes exported before it stay
                ' exported.
                If fatura Is Nothing Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Nota Fiscal Não Localizada.", MsgBoxStyle.Critical)
                    NotaFiscalEletronica.Recriar = False
                    Exit Sub
                End If

                My.Forms.NotaFiscal.ExportaSimplesINI(NotaFiscalEletronica.ws_nota)

                Me.Cursor = Cursors.Default
                ' Counts exported notes, so three selected rows that are all found give 3.
                NotaFiscalEletronica.contadorNotas += 1
                ' Waits one second per note, then processes pending window messages so the Obs
                ' updates are shown.
                Threading.Thread.Sleep(1000)
                Application.DoEvents()
                Refresh()
            End If
        Next
        Me.Cursor = Cursors.Default
        Obs.Text = Obs.Text & "Processo Concluído, Foram Processadas: " & NotaFiscalEletronica.contadorNotas
        MsgBox("Operação concluída.", MsgBoxStyle.Information)
        ' Cleared after the whole selection completes, or when the batch stops early.
        NotaFiscalEletronica.Recriar = False
    End Sub

End Class
