' Reads a response file and sets the success flag ws_ok and the message Xmotivo, with the parsing
' rule chosen by the operation name in ws_função. Callers set ws_função before calling and read
' ws_ok and Xmotivo afterwards. Most rules treat a line containing upper-case "OK" as success, and
' some also look for "ERRO".
Imports System.IO
Public Class LerLog

    'Lê o arquivo de resposta e atualiza ws_ok e Xmotivo conforme a função executada
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        ' Cleared first, so a missing file or a rule that never sets a message leaves it empty
        ' instead of keeping the previous call's text.
        Xmotivo = ""
        If File.Exists(nomearquivo) Then
            Dim leitor As New StreamReader(nomearquivo)
            Do While Not leitor.EndOfStream
                Dim linha As String
                ' The first line decides ws_ok and each later line is appended after a space, e.g.
                ' lines "OK ativo" and "porta 3434" give True and "OK ativo porta 3434".
                If ws_função = "Status" Then
                    Do
                        linha = leitor.ReadLine()
                        If linha.Contains("OK") Then
                            ws_ok = True
                            Xmotivo = linha
                        Else
                            ws_ok = False
                            Xmotivo = linha
                        End If
                        Do
                            linha = leitor.ReadLine()
                            Xmotivo = Xmotivo & " " & linha
                            If leitor.EndOfStream Then
                                leitor.Close()
                                Exit Sub
                            End If
                        Loop
                    Loop
                End If

                ' One line is read per pass of the outer loop; the first "OK" line returns True,
                ' and any other line sets False and reading goes on.
                If ws_função = "Encerrar" Then
                    linha = leitor.ReadLine()
                    If linha.Contains("OK") Then
                        ws_ok = True
                        leitor.Close()
                        Exit Sub
                    Else
                        ws_ok = False
                    End If
                End If

                ' Only "OK" lines update the result, so the last one wins, and one that also holds
                ' "ERRO" in any letter case means failure; with no "OK" line ws_ok keeps its
                ' previous value.
                If ws_função = "Inicializar" Then
                    Do
                        linha = leitor.ReadLine()
                        If linha.Contains("OK") Then
                            If linha.ToUpper().Contains("ERRO") Then
                                ws_ok = False
                            Else
                                ws_ok = True
                            End If
                            Xmotivo = linha
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                ' "ERRO" is checked after "OK", so a line with both means failure and the last
                ' matching line decides, e.g. "OK impresso" then "ERRO papel" gives False.
                If ws_função = "Imprimir" Then
                    ws_ok = False
                    Do
                        linha = leitor.ReadLine()
                        If linha.Contains("OK") Then
                            ws_ok = True
                            Xmotivo = linha
                        End If
                        If linha.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = linha
                        End If
                        If leitor.EndOfStream Then
                            leitor.Close()
                            Exit Sub
                        End If
                    Loop
                End If

                If ws_função = "Ativo" Then
                    Do
                        linha = leitor.ReadLine()
                        ' Every line overwrites ws_ok, so only the last line counts, and Xmotivo
                        ' stays empty.
                        If InStr(linha, "OK") <> 0 Then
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
                    linha = leitor.ReadLine()
                    If linha.Contains("OK") Then
                        Xmotivo = linha
                        ws_ok = True
                        Exit Sub
                    Else
                        ws_ok = False
                        Xmotivo = Xmotivo & " " & linha & vbCrLf
                        Exit Sub
                    End If
                End If

                ' An "OK" line is kept and reading continues, so a later line can override it; any
                ' other line is appended and ends the call.
                If ws_função = "Limpar" Then
                    linha = leitor.ReadLine()
                    If linha.Contains("OK") Then
                        Xmotivo = linha
                        ws_ok = True
                    Else
                        ws_ok = False
                        Xmotivo = Xmotivo & " " & linha & vbCrLf
                        leitor.Close()
                        Exit Sub
                    End If
                End If

                ' The last line holding "OK" or "ERRO" sets the result, and lines with neither
                ' change nothing.
                If ws_função = "Incluir" Then
                    linha = leitor.ReadLine()
                    If linha.Contains("OK") Then
                        Xmotivo = linha
                        ws_ok = True
                    End If
                    If linha.Contains("ERRO") Then
                        Xmotivo = linha
                        ws_ok = False
                    End If
                End If

                If ws_função = "Remessa" Then
                    linha = leitor.ReadLine()
                    If linha.Contains("OK") Then
                        Xmotivo = linha
                        ws_ok = True
                    End If
                    If linha.Contains("ERRO") Then
                        Xmotivo = linha
                        ws_ok = False
                    End If
                End If
            Loop
            ' Reached once the outer loop has read the whole file without an earlier return.
            leitor.Close()
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

End Class
