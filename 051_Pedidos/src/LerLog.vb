' Reads a response file line by line and turns it into shared results, choosing the parsing rules
' by the operation name in ws_função. Every branch can set ws_ok, and most fill Xmotivo. The sale
' and cancel branches also take a file path and a 44-character key from an Arquivo line, while
' error branches set ws_erro or rejeição. LerLogBalança reads another file by simpler
' OK/ERRO/False rules into the same ws_ok and Xmotivo.
Imports System.IO

Public Class LerLog
    ''' <summary>
    ''' Each branch runs its own reading loop and leaves through Exit Sub once the stream ends, so
    ''' the outer loop normally makes one pass; only the branches that read without exiting come
    ''' back to it.
    ''' </summary>
    Public Shared Sub log(msg As String, nomearquivo As String)


        Dim leitor As StreamReader
        ' Xmotivo is cleared so text from an earlier call does not leak in, but ws_ok is not
        ' reset, so a branch that sets nothing keeps the previous call's value.
        Xmotivo = ""
        If File.Exists(nomearquivo) Then
            leitor = New System.IO.StreamReader(nomearquivo)
            Do While Not leitor.EndOfStream
                Dim Linha As String
                ' The first line decides ws_ok by whether it contains OK and starts Xmotivo; each
                ' later line is appended after a space and followed by CRLF, so lines "OK", "a",
                ' "b" give True with "OK a\r\n b\r\n".
                If ws_função = "Abertura" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            ws_ok = True
                            Xmotivo = Linha
                        Else
                            ws_ok = False
                            Xmotivo = Linha
                        End If
                        Do
                            Linha = leitor.ReadLine()
                            Xmotivo = Xmotivo & " " & Linha & Chr(13) + Chr(10)
                            If leitor.EndOfStream Then
                                leitor.Close()
                                Exit Sub
                            End If
                        Loop
                    Loop
                End If

                ' Lines are skipped until one contains OK or ERRO; the OK path then reads the rest
                ' of the file as a result report, and the ERRO path collects the error text.
                If ws_função = "CriarEnviarCFe" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            Do
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                                Linha = leitor.ReadLine()
                                ' Success comes from this text or from return code 6000; because
                                ' every line is checked in order, the last matching line decides
                                ' ws_ok and Xmotivo, which keeps at most the first 64 characters.
                                If Linha.Contains("Emitido com sucesso") Then
                                    ws_ok = True

                                    Xmotivo = Mid(Linha, 1, 64)
                                End If
                                ' Lines of 20 characters or fewer are ignored; Mid from position 9
                                ' drops the first 8 characters, the length of "Arquivo=", leaving
                                ' the path.
                                If Linha.Contains("Arquivo") Then
                                    If Len(Linha) > 20 Then
                                        NomearquivoSAT = Mid(Linha, 9)
                                        ' The key is the 44 characters just before ".xml", because
                                        ' IndexOf is zero-based and Mid is one-based. If ".xml"
                                        ' starts at index 100, Mid starts at 57 and takes indexes
                                        ' 56–99. Without ".xml" at index 44 or later the key is empty.
                                        ws_chave = If(Linha.IndexOf(".xml") >= 44, Mid(Linha, Linha.IndexOf(".xml") - 43, 44), "")
                                    End If
                                End If
                                ' "CodigoDeRetorno=" is 16 characters, so Mid(Linha, 17, 4) reads
                                ' the four-digit code: "CodigoDeRetorno=6000" yields "6000". 6000
                                ' sets success, 6010 failure, and any other code leaves ws_ok as
                                ' it was.
                                If Linha.Contains("CodigoDeRetorno") Then
                                    If Mid(Linha, 17, 4) = "6000" Then
                                        ws_ok = True
                                        Xmotivo = Mid(Linha, 1, 64)
                                    End If
                                    If Mid(Linha, 17, 4) = "6010" Then
                                        ws_ok = False
                                        Xmotivo = Mid(Linha, 1, 64)
                                    End If
                                End If
                                ' The Resultado text, from the 10th character on, is appended to
                                ' whatever message earlier lines set; a length past the end of the
                                ' line just returns the rest of it.
                                If Linha.Contains("Resultado") Then
                                    Xmotivo = Xmotivo & " " & Mid(Linha, 10, Linha.Length)
                                End If
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                            Loop
                        ElseIf Linha.Contains("ERRO") Then
                            ' The trimmed error line plus CRLF starts the message, the key is
                            ' cleared and ws_erro flags the failure; ws_ok is not touched. Later
                            ' lines are appended with no separator.
                            Xmotivo = Trim(Mid(Linha, 1, Len(Linha))) & Chr(13) + Chr(10)
                            ws_chave = ""
                            ws_erro = 1
                            Do
                                Linha = leitor.ReadLine()
                                Xmotivo = Xmotivo & Linha
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                            Loop
                        End If
                        ' A line with neither marker is passed over; if it was the last line, the
                        ' method ends without setting ws_ok.
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop

                End If

                ' Same layout as the sale branch, but after OK only lines from the [CANCELAMENTO]
                ' header on are read, and the path goes to NomearquivoSATcancel.
                If ws_função = "CancelarCFe" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            Do
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                                Linha = leitor.ReadLine()
                                If Linha.Contains("[CANCELAMENTO]") Then
                                    ' This loop reads to the end of the file, so every line after
                                    ' the header is treated as part of the section.
                                    Do

                                        If leitor.EndOfStream Then
                                            leitor.Close()
                                            Exit Sub
                                        End If
                                        Linha = leitor.ReadLine()
                                        If Linha.Contains("Arquivo") Then
                                            If Len(Linha) > 20 Then
                                                NomearquivoSATcancel = Mid(Linha, 9)
                                                ' Same 44-character key extraction as in the sale
                                                ' branch.
                                                ws_chave = If(Linha.IndexOf(".xml") >= 44, Mid(Linha, Linha.IndexOf(".xml") - 43, 44), "")
                                            End If
                                        End If
                                        If Linha.Contains("Resultado") Then
                                            Xmotivo = Mid(Linha, 29, 57)
                                        End If
                                        ' Same code position as in the sale branch: 7000 sets
                                        ' success, 7007 and 6010 failure; the message comes only
                                        ' from the Resultado line.
                                        If Linha.Contains("CodigoDeRetorno") Then
                                            If Mid(Linha, 17, 4) = "7000" Then
                                                ws_ok = True
                                            End If
                                            If Mid(Linha, 17, 4) = "7007" Then
                                                ws_ok = False
                                            End If
                                            If Mid(Linha, 17, 4) = "6010" Then
                                                ws_ok = False
                                            End If
                                        End If
                                    Loop
                                End If
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                            Loop

                        ElseIf Linha.Contains("ERRO") Then
                            ' Same error collection as in the sale branch.
                            Xmotivo = Trim(Mid(Linha, 1, Len(Linha))) & Chr(13) + Chr(10)
                            ws_chave = ""
                            ws_erro = 1
                            Do
                                Linha = leitor.ReadLine()
                                Xmotivo = Xmotivo & Linha
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                            Loop
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' Every line overwrites ws_ok, so only the last line counts: "OK" followed by
                ' "fim" gives False.
                If ws_função = "ImprimirExtratoVenda" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            ws_ok = True
                        Else
                            ws_ok = False
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' Same last-line rule as ImprimirExtratoVenda.
                If ws_função = "ExtrairLog" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            ws_ok = True
                        Else
                            ws_ok = False
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If
                ' ERRO is matched in any case and sets failure with the line as message; an
                ' Arquivo line longer than 20 characters sets success and the path. When both
                ' appear, whichever comes later wins.
                If ws_função = "GerarPDFSAT" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.ToUpper.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = Linha
                        End If
                        If Linha.Contains("Arquivo") Then
                            If Len(Linha) > 20 Then
                                ws_ok = True
                                NomearquivoSAT = Mid(Linha, 9)
                            End If
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' Only the first line is read: OK returns success with Xmotivo left empty, and
                ' ERRO sets rejeição with the line as message.
                If ws_função = "ImprimirExtratoResumido" Then
                    Linha = leitor.ReadLine()
                    If Linha.Contains("OK") Then
                        ws_ok = True
                        leitor.Close()
                        Exit Sub
                    ElseIf Linha.Contains("ERRO") Then
                        rejeição = True
                        ws_ok = False
                        Xmotivo = Linha
                        leitor.Close()
                        Exit Sub
                    End If
                End If

                ' Only the first line is read and only OK is acted on; any other first line leaves
                ' ws_ok unchanged.
                If ws_função = "Encerrar" Then
                    Linha = leitor.ReadLine()
                    If Linha.Contains("OK") Then
                        ws_ok = True
                        leitor.Close()
                        Exit Sub
                    End If
                End If
                If ws_função = "Inicializar" Then
                    Do

                        Linha = leitor.ReadLine()
                        ' A line containing both OK and ERRO, in any case, counts as failure, so
                        ' "OK - ERRO" gives False. Each line overwrites ws_ok and Xmotivo, so the
                        ' last line sets the outcome.
                        If Linha.Contains("OK") Then
                            If Linha.ToUpper.Contains("ERRO") Then
                                ws_ok = False
                            Else
                                ws_ok = True
                            End If

                            Xmotivo = Linha
                            If leitor.EndOfStream Then
                                leitor.Close()
                                Exit Sub
                            End If
                        Else
                            ws_ok = False
                            Xmotivo = Linha
                            If leitor.EndOfStream Then
                                leitor.Close()
                                Exit Sub
                            End If
                        End If
                    Loop
                End If
                ' After the first OK line, the rest is scanned as key=value status lines. No check
                ' sets ws_ok to True, so it keeps its earlier value unless a warning fires; when
                ' several fire, the last message remains.
                If ws_função = "StatusOperacional" Then
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then

                            Do
                                If leitor.EndOfStream Then
                                    leitor.Close()
                                    Exit Sub
                                End If
                                Linha = leitor.ReadLine()
                                If Linha.ToUpper.Contains("CERT_VENCIMENTO") Then
                                    ' The last 10 characters are parsed as a date in the current
                                    ' culture's format, and an expiry before today plus 60 days
                                    ' raises the warning; Mid(Linha, 17, 10) skips the
                                    ' 16-character "CERT_VENCIMENTO=" label for the message.
                                    If CDate(Right(Linha, 10)) < Today.AddDays(60) Then
                                        Xmotivo = "ATENÇÃO! DATA DE VENCIMENTO DO CERTIFICADO DIGITAL DO APARELHO SAT: " & Mid(Linha, 17, 10) & ", ESTÁ PRÓXIMA DO VENCIMENTO, VERIFICAR TROCA DO EQUIPAMENTO."
                                        ws_ok = False
                                    End If
                                End If


                                If Linha.ToUpper.Contains("STATUS_LAN") Then
                                    ' The whole upper-cased line must equal the value, so trailing
                                    ' spaces or extra text do not raise the warning; the
                                    ' ESTADO_OPERACAO check matches the same way.
                                    If Linha.ToUpper = "STATUS_LAN=NAO_CONECTADO" Then
                                        Xmotivo = "Atenção! verificar cabo de rede desconetado, equipamento pode ser bloqueado."
                                        ws_ok = False
                                    End If
                                End If
                                If Linha.ToUpper.Contains("ESTADO_OPERACAO") Then
                                    If Linha.ToUpper = "ESTADO_OPERACAO=BLOQUEADO" Then
                                        Xmotivo = "Atenção! Equipamento encontra-se bloqueado, entrar em contato com o suporte."
                                        ws_ok = False
                                    End If
                                End If
                            Loop

                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' The first line decides ws_ok; after it, the last line containing Arquivo becomes
                ' Xmotivo, the whole line included.
                If ws_função = "GerarPDFExtratoVenda" Then
                    Linha = leitor.ReadLine()

                    If Linha.Contains("OK") Then
                        ws_ok = True
                    Else
                        ws_ok = False

                    End If
                    If leitor.EndOfStream Then
                        leitor.Close()
                        Exit Sub
                    End If
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("Arquivo") Then
                            Xmotivo = Linha
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                If ws_função = "CancelarCFe" Then
                    Linha = leitor.ReadLine()
                    If Linha.Contains("ERRO") Then
                        rejeição = True
                        ws_ok = False
                        Xmotivo = Linha
                        Exit Sub
                    End If
                    If Linha.Contains("OK") Then
                        Do
                            Linha = leitor.ReadLine()
                            If Linha.Contains("xMotivo") Then
                                rejeição = False
                                ws_ok = True
                                Xmotivo = Linha
                            End If
                            If Linha.Contains("ultNSU") Then
                                rejeição = False
                                ws_ok = True
                                ws_opção = Linha
                            End If
                            If leitor.EndOfStream Then
                                leitor.Close()
                                Exit Sub
                            End If
                        Loop
                    End If
                End If

                ' This branch reads one line without exiting, so the outer loop brings control
                ' back here line by line until the stream ends, and the reader is closed after
                ' that loop. The last OK or ERRO line decides, and ERRO wins on a line holding
                ' both.
                If ws_função = "ImprimirExtratoCancelamento" Then
                    Linha = leitor.ReadLine()
                    If Linha.Contains("OK") Then
                        ws_ok = True
                        Xmotivo = Linha
                    End If
                    If Linha.Contains("ERRO") Then
                        rejeição = True
                        ws_ok = False
                        Xmotivo = Linha
                    End If
                End If
                If ws_função = "Imprimir" Then


                    ' ws_ok starts False, so a file with no OK line reports failure; an ERRO line
                    ' after an OK line turns it back, and the last marker line wins.
                    ws_ok = False
                    Do
                        Linha = leitor.ReadLine()
                        If Linha.Contains("OK") Then
                            ws_ok = True
                            Xmotivo = Linha
                        End If
                        If Linha.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = Linha
                        End If

                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub

                        End If
                    Loop
                End If
                If ws_função = "Ativo" Then
                    Do
                        Linha = leitor.ReadLine()
                        ' InStr returns 0 when OK is absent; every line overwrites ws_ok, so the
                        ' last line decides.
                        If InStr(Linha, "OK") <> 0 Then
                            ws_ok = True

                        Else
                            ws_ok = False
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If

                    Loop
                End If


                If ws_função = "Status" Then
                    Linha = leitor.ReadLine()
                    ' Only the first line is read; on failure it is appended to the Xmotivo
                    ' cleared at the start, so "falha" gives " falha" plus CRLF.
                    If Linha.Contains("OK") Then
                        Xmotivo = Linha
                        ws_ok = True
                        leitor.Close()
                        Exit Sub
                    Else
                        ws_ok = False
                        Xmotivo = Xmotivo & " " & Linha & Chr(13) + Chr(10)
                        leitor.Close()
                        Exit Sub
                    End If


                End If
            Loop

            leitor.Close()
        Else
            ' A missing file shows a message and changes no shared result other than the Xmotivo
            ' already cleared.
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub
End Class

Public Class LerLogBalança


    ''' <summary>
    ''' Each line is checked in turn: "False" reports the scale as not connected and "ERRO" keeps
    ''' the line as the message, and both leave the inner loop so the outer loop goes on to the next
    ''' line. Any other line sets ws_ok from OK and becomes Xmotivo, so the last line decides.
    ''' Xmotivo is not cleared first, and a missing file changes nothing.
    ''' </summary>
    Public Shared Sub log(msg As String, nomearquivo As String)


        Dim leitor As StreamReader
        If File.Exists(nomearquivo) Then
            leitor = New System.IO.StreamReader(nomearquivo)
            Do While Not leitor.EndOfStream
                Do
                    Dim Linha As String
                    Linha = leitor.ReadLine()
                    If Linha.Contains("False") Then
                        ws_ok = False
                        Xmotivo = "Balança não conectada."
                        Exit Do
                    End If
                    If Linha.Contains("ERRO") Then
                        ws_ok = False
                        Xmotivo = Linha
                        Exit Do
                    End If

                    If Linha.Contains("OK") Then
                        ws_ok = True

                    Else
                        ws_ok = False
                    End If
                    Xmotivo = Linha
                    If leitor.EndOfStream Then
                        leitor.Close()
                        Exit Sub
                    End If

                Loop
            Loop
            leitor.Close()

        End If
    End Sub
End Class
