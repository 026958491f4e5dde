' Handlers for a fiscal-note search form that print the DANFE of selected notes, set the signing
' certificate, open the cancel or correction dialog and print a boleto. Printing and certificate
' changes talk to an external service through files: a command line is written to PathEntNfe with
' MeuLog, the reply file PathSaiNfe is polled for, and LerLog then reads it. The result is judged
' through the globals ws_ok and Xmotivo. Because ws_função, ws_chave, ws_nota and NomeArquivo are
' shared globals, each request must be written, awaited and read before the next one starts.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading.Thread
Imports BllNFe
Imports BarcodeLib
Imports GerarPdfNFe
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ScrollBar
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    Private Sub Data1_ValueChanged(sender As Object, e As EventArgs) Handles Data1.ValueChanged

    End Sub

    Private Sub Button9_Click_1(sender As Object, e As EventArgs) Handles Button9.Click

        ' Only the grid's selection is used; unselected rows are skipped in the loop below.
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", 16)
            Exit Sub
        End If
        If Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim = "" Then
            MsgBox("Impressora de Cupom não configurada.", 64)
            Exit Sub
        End If
        Dim vImprimir As String = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
        Dim vVias As Integer = 1
        ' A missing or zero copy count leaves vVias at 1; for example a value of "2" prints two
        ' copies.
        If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
            vVias = Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim)
        End If
        For Each row In DataGridViewProcuraProduto.Rows
            If row.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("número").Value.ToString)
                ' A blank key, or one shorter than 44 characters, ends the whole handler, so later
                ' selected rows are not printed either.
                If Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada.")
                    Exit Sub
                Else
                    ws_chave = Trim(DataGridViewProcuraProduto.Rows(row.index).Cells("chave").Value.ToString)
                End If
                'carrega arquivo xml na variavel global NomeArquivo
                NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"
                If Not System.IO.File.Exists(NomeArquivo) Then
                    MsgBox("Arquivo XML não encontrado em: " & NomeArquivo)
                    Exit Sub
                End If
                '============ verifica se o arquivo está autorizado
                If VerificarXMLAutorizado(NomeArquivo) = False Then
                    MsgBox("Atenção! XML não esta autorizado.", 64)
                    Obs.Text = Obs.Text & (Now()) & " - XML não autorizado, impressão manual solicitada : " & PathResposta & "\" & ws_chave & "-nfe.xml" & vbCrLf
                    MeuLogObs.log(Now() & " - xml não autorizado, impressão manual solicitada : " & PathResposta & "\" & ws_chave & "-nfe.xml", App_Path() & "LogNfe.dat")
                End If
                ws_função = "Imprimir"
                ' Clears the previous reply file before the command is written, so the polling
                ' loop below waits for the new reply.
                LimparLog.logEvento(PathSaiNfe)
                ' The command names the XML, the printer and the copy count; the service then
                ' produces the PDF opened further down.
                MeuLog.log("NFE." & "ImprimirDanfepdf(" & NomeArquivo & "," & vImprimir & "," & vVias & ",,,,,1)", PathEntNfe)
                ' Polls once per second until the response file exists, asking every 30 seconds
                ' whether to keep waiting. Clearing it first makes this wait for the new reply
                ' instead of an earlier one.
                Dim espera As Integer = 0
                Do While Dir(PathSaiNfe) = ""
                    Sleep(1000)
                    espera += 1
                    If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                        ' Answering No drops this note without reading a reply and moves on to the
                        ' next selected row.
                        Continue For
                    End If
                Loop
                Sleep(1000)
                LerLog.log(ws_nota, PathSaiNfe)
                ' ws_ok and Xmotivo are checked right after LerLog reads the reply file, so they
                ' hold this note's outcome.
                If ws_ok <> True Then
                    MsgBox("Erro: " & Xmotivo)
                    Continue For
                End If
                ' Opens the PDF that the service wrote under PathPDF, named after the access key,
                ' with the program the shell associates with the file type.
                Process.Start(PathPDF & "\" & ws_chave & "-nfe.pdf")
                Obs.Text = Obs.Text & (Now()) & " - XML Simplificado impresso manualmente : " & PathResposta & "\" & ws_chave & "-nfe.xml" & vbCrLf
                MeuLogObs.log(Now() & " - xml Simplificado impresso manualmente : " & PathResposta & "\" & ws_chave & "-nfe.xml", App_Path() & "LogNfe.dat")
            End If
        Next row
        ' This line is reached only when the loop finishes; the earlier Exit Sub paths skip it.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ComboCertificados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCertificados.SelectedIndexChanged
        ' The serial number comes from the ini file, not from the item picked in the combo.
        ws_opção = "nfe.setcertificado(" & Fu_le_Meuini("NotaFiscal", "SerialCert", 100) & ")"
        ws_função = "Certificado"
        ' Resetting ws_ok keeps an earlier success from being reported if the reply is not read.
        ws_ok = False
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log(ws_opção, PathEntNfe)
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe) = ""
            Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                ' Answering No leaves without reading any reply, so no result message is shown.
                Exit Sub
            End If
        Loop
        Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = True Then
            MsgBox("Certificado Atualizado.", 64)
        Else
            MsgBox(Xmotivo)
        End If
    End Sub

    Private Sub CancelarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarToolStripMenuItem.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", 16)
            Exit Sub
        End If
        ' One dialog serves both cancellation and correction; its caption is the only thing that
        ' tells the two modes apart.
        FrmCancelar.Text = "Cancelar"
        FrmCancelar.txtMotivo.Text = ""
        FrmCancelar.txtMotivo.Focus()
        FrmCancelar.ShowDialog()
    End Sub

    Private Sub CartaDeCorreçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CartaDeCorreçãoToolStripMenuItem.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", 16)
            Exit Sub
        End If
        FrmCancelar.Text = "Correção"
        FrmCancelar.txtMotivo.Text = ""
        FrmCancelar.txtMotivo.Focus()
        FrmCancelar.ShowDialog()
    End Sub

    Private Sub ImprimirBoletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirBoletoToolStripMenuItem.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Favor selecionar nota fiscal.", 16)
            Exit Sub
        End If

        Dim sumatraPath As String = App_Path() & "SumatraPDF.exe" ' Caminho para o SumatraPDF
        If Not File.Exists(sumatraPath) Then
            MsgBox("Arquivo SumatraPDF não encontrado em: " & sumatraPath, 16)
            Exit Sub
        End If
        ' The boleto file is named after the first cell of the first selected row, so only one
        ' note is printed even when several are selected.
        Dim Arquivo As String = App_Path() & "\nfe\boletos\" & Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) & ".pdf"
        If Not File.Exists(Arquivo) Then
            ' A style-16 box has only an OK button, whose result is 1, so this test always exits
            ' when the file is missing.
            If MsgBox("Boleto não encontrado." & Arquivo, 16) <> 0 Then
                Exit Sub
            End If
        End If
        Try
            ' Configuração para impressão silenciosa no impressor padrão
            Dim startInfo As New ProcessStartInfo
            ' The path is quoted so that folders with spaces reach SumatraPDF as a single
            ' argument.
            Dim arguments As String = String.Format("-print-to-default -silent ""{0}""", Arquivo)
            startInfo.FileName = sumatraPath
            startInfo.Arguments = arguments
            ' UseShellExecute must be False for CreateNoWindow to take effect.
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' The process is not awaited, so only failures to launch it reach the Catch.
            Process.Start(startInfo)

        Catch ex As Exception
            MessageBox.Show("Erro ao imprimir PDF: " & ex.Message)
        End Try
    End Sub

End Class
