' Produces and opens the DANFE PDF for the fiscal notes selected in the grid. For a selected row
' it takes the note number and access key. With NfeDireto set to S it opens an existing PDF, or
' else requests one. Otherwise it locates the XML under PathResposta and requests the PDF. A
' request writes an NFE.ImprimirDanfePdf command to the PathEntNfe file, polls until a response
' file appears at PathSaiNfe, reads it, and checks Xmotivo for "ERRO". Form-level fields such as
' ws_nota, ws_chave, ws_erro, PathResposta and NomeArquivo carry values between these steps.
Imports System.IO

Partial Public Class ProcuraNotas
	Inherits System.Windows.Forms.Form

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ws_erro = 0

        ' Walks every grid row and acts only on selected ones; with NfeDireto set to S the handler
        ' returns after the first selected row, while the other branch goes on to each further
        ' selected row.
        For Each Row In DataGridViewProcuraProduto.Rows
            If Row.selected = True Then
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(Row.index).Cells("número").Value.ToString)
                ' An NF-e access key has 44 digits; a blank or shorter key is reported and flags
                ' ws_erro, but the row is still processed with that key.
                If Trim(DataGridViewProcuraProduto.Rows(Row.index).Cells("chave").Value.ToString) = "" Or Len(Trim(DataGridViewProcuraProduto.Rows(Row.index).Cells("chave").Value.ToString)) < 44 Then
                    MsgBox("Chave Não Encontrada: " & ws_nota)
                    ws_erro = 1
                End If

                ws_chave = Trim(DataGridViewProcuraProduto.Rows(Row.index).Cells("chave").Value.ToString)

                ' PathResposta is filled from the settings only while it is empty, so the value
                ' read on the first click is reused later.
                If PathResposta.Trim = "" Then
                    PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
                End If


                If UCase(Fu_le_Meuini("NotaFiscal", "NfeDireto", 3)) = "S" Then

                    NomeArquivo = Fu_le_Meuini("Danfe", "caminhoXML", 900) & "\" & ws_chave & "-nfe.xml"

                    If File.Exists(NomeArquivo) = False Then
                        MsgBox("Arquivo XML não encontrado em: " & NomeArquivo)
                        Exit Sub
                    End If

                    NomeArquivo = Fu_le_Meuini("Danfe", "caminhoPDF", 900) & "\" & ws_chave & "-nfe.pdf"

                    ' When a PDF for this key already exists in caminhoPDF it is opened straight
                    ' away and no command is written.
                    If File.Exists(NomeArquivo) = True Then
                        Process.Start(NomeArquivo)
                        Exit Sub
                    End If

                    Cursor = Cursors.WaitCursor
                    consulta = True

                    Dim impressoracupom As String
                    Dim logarquivointarquivo As String
                    Dim ws_copias As Integer

                    ' The wait loop below ends as soon as any file exists at PathSaiNfe, so this
                    ' call on the response path comes before the command is written.
                    LimparLog.logEvento(PathSaiNfe)

                    If Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S" Then
                        impressoracupom = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
                        ws_copias = 1
                        ' Copies default to 1; a CupomVias value of 2 gives 2 copies, while blank,
                        ' 0 or non-numeric text keeps 1 because Val returns 0.
                        If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
                            ws_copias = Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim)
                        End If

                        ' The simplified form passes the XML path, printer and copies, then five
                        ' empty arguments and a final 1; the XML path used is App_Path\nfe, not
                        ' the caminhoXML folder checked above.
                        logarquivointarquivo = "NFE.ImprimirDanfepdf(" & App_Path() & "\nfe\" & ws_chave & "-nfe.xml," & impressoracupom & "," & ws_copias & ",,,,,1)"
                    Else
                        logarquivointarquivo = "NFE.ImprimirDanfePdf(" & App_Path() & "\nfe\" & ws_chave & "-nfe.xml)"
                    End If
                    ' VB names ignore case, so this writes the command built above into the
                    ' PathEntNfe request file.
                    MeuLog.log(LogArquivoInTarquivo, PathEntNfe)

                    Dim espera As Integer = 0
                    ' Dir returns an empty string while no file matches PathSaiNfe, so this polls
                    ' once a second; at 30, 60, 90 seconds and so on the user may give up, which
                    ' restores the cursor and leaves the handler.
                    Do While Dir(PathSaiNfe, FileAttribute.Normal) = ""
                        Threading.Thread.Sleep(1000)
                        espera += 1
                        If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Loop
                    ' Reading starts one second after the response file first appears rather than
                    ' at once.
                    Threading.Thread.Sleep(1000)

                    LerLinha.LerLinhalog(PathSaiNfe)
                    Cursor = Cursors.Default
                    ' Any reason containing "ERRO" counts as a failure. The PDF is still copied
                    ' and opened afterwards when the component produced it.
                    If InStr(Xmotivo, "ERRO") <> 0 Then
                        Cursor = Cursors.Default
                        MsgBox("Erro Nota: " & ws_nota & " " & Xmotivo)
                        ws_erro = 1
                    End If
                    ' Any old PDF in caminhoPDF is removed before the newly generated one from
                    ' PathPDF is copied over and opened.
                    NomeArquivo = Fu_le_Meuini("Danfe", "caminhoPDF", 900) & "\" & ws_chave & "-nfe.pdf"
                    If File.Exists(NomeArquivo) Then
                        File.Delete(NomeArquivo)
                    End If

                    If File.Exists(PathPDF & "\" & ws_chave & "-nfe.pdf") Then
                        FileCopy(PathPDF & "\" & ws_chave & "-nfe.pdf", NomeArquivo)

                        Process.Start(NomeArquivo)
                    Else
                        MsgBox("PDF não encontrado em: " & PathPDF & "\" & ws_chave & "-nfe.pdf", MsgBoxStyle.Exclamation)
                    End If
                    Cursor = Cursors.Default
                    Exit Sub
                Else

                    If PathResposta.Trim = "" Then
                        PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
                    End If

                    NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"

                    If File.Exists(NomeArquivo) = False Then
                        MsgBox("Arquivo XML não encontrado em: " & NomeArquivo)
                        Exit Sub
                    End If

                    ' An unauthorized XML only triggers a warning; the DANFE is still requested.
                    If VerificarXMLAutorizado(NomeArquivo) = False Then
                        MsgBox("Atenção! XML não autorizado.", vbInformation)
                    End If

                    Cursor = Cursors.WaitCursor
                    consulta = True
                    NomeArquivo = PathResposta & "\" & ws_chave & "-nfe.xml"

                    Dim impressoracupom As String
                    Dim logarquivointarquivo As String
                    Dim ws_copias As Integer

                    LimparLog.logEvento(PathSaiNfe)

                    If Fu_le_Meuini("NotaFiscal", "ImprimirDanfeSimplificado", 3).Trim.ToUpper = "S" Then
                        impressoracupom = Fu_le_Meuini("NotaFiscal", "ImpressoraCupom", 300).Trim
                        ws_copias = 1
                        If Val(Fu_le_Meuini("NotaFiscal", "CupomVias", 10).Trim) > 0 Then
                            ws_copias = Val(Fu_le_Meuini("NotaFiscal", "cupomvias", 10).Trim)
                        End If

                        ' Same command shapes as the direct branch, but pointing at the XML found
                        ' in PathResposta.
                        logarquivointarquivo = "NFE.ImprimirDanfepdf(" & NomeArquivo & "," & impressoracupom & "," & ws_copias & ",,,,,1)"
                    Else
                        logarquivointarquivo = "NFE.ImprimirDanfePdf(" & NomeArquivo & ")"
                    End If
                    MeuLog.log(LogArquivoInTarquivo, PathEntNfe)

                    Dim espera As Integer = 0
                    Do While Dir(PathSaiNfe, FileAttribute.Normal) = ""
                        Threading.Thread.Sleep(1000)
                        espera += 1
                        If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                    Loop
                    Threading.Thread.Sleep(1000)

                    LerLinha.LerLinhalog(PathSaiNfe)
                    Cursor = Cursors.Default
                    If InStr(Xmotivo, "ERRO") <> 0 Then
                        Cursor = Cursors.Default
                        MsgBox("Erro Nota: " & ws_nota & " " & Xmotivo)
                        ws_erro = 1
                    End If
                    ' Here the PDF is opened from PathPDF directly, with no copy, and the loop
                    ' continues to the next selected row.
                    NomeArquivo = PathPDF & "\" & ws_chave & "-nfe.pdf"
                    If File.Exists(NomeArquivo) Then
                        Process.Start(NomeArquivo)
                    Else
                        MsgBox("PDF não encontrado em: " & NomeArquivo, MsgBoxStyle.Exclamation)
                    End If
                    Cursor = Cursors.Default
                End If
            End If
        Next
    End Sub

End Class
