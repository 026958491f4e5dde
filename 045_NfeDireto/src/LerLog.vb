' Reads the text log left by the step named in ws_função and turns its lines into results: ws_ok
' for success, Xmotivo for the message, and, depending on the step, Status, Protocolo, Chave,
' ws_chave, Recibo, Rejeição, Autorizado and ws_erro. One method holds a branch for each step, and
' only the branch whose name equals ws_função does anything. Some branches read one line per pass
' of the outer loop. Others run their own inner loop until the end of the file or a marker line.
' Values are cut from "Key=value" lines at fixed offsets, and ws_função has to be set before the
' call because it alone picks the branch.
Imports System.IO

Public Class LerLog

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)

        ' Only Xmotivo is cleared, so ws_ok, Status and the other results keep their earlier
        ' values unless a line of this file sets them.
        Xmotivo = "" ' variavel limpa antes de cada execução para evitar erro em versão anterior.

        ' Leitura do arquivo LOG.TXT
        If File.Exists(nomearquivo) Then
            ' The Finally block below closes this reader on every way out of the Try, including
            ' each Exit Sub, so the Close calls inside the branches only close it sooner.
            Dim sr As New StreamReader(nomearquivo)
            Dim sl As String
            Try

            ' An empty file skips this loop and sets nothing. Branches with their own inner loop
            ' end the method at the file's end or at a marker. The others read one line per pass,
            ' so later lines can overwrite what earlier lines set.
            Do While sr.EndOfStream <> True
                ' Teste para rotina Inutilização
                If ws_função = "Inutilização" Then
                    Do
                        sl = sr.ReadLine()

                        ' Both tests run on every line, so a line containing both OK and ERRO
                        ' leaves ws_ok False; a later XMotivo line replaces the Xmotivo kept here.
                        If sl.Contains("OK") Then
                            ws_ok = True
                            Xmotivo = sl
                        End If
                        If sl.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = sl
                        End If
                        If InStr(sl, "CStat") Then
                            ' Values follow a fixed prefix: for "CStat=100" the six characters of
                            ' "CStat=" are skipped and Mid takes characters 7 to 9, giving "100".
                            ' InStr returns 0 when the text is absent, which If treats as False.
                            Status = Mid(sl, 7, 3)
                        End If
                        If InStr(sl, "XMotivo") Then
                            ' Passing Len(sl) as the length just makes Mid run to the end of the
                            ' line, so everything after the eight characters of "XMotivo=" is
                            ' kept.
                            Xmotivo = Mid(sl, 9, Len(sl))
                        End If
                        If InStr(sl, "NProt") Then
                            Protocolo = Mid(sl, 7, Len(sl))
                        End If
                        If InStr(sl, "ChNFe") Then
                            Chave = Mid(sl, 7, Len(sl))
                        End If
                        ' The end test follows the parsing, so the file's last line is still
                        ' examined before the method leaves.
                        If sr.EndOfStream Then 'verifica se é final de arquivo
                            sr.Close()
                            Exit Sub
                        End If
                    Loop
                End If
                ' Teste para rotina CriarSefaz
                If ws_função = "CriarSefaz" Then
                    Do
                        sl = sr.ReadLine()
                        If sl.Contains("OK") Then
                            ' IndexOf is zero-based and Mid one-based: if "-nfe.xml" starts at
                            ' index 50, Mid(sl, 7, 44) takes indexes 6 to 49, the 44 characters
                            ' right before it. An index of at least 44 keeps the start at 1 or
                            ' more; otherwise ws_chave becomes empty.
                            ws_chave = If(sl.IndexOf("-nfe.xml") >= 44, Mid(sl, sl.IndexOf("-nfe.xml") - 43, 44), "")

                            ' ws_ok is raised only when a 44-character key was found, so an OK
                            ' line without "-nfe.xml" leaves ws_ok as it was.
                            If Len(ws_chave) = 44 Then
                                ws_ok = True
                            End If
                        End If
                        If sl.Contains("ERRO") Then
                            ' From the first ERRO line on, the rest of the file goes into Xmotivo:
                            ' that line trimmed plus a line break, then each later line appended
                            ' with no separator, the last line included.
                            Xmotivo = Trim(Mid(sl, 1, Len(sl))) + vbNewLine
                            ws_erro = 1
                            Do
                                sl = sr.ReadLine()
                                Xmotivo = Xmotivo + sl
                                ' qdo for final de arquivo sai da rotina
                                If sr.EndOfStream Then
                                    sr.Close()
                                    Exit Sub
                                End If
                            Loop
                        End If

                        ' qdo for final de arquivo sai da rotina
                        If sr.EndOfStream Then
                            sr.Close()
                            Exit Sub
                        End If
                    Loop
                End If
                ' Teste para rotina AssinarArquivo
                If ws_função = "Assinar" Then
                    ' Only the line read in this pass is tested and the outer loop brings the next
                    ' one, so an OK line after an ERRO line sets ws_ok back to True while Rejeição
                    ' stays True.
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ws_ok = True
                    End If
                    If sl.Contains("ERRO") Then
                        Rejeição = True
                        ws_ok = False
                        Xmotivo = sl
                    End If
                End If

                ' Teste para rotina validar_certificado
                If ws_função = "Certificado" Then
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ' Characters 5 to 14 of the OK line become the message.
                        Xmotivo = Mid(sl, 5, 10)
                        ws_ok = True
                    End If
                    If sl.Contains("ERRO") Then
                        Xmotivo = sl
                        ws_ok = False
                    End If
                End If

                ' Teste para rotina Encerrar
                If ws_função = "Encerrar" Then
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ' The method leaves at the first OK line; lines without OK change nothing.
                        ws_ok = True
                        Exit Sub
                    End If
                End If

                ' Teste para rotina DownloadArquivo
                If ws_função = "BaixarXML" Then
                    Do
                        sl = sr.ReadLine()
                        ' An ERRO line is stored but does not end the scan, so a later [NFE001]
                        ' section can still set ws_ok to True.
                        If sl.Contains("ERRO") Then
                            Xmotivo = sl
                            ws_ok = False
                        End If
                        ' qdo for final de arquivo sai da rotina
                        If sr.EndOfStream = True Then
                            sr.Close()
                            Exit Sub
                        End If

                        If InStr(sl, "[NFE001]") Then
                            Do
                                sl = sr.ReadLine()

                                ' Here the lower-case "xMotivo" is searched, and the whole line,
                                ' prefix included, goes into Xmotivo.
                                If sl.Contains("xMotivo") Then
                                    Xmotivo = sl
                                    ws_ok = True
                                    Exit Sub
                                End If

                                ' qdo for final de arquivo sai da rotina
                                If sr.EndOfStream Then
                                    sr.Close()
                                    Exit Sub
                                End If
                            Loop
                        End If

                    Loop
                End If

                ' Teste para rotina Consulta
                If ws_função = "Consultar" Then
                    ' The [CONSULTA] block is entered only if this pass's line holds the header;
                    ' other lines fall through and the outer loop reads on.
                    sl = sr.ReadLine()
                    If InStr(sl, "[CONSULTA]") Then
                        ' Success is assumed on entering the block and withdrawn by any ERRO line
                        ' found after it.
                        ws_ok = True
                        Do
                            sl = sr.ReadLine()
                            If sl.Contains("ERRO") Then
                                Rejeição = True
                                ws_ok = False
                                Xmotivo = sl
                            End If
                            If InStr(sl, "CStat") Then
                                Status = Mid(sl, 7, 3)
                            End If
                            If InStr(sl, "XMotivo") Then
                                Xmotivo = Mid(sl, 9, Len(sl))
                            End If
                            If InStr(sl, "NProt") Then
                                Protocolo = Mid(sl, 7, Len(sl))
                            End If
                            If InStr(sl, "ChNFe") Then
                                Chave = Mid(sl, 7, Len(sl))
                            End If
                            ' qdo for final de arquivo sai da rotina
                            If sr.EndOfStream Then
                                sr.Close()
                                Exit Sub
                            End If
                        Loop
                    End If
                End If

                ' Teste para rotina GerarPDF
                If ws_função = "GerarPDF" Then
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ws_ok = True
                        Xmotivo = sl
                    End If
                    If sl.Contains("ERRO") Then
                        Rejeição = True
                        ws_ok = False
                        Xmotivo = sl
                    End If
                End If

                ' Teste para rotina validar_xml
                If ws_função = "Validar" Then
                    Do
                        sl = sr.ReadLine()
                        If sl.Contains("OK") Then
                            ws_ok = True
                        End If
                        If sl.Contains("ERRO") Then
                            Rejeição = True
                            ws_ok = False
                            Xmotivo = sl
                        End If
                        ' qdo for final de arquivo sai da rotina
                        If sr.EndOfStream = True Then
                            sr.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' Teste para rotina Transmitir
                If ws_função = "Enviar" Then
                    sl = sr.ReadLine()
                    If sl.Contains("ERRO") Then
                        Rejeição = True
                        ws_ok = False
                        Xmotivo = sl
                    End If

                    ' A one-line file ends here, before the OK branch would read further.
                    If sr.EndOfStream Then
                        sr.Close()
                        Exit Sub
                    End If

                    ' Lines between the OK line and [RETORNO] are appended to Xmotivo unchanged
                    ' and without a separator.
                    If sl.Contains("OK") Then
                        Do
                            sl = sr.ReadLine()
                            ' qdo for final de arquivo sai da rotina
                            If sr.EndOfStream Then
                                sr.Close()
                                Exit Sub
                            End If

                            ' procura o tag [RETORNO]
                            If InStr(sl, "[RETORNO]") Then
                                Do
                                    sl = sr.ReadLine()

                                    ' qdo for final de arquivo sai da rotina
                                    If sr.EndOfStream Then
                                        sr.Close()

                                        Exit Sub
                                    End If

                                    ' procura pega o numero do recibo dentro do retorno
                                    If InStr(sl, "NRec") Then
                                        ' Takes the 15 characters after the five-character "NRec="
                                        ' prefix.
                                        Recibo = Mid(sl, 6, 15)
                                    End If
                                    ' procura pega o numero de registro da nota dentro do retorno

                                    If InStr(sl, "[NFE" & Val(ws_nota) & "]") Then
                                        ' The line right after the section header is read and
                                        ' passed over before the loop reads the next one.
                                        sl = sr.ReadLine()
                                        ' ws_erro starts at 0 for this note and becomes 1 when a
                                        ' CStat other than 100 is read.
                                        ws_erro = 0
                                        Do
                                            sl = sr.ReadLine()

                                            ' qdo for final de arquivo sai da rotina
                                            If sr.EndOfStream Then
                                                sr.Close()
                                                Exit Sub
                                            End If

                                            If InStr(sl, "XMotivo") Then
                                                ' Rejection text is matched both with and without
                                                ' the accent.
                                                If sl.Contains("Rejeicao") Or sl.Contains("Rejeição") Then
                                                    Rejeição = True
                                                    ws_ok = False
                                                End If
                                                Xmotivo = Mid(sl, 9, Len(sl))
                                            End If

                                            If InStr(sl, "CStat") Then
                                                Status = Mid(sl, 7, 3)
                                                ' Status is compared as text, so only exactly "100"
                                                ' marks the note as authorized and sets ws_ok to
                                                ' True.
                                                If Status <> "100" Then
                                                    ws_erro = 1
                                                Else
                                                    Autorizado = True
                                                    ws_ok = True
                                                End If
                                            End If

                                            If InStr(sl, "NProt") Then
                                                Protocolo = Mid(sl, 7, 15)
                                            End If

                                            ' A DigVal line closes the note's section and ends the
                                            ' method.
                                            If InStr(sl, "DigVal") Then
                                                sr.Close()
                                                Exit Sub
                                            End If
                                        Loop
                                    End If
                                Loop

                            Else
                                Xmotivo = Xmotivo & sl
                            End If
                        Loop
                    End If
                End If

                ' Teste para rotina Imprimir
                If ws_função = "Imprimir" Then
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ws_ok = True
                        Xmotivo = sl
                    End If
                    If sl.Contains("ERRO") Then
                        ws_ok = False
                        Xmotivo = sl
                    End If
                End If

                ' Teste para rotina envia e-mail
                If ws_função = "e-mail" Then
                    sl = sr.ReadLine()

                    If sl.Contains("ERRO") Then
                        ws_ok = False
                        Xmotivo = sl
                        Exit Sub
                    End If
                    If sl.Contains("OK") Then
                        ws_ok = True
                        Xmotivo = sl
                        Exit Sub
                    Else
                        ws_ok = False
                        Xmotivo = sl
                        Exit Sub
                    End If
                End If

                ' Teste para rotina Status
                If ws_função = "Status" Then
                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        Xmotivo = sl
                        ws_ok = True
                    Else
                        ws_ok = False
                        Xmotivo = Xmotivo & " " & sl & vbNewLine
                    End If

                End If

                ' Teste para rotina Cancelar
                If ws_função = "Cancelar" Then
                    sl = sr.ReadLine()
                    If sl.Contains("ERRO") Then
                        ws_ok = False
                        Xmotivo = sl
                    End If
                    ' The [CANCELAMENTO] block is entered only from the line read in this pass. An
                    ' ERRO line before it sets ws_ok to False, and a later OK line or a CStat of
                    ' 135 or 155 sets it back to True.
                    If InStr(sl, "[CANCELAMENTO]") Then
                        Do
                            sl = sr.ReadLine()
                            If InStr(sl, "OK") Then
                                ws_ok = True
                            End If
                            If InStr(sl, "CStat") Then
                                Status = Mid(sl, 7, 3)
                                'evento 135 n tem protocolo de cancelamento e tb autoriza a cancelamento
                                If (Status = "135" Or Status = "155") Then
                                    ws_ok = True
                                End If
                            End If
                            If InStr(sl, "XMotivo") Then
                                Xmotivo = Mid(sl, 9, Len(sl))
                            End If

                            If InStr(sl, "NProt") Then
                                ' Here the protocol is cut to the 15 characters after the "NProt="
                                ' prefix.
                                Protocolo = Mid(sl, 7, 15)
                            End If
                            ' The whole tpEvento and xEvento lines, prefixes included, are added
                            ' to the message after a space; the xEvento line ends the method.
                            If InStr(sl, "tpEvento") Then
                                Xmotivo = Xmotivo + " " + sl
                            End If
                            If InStr(sl, "xEvento") Then
                                Xmotivo = Xmotivo + " " + sl
                                sr.Close()
                                Exit Sub
                            End If
                            ' qdo encontrar o final do arquivo sai da rotina
                            If sr.EndOfStream Then
                                sr.Close()
                                Exit Sub
                            End If
                        Loop
                    End If
                End If

                ' Teste para rotina ConsultaCadastro
                If ws_função = "ConsultaCadastro" Then
                    sl = sr.ReadLine()

                    ' After an OK line, every later line, the last one included, is appended to
                    ' Xmotivo with a line break.
                    If InStr(sl, "OK") Then
                        ws_ok = True
                        Do
                            sl = sr.ReadLine()
                            Xmotivo = Xmotivo & sl + vbNewLine
                            ' qdo for final de arquivo sai da rotina
                            If sr.EndOfStream Then
                                sr.Close()
                                Exit Sub
                            End If
                        Loop
                    End If
                End If

                ' Teste para rotina valida se o serviço esta em operação
                If ws_função = "Ativo" Then
                    sl = sr.ReadLine()
                    ' Each line of the file sets ws_ok again, so the last line alone decides;
                    ' SetVersao and FormaEmissao below work the same way.
                    If InStr(sl, "OK") Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If

                ' Teste para rotina SetVersao
                If ws_função = "SetVersao" Then
                    sl = sr.ReadLine()
                    If InStr(sl, "OK") Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If

                ' Teste para rotina FormadeEmissão
                If ws_função = "FormaEmissao" Then
                    sl = sr.ReadLine()
                    If InStr(sl, "OK") Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If

                ' This test is reached after the single-line branches; while lines remain, the
                ' next pass reads one more line for the same branch.
                If sr.EndOfStream Then
                    sr.Close()
                    Exit Sub
                End If
            Loop
            sr.Close()
            Finally
                sr.Close()
            End Try
        Else
            ' A missing file only shows a message, and every result except Xmotivo keeps its
            ' earlier value.
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub
End Class
