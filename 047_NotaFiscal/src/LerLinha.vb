' Parses a text response file line by line and copies its values into shared fields of
' NotaFiscalEletronica, which callers then read as the outcome. LerLinhalog scans until a line
' holds a known section marker or an ERRO line, then reads that section's key=value lines, cutting
' off the fixed-length key prefix with Mid. LerLinhaCorreção does the same for the one event
' section numbered by PróximoEvento. Both reset contador, close the reader before each Exit Sub
' and show a message box when the file is missing. Fields whose keys never appear keep their
' previous values, so results depend on what the caller cleared beforehand.
Imports System.IO
Imports Microsoft.VisualBasic

Public Class LerLinha

    ''' <summary>
    ''' Checks run in a fixed order on each line, and the first marker found decides the branch.
    ''' Each section branch reads its lines and returns, while a plain OK line only records itself
    ''' and scanning goes on.
    ''' </summary>
    Public Shared Sub LerLinhalog(ByVal NomeArquivo As String)
        Dim Leitura As StreamReader
        If (File.Exists(NomeArquivo)) Then
            NotaFiscalEletronica.contador = 0
            Leitura = New StreamReader(NomeArquivo)
            Dim linha As String
            ' On an empty file ReadLine returns Nothing, InStr gives 0 for every marker, and the
            ' end-of-stream check at the bottom closes and exits.
            linha = Leitura.ReadLine()
            Do

                ' InStr returns a 1-based position or 0, so any nonzero result counts as a match
                ' wherever the key appears in the line.
                If InStr(linha, "[RETORNO]") Then
                    ' Skips ahead to this note's result header, keeping the receipt from any NRec
                    ' line passed on the way. Val gives the numeric form of ws_nota, so a ws_nota
                    ' of "0005" stops at "[NFE5]".
                    Do

                        linha = Leitura.ReadLine
                        If InStr(linha, "NRec") Then
                            ' "NRec=" is 5 characters, so position 6 starts the value and 15
                            ' characters are kept.
                            NotaFiscalEletronica.Recibo = Mid(linha, 6, 15)
                        End If
                    Loop While InStr(linha, "[NFE" & Val(NotaFiscalEletronica.ws_nota) & "]") = False AndAlso Not Leitura.EndOfStream
                    ' Discards the line right after the [NFEn] header before key lines are read.
                    linha = Leitura.ReadLine
                    ' ws_erro is cleared only here, so an error flag left from an earlier call
                    ' survives every other branch, and the ERRO branch sets it.
                    NotaFiscalEletronica.ws_erro = 0
                    Do

                        linha = Leitura.ReadLine
                        If InStr(linha, "XMotivo") Then
                            ' "XMotivo=" is 8 characters. Mid from 9 with length Len(linha) takes
                            ' the rest of the line, since Mid stops at the end of the string.
                            NotaFiscalEletronica.Xmotivo = Mid(linha, 9, Len(linha))

                        End If

                        If InStr(linha, "CStat") Then
                            ' "CStat=" is 6 characters, so Mid(linha, 7, 3) keeps the three-digit
                            ' code. Only "100" sets Autorizado and any other code sets ws_erro to
                            ' 1; Autorizado is never set False here.
                            NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                            If NotaFiscalEletronica.Status <> "100" Then
                                NotaFiscalEletronica.ws_erro = 1
                            Else
                                NotaFiscalEletronica.Autorizado = True
                            End If

                        End If

                        If InStr(linha, "NProt") Then
                            ' "NProt=" is also 6 characters, and the protocol is cut to 15
                            ' characters.
                            NotaFiscalEletronica.Protocolo = Mid(linha, 7, 15)

                        End If

                        ' DigVal ends the block. Reading stops here and ws_erro keeps the value set from CStat.
                        If InStr(linha, "DigVal") Then
                            Leitura.Close()
                            Exit Sub
                        End If

                    Loop Until Leitura.EndOfStream
                    ' Reached when no DigVal line appears before the end of the file; the fields
                    ' read so far are kept.
                    Leitura.Close()
                    Exit Sub
                End If

                ' An ERRO line before any section marker makes the message that line plus the next
                ' one, each followed by CR LF, and marks the call as failed.
                If InStr(linha, "ERRO") Then

                    NotaFiscalEletronica.Xmotivo = linha + Chr(13) + Chr(10)
                    linha = Leitura.ReadLine()
                    NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & linha & Chr(13) + Chr(10)
                    NotaFiscalEletronica.ws_erro = 1
                    Leitura.Close()
                    Exit Sub
                End If

                ' A query result is read to the end of the file with no stop key, so the last
                ' occurrence of each key wins. Here NProt and ChNFe keep the whole rest of the
                ' line instead of 15 characters.
                If InStr(linha, "[CONSULTA]") Then

                    Do

                        linha = Leitura.ReadLine
                        If InStr(linha, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(linha, 7, 3)

                        End If

                        If InStr(linha, "XMotivo") Then
                            NotaFiscalEletronica.Xmotivo = Mid(linha, 9, Len(linha))

                        End If

                        If InStr(linha, "NProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(linha, 7, Len(linha))

                        End If

                        If InStr(linha, "ChNFe") Then
                            NotaFiscalEletronica.Chave = Mid(linha, 7, Len(linha))

                        End If

                    Loop Until Leitura.EndOfStream
                    Leitura.Close()
                    Exit Sub
                End If


                ' ws_ok becomes True on any line containing OK or on status 135. It is never set
                ' False in this method, so a True left from an earlier call persists.
                If InStr(linha, "[CANCELAMENTO]") Then
                    Do
                        linha = Leitura.ReadLine
                        If InStr(linha, "OK") Then
                            NotaFiscalEletronica.ws_ok = True

                        End If

                        If InStr(linha, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                            If NotaFiscalEletronica.Status = "135" Then
                                NotaFiscalEletronica.ws_ok = True
                            End If


                        End If

                        If InStr(linha, "XMotivo") Then
                            NotaFiscalEletronica.Xmotivo = Mid(linha, 9, Len(linha))

                        End If
                        If InStr(linha, "NProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(linha, 7, 15)


                        End If


                        ' tpEvento and xEvento lines are appended whole, key included, after the
                        ' reason; xEvento ends the read.
                        If InStr(linha, "tpEvento") Then
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha

                        End If

                        If InStr(linha, "xEvento") Then
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha
                            Leitura.Close()
                            Exit Sub
                        End If
                    Loop Until Leitura.EndOfStream
                    Leitura.Close()
                    Exit Sub
                End If

                ' Only the exact line "OK: Inutilizacao de numero homologado" followed by an
                ' [INUTILIZACAO] line enters this section. Otherwise the next line is already in
                ' linha and is checked against the markers below this point but not against the
                ' ones above.
                If InStr(linha, "OK") Then
                    If linha = "OK: Inutilizacao de numero homologado" Then
                        linha = Leitura.ReadLine
                        If InStr(linha, "[INUTILIZACAO]") Then
                            Do
                                linha = Leitura.ReadLine
                                If InStr(linha, "OK") Then
                                    NotaFiscalEletronica.ws_ok = True

                                End If

                                ' The same status 135 rule as for cancellation applies.
                                If InStr(linha, "CStat") Then
                                    NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                                    If NotaFiscalEletronica.Status = "135" Then
                                        NotaFiscalEletronica.ws_ok = True
                                    End If

                                End If

                                If InStr(linha, "XMotivo") Then
                                    NotaFiscalEletronica.Xmotivo = Mid(linha, 9, Len(linha))

                                End If
                                If InStr(linha, "NProt") Then
                                    NotaFiscalEletronica.Protocolo = Mid(linha, 7, 15)

                                End If


                                If InStr(linha, "tpEvento") Then
                                    NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha

                                End If

                                If InStr(linha, "xEvento") Then
                                    NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha
                                    Leitura.Close()
                                    Exit Sub
                                End If


                            Loop Until Leitura.EndOfStream
                            Leitura.Close()
                            Exit Sub
                        End If
                    End If
                End If
                ' XMotivo is appended to the existing Xmotivo here, so text from an earlier call
                ' or from an earlier plain OK line in this file stays in front.
                If InStr(linha, "[EVENTO001]") Then
                    Do
                        linha = Leitura.ReadLine
                        If InStr(linha, "OK") Then
                            NotaFiscalEletronica.ws_ok = True

                        End If

                        If InStr(linha, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                            If NotaFiscalEletronica.Status = "135" Then
                                NotaFiscalEletronica.ws_ok = True
                            End If

                        End If

                        If InStr(linha, "XMotivo") Then
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & Mid(linha, 9, Len(linha))

                        End If
                        If InStr(linha, "NProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(linha, 7, 15)

                        End If


                        If InStr(linha, "tpEvento") Then
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha

                        End If

                        If InStr(linha, "xEvento") Then
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & linha
                            Leitura.Close()
                            Exit Sub
                        End If


                    Loop Until Leitura.EndOfStream
                    Leitura.Close()
                    Exit Sub
                End If


                ' [DPEC] counts as a section only when ws_função is "EnviarDpec"; otherwise that
                ' line falls through to the generic OK check.
                If NotaFiscalEletronica.ws_função = "EnviarDpec" Then
                    If InStr(linha, "[DPEC]") Then
                        Do
                            linha = Leitura.ReadLine
                            If InStr(linha, "OK") Then
                                NotaFiscalEletronica.ws_ok = True

                            End If
                            If InStr(linha, "CStat") Then
                                NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                                ' For this section the accepted status is 124 instead of 135.
                                If NotaFiscalEletronica.Status = "124" Then
                                    NotaFiscalEletronica.ws_ok = True
                                End If

                            End If
                            If InStr(linha, "ID") Then
                                ' "ID=" is 3 characters, so the value starts at 4 and a trailing
                                ' space is added.
                                NotaFiscalEletronica.Protocolo = Mid(linha, 4, Len(linha)) & " "

                            End If

                            If InStr(linha, "XMotivo") Then
                                ' The reason ends with " Em: " so that a following DhRegDPEC line
                                ' completes it with the registration time.
                                NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & Mid(linha, 9, Len(linha)) & " Em: "

                            End If

                            If InStr(linha, "nRegDPEC") Then
                                ' "nRegDPEC=" is 9 characters and "DhRegDPEC=" is 10, hence the
                                ' starts at 10 and 11. "DhRegDPEC" does not contain "nRegDPEC", so
                                ' each line hits only its own check.
                                NotaFiscalEletronica.Recibo = Mid(linha, 10, Len(linha))

                            End If
                            If InStr(linha, "DhRegDPEC") Then
                                NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & " " & Mid(linha, 11, Len(linha))

                            End If

                        Loop Until Leitura.EndOfStream
                        Leitura.Close()
                        Exit Sub
                    End If
                End If

                ' A plain OK line outside any section marks success and replaces Xmotivo with the
                ' whole line, then scanning continues.
                If InStr(linha, "OK") Then
                    NotaFiscalEletronica.ws_ok = True
                    NotaFiscalEletronica.Xmotivo = linha
                End If


                ' EndOfStream is tested before reading, so the loop stops only after the last line
                ' has been checked.
                If Leitura.EndOfStream Then
                    Leitura.Close()
                    Exit Sub
                Else
                    linha = Leitura.ReadLine()
                End If
            Loop
        Else
            ' When the file is missing no shared field is touched, not even contador.
            MsgBox("Arquivo Não Encontrado.")
        End If
    End Sub

    ''' <summary>
    ''' Reads the result of sending one event. An ERRO line or running out of lines before the
    ''' [EVENTOnnn] header fails the call; otherwise that section fills status, protocol, event
    ''' code, description and registration time.
    ''' </summary>
    Public Shared Sub LerLinhaCorreção(ByVal NomeArquivo As String)
        Dim Leitura As StreamReader
        If (File.Exists(NomeArquivo)) Then
            NotaFiscalEletronica.contador = 0
            Leitura = New StreamReader(NomeArquivo)

            Dim linha As String
            linha = Leitura.ReadLine()
            ' An ERRO on the first line keeps only that line, while the ERRO check inside the loop
            ' also appends the following line.
            If InStr(linha, "ERRO") Then

                NotaFiscalEletronica.Xmotivo = linha & Chr(13) + Chr(10)
                NotaFiscalEletronica.ws_erro = 1
                Leitura.Close()
                Exit Sub

            End If
            Do

                ' End of stream is tested before the current line is matched, so the file's last
                ' line is never examined and running out of lines without the header sets ws_erro
                ' to 1.
                If Leitura.EndOfStream Then
                    NotaFiscalEletronica.ws_erro = 1
                    Leitura.Close()
                    Exit Sub
                End If

                If InStr(linha, "ERRO") Then

                    NotaFiscalEletronica.Xmotivo = linha & Chr(13) + Chr(10)
                    linha = Leitura.ReadLine()
                    NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo & linha & Chr(13) + Chr(10)
                    NotaFiscalEletronica.ws_erro = 1
                    Leitura.Close()
                    Exit Sub
                End If

                ' PróximoEvento must hold integer text or Integer.Parse throws. Format pads it to
                ' three digits, so "2" looks for "[EVENTO002]".
                If InStr(linha, "[EVENTO" & Format(Integer.Parse(NotaFiscalEletronica.PróximoEvento), "000") & "]") Then
                    ' Keys here start in lower case (cStat, xMotivo, nProt). Reading runs to the
                    ' end of the file, so matching keys in later lines overwrite these fields.
                    Do
                        linha = Leitura.ReadLine

                        If InStr(linha, "cStat") Then
                            ' "cStat=" is 6 characters. Status 135 sets ws_ok, and a later
                            ' rejection reason can set it back to False.
                            NotaFiscalEletronica.Status = Mid(linha, 7, 3)
                            If NotaFiscalEletronica.Status = "135" Then
                                NotaFiscalEletronica.ws_ok = True
                            End If

                        End If

                        If InStr(linha, "xMotivo") Then
                            ' A reason containing "Rejeição" stores the whole line in Xmotivo and
                            ' clears ws_ok. In every case DescricaoEvento is reset to the reason
                            ' text plus a space.
                            If InStr(linha, "Rejeição") Then
                                NotaFiscalEletronica.Xmotivo = linha
                                NotaFiscalEletronica.ws_ok = False
                            End If
                            NotaFiscalEletronica.DescricaoEvento = Mid(linha, 9, Len(linha)) & " "

                        End If
                        If InStr(linha, "nProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(linha, 7, 15)

                        End If


                        If InStr(linha, "tpEvento") Then
                            ' "tpEvento=" is 9 characters, so the code starts at 10.
                            NotaFiscalEletronica.CodigoEvento = Mid(linha, 10, Len(linha))

                        End If

                        If InStr(linha, "xEvento") Then
                            ' Appends after the reason, giving reason, " - " and event when
                            ' xMotivo comes first; an xMotivo after this line would overwrite it.
                            NotaFiscalEletronica.DescricaoEvento = NotaFiscalEletronica.DescricaoEvento & " - " & Mid(linha, 9, Len(linha))

                        End If

                        If InStr(linha, "dhRegEvento") Then
                            ' "dhRegEvento=" is 12 characters, so the value starts at 13.
                            NotaFiscalEletronica.DataRegistro = Mid(linha, 13, Len(linha))

                        End If


                    Loop Until Leitura.EndOfStream
                    Leitura.Close()
                    Exit Sub
                End If

                If Leitura.EndOfStream Then
                    Leitura.Close()
                    Exit Sub
                Else
                    linha = Leitura.ReadLine()
                End If
            Loop
        Else
            MsgBox("Arquivo Não Encontrado.")
        End If
    End Sub
End Class
