''' <summary>
''' Reads a response text file line by line and copies values out of labelled lines into outside
''' variables such as Status, Xmotivo, Protocolo, Recibo, ws_erro and ws_ok; neither method returns
''' anything. LerLinhalog scans for a section header such as [RETORNO], [CONSULTA], [CANCELAMENTO],
''' [INUTILIZACAO], [EVENTO001] or [DPEC] and hands the rest of the file to that section's loop.
''' LerLinhaCorreção looks only for the event section numbered by PróximoEvento. Each value is cut
''' with Mid at a fixed position just past its label and one more character, so a line CStat=100
''' gives Status 100. Each loop runs until a closing line or end of file, then closes the reader and
''' leaves the Sub.
''' </summary>
Public Class LerLinha
    ' Keeps each section loop reading; every loop leaves at its own end marker or at end of file.
    Private Shared ReadOnly ContinuarLendo As Boolean = True

    ''' <summary>
    ''' Once a section block is entered it ends only through Exit Sub, so the first header found
    ''' decides which values are set. The [RETORNO] branch reads ws_nota and the [DPEC] branch reads
    ''' ws_função, so both must be set before the call.
    ''' </summary>
    Public Shared Sub LerLinhalog(ByVal NomeArquivo As String)
        Dim objIn As IO.StreamReader
        Dim wslinha As String
        If IO.File.Exists(NomeArquivo) = True Then
            contador = 0

            objIn = New IO.StreamReader(NomeArquivo)

            ' The first line is read before the loop; each pass tests the current line and reads
            ' the next one at the bottom.
            wslinha = objIn.ReadLine()
            Do

                ' Inside [RETORNO], a rejected batch ends the read early; otherwise the loop
                ' searches for this note's own [NFE...] block.
                If InStr(wslinha, "[RETORNO]") Then
                    Do
                        wslinha = objIn.ReadLine()
                        If InStr(wslinha, "NRec") Then
                            ' Mid from 6 skips the first five characters and keeps at most 15, so
                            ' NRec=123 gives Recibo 123.
                            Recibo = Mid(wslinha, 6, 15)
                        End If


                        If InStr(wslinha, "XMotivo") Then
                            ' Only an XMotivo line that contains Rejeição counts as a failure
                            ' here; the whole line, label included, goes into Xmotivo.
                            If InStr(wslinha, "Rejeição") Then
                                Xmotivo = wslinha
                                ws_erro = 1
                                objIn.Close()

                                Exit Sub
                            End If
                        End If

                        ' Val drops leading zeros, so ws_nota 000045 makes this search for
                        ' [NFE45].
                        If InStr(wslinha, "[NFE" & Val(ws_nota) & "]") Then

                            ' The line right after the [NFE...] header is consumed without being
                            ' tested; the loop below tests lines from the next one on.
                            wslinha = objIn.ReadLine()

                            ' ws_erro is cleared only here, on entering the note's block, so if
                            ' the block is never found it keeps whatever value it had before the
                            ' call.
                            ws_erro = 0
                            Do

                                wslinha = objIn.ReadLine()

                                If InStr(wslinha, "XMotivo") Then
                                    Xmotivo = Mid(wslinha, 9, Len(wslinha))
                                End If

                                If InStr(wslinha, "CStat") Then
                                    ' Mid from 7 keeps three characters, so CStat=100 gives 100,
                                    ' which marks the note authorised; any other code sets ws_erro
                                    ' to 1. Autorizado is never set back to False here.
                                    Status = Mid(wslinha, 7, 3)
                                    If Status <> "100" Then
                                        ws_erro = 1
                                    Else
                                        Autorizado = True
                                    End If
                                End If

                                If InStr(wslinha, "NProt") Then
                                    ' NProt=123 gives Protocolo 123; at most 15 characters after
                                    ' the label are kept.
                                    Protocolo = Mid(wslinha, 7, 15)
                                End If

                                ' DigVal ends the note section, and the read stops here with
                                ' ws_erro as CStat left it.
                                If InStr(wslinha, "DigVal") Then

                                    objIn.Close()

                                    Exit Sub
                                End If

                                ' If the file ends before a DigVal line, the values read so far
                                ' are kept.
                                If objIn.EndOfStream = True Then

                                    objIn.Close()

                                    Exit Sub
                                End If

                            Loop

                        End If

                        ' If the file ends before the [NFE...] header, the Sub leaves with ws_erro
                        ' unchanged, although Recibo may already be set.
                        If objIn.EndOfStream = True Then

                            objIn.Close()

                            Exit Sub
                        End If

                    Loop While ContinuarLendo = True

                End If

                ' An ERRO line outside any section stops the read. Xmotivo gets that line and the
                ' next, each followed by a new line.
                If InStr(wslinha, "ERRO") Then
                    Xmotivo = wslinha & vbNewLine
                    wslinha = objIn.ReadLine()
                    Xmotivo = Xmotivo & wslinha & vbNewLine
                    ws_erro = 1
                    objIn.Close()

                    Exit Sub
                End If

                ' [CONSULTA] has no closing line and runs to end of file, so a later matching line
                ' overwrites an earlier value. Here NProt and ChNFe keep the whole rest of the
                ' line, not just 15 characters.
                If InStr(wslinha, "[CONSULTA]") Then
                    Do
                        wslinha = objIn.ReadLine()
                        If InStr(wslinha, "CStat") Then
                            Status = Mid(wslinha, 7, 3)
                        End If

                        If InStr(wslinha, "XMotivo") Then
                            Xmotivo = Mid(wslinha, 9, Len(wslinha))
                        End If

                        If InStr(wslinha, "NProt") Then
                            Protocolo = Mid(wslinha, 7, Len(wslinha))
                        End If

                        If InStr(wslinha, "ChNFe") Then
                            Chave = Mid(wslinha, 7, Len(wslinha))
                        End If

                        If objIn.EndOfStream = True Then

                            objIn.Close()

                            Exit Sub
                        End If
                    Loop While ContinuarLendo = True

                End If

                ' A cancellation counts as a success on any line containing OK or on CStat 135.
                ' The xEvento line closes the section.
                If InStr(wslinha, "[CANCELAMENTO]") Then
                    Do
                        wslinha = objIn.ReadLine()
                        If InStr(wslinha, "OK") Then
                            ws_ok = True
                        End If
                        If InStr(wslinha, "CStat") Then
                            Status = Mid(wslinha, 7, 3)
                            If Status = "135" Then
                                ws_ok = True
                            End If
                        End If

                        If InStr(wslinha, "XMotivo") Then
                            Xmotivo = Mid(wslinha, 9, Len(wslinha))
                        End If

                        If InStr(wslinha, "NProt") Then
                            Protocolo = Mid(wslinha, 7, 15)
                        End If

                        If InStr(wslinha, "tpEvento") Then
                            ' Xmotivo is first replaced by the XMotivo value, and then the whole
                            ' tpEvento and xEvento lines are appended after a space, so the text
                            ' comes out whole only if XMotivo appears first.
                            Xmotivo = Xmotivo & " " & wslinha
                        End If

                        If InStr(wslinha, "xEvento") Then
                            Xmotivo = Xmotivo & " " & wslinha
                            objIn.Close()

                            Exit Sub
                        End If

                        If objIn.EndOfStream = True Then

                            objIn.Close()

                            Exit Sub
                        End If
                    Loop While ContinuarLendo = True
                End If

                If InStr(wslinha, "OK") Then

                    ' Only this exact text leads into [INUTILIZACAO], and only when the very next
                    ' line is that header. Otherwise that next line stays in wslinha and goes
                    ' through the checks below in this same pass.
                    If wslinha = "OK: Inutilizacao de numero homologado" Then
                        wslinha = objIn.ReadLine()
                        If InStr(wslinha, "[INUTILIZACAO]") Then
                            ' The same rules as [CANCELAMENTO] apply: OK or CStat 135 sets ws_ok,
                            ' and the xEvento line ends the read.
                            Do

                                wslinha = objIn.ReadLine()
                                If InStr(wslinha, "OK") Then
                                    ws_ok = True
                                End If
                                If InStr(wslinha, "CStat") Then
                                    Status = Mid(wslinha, 7, 3)
                                    If Status = "135" Then
                                        ws_ok = True
                                    End If
                                End If

                                If InStr(wslinha, "XMotivo") Then
                                    Xmotivo = Mid(wslinha, 9, Len(wslinha))
                                End If

                                If InStr(wslinha, "NProt") Then
                                    Protocolo = Mid(wslinha, 7, 15)
                                End If

                                If InStr(wslinha, "tpEvento") Then
                                    Xmotivo = Xmotivo & " " & wslinha
                                End If

                                If InStr(wslinha, "xEvento") Then
                                    Xmotivo = Xmotivo & " " & wslinha
                                    objIn.Close()

                                    Exit Sub
                                End If

                                If objIn.EndOfStream = True Then

                                    objIn.Close()

                                    Exit Sub
                                End If
                            Loop While ContinuarLendo = True
                        End If
                    End If
                End If

                ' Here XMotivo is appended to Xmotivo rather than replacing it, so any text
                ' Xmotivo already held stays in front.
                If InStr(wslinha, "[EVENTO001]") Then
                    Do
                        wslinha = objIn.ReadLine()
                        If InStr(wslinha, "OK") Then
                            ws_ok = True
                        End If
                        If InStr(wslinha, "CStat") Then
                            Status = Mid(wslinha, 7, 3)
                            If Status = "135" Then
                                ws_ok = True
                            End If
                        End If

                        If InStr(wslinha, "XMotivo") Then
                            Xmotivo = Xmotivo & " " & Mid(wslinha, 9, Len(wslinha))
                        End If

                        If InStr(wslinha, "NProt") Then
                            Protocolo = Mid(wslinha, 7, 15)
                        End If

                        If InStr(wslinha, "tpEvento") Then
                            Xmotivo = Xmotivo & " " & wslinha
                        End If

                        If InStr(wslinha, "xEvento") Then
                            Xmotivo = Xmotivo & " " & wslinha
                            objIn.Close()

                            Exit Sub
                        End If

                        If objIn.EndOfStream = True Then

                            objIn.Close()

                            Exit Sub
                        End If
                    Loop While ContinuarLendo = True

                End If

                ' [DPEC] is recognised only when ws_função is EnviarDpec. Success is CStat 124 or
                ' any line containing OK, and the loop runs to end of file.
                If ws_função = "EnviarDpec" Then

                    If InStr(wslinha, "[DPEC]") Then
                        Do
                            wslinha = objIn.ReadLine()
                            If InStr(wslinha, "OK") Then
                                ws_ok = True
                            End If
                            If InStr(wslinha, "CStat") Then
                                Status = Mid(wslinha, 7, 3)
                                If Status = "124" Then
                                    ws_ok = True
                                End If
                            End If

                            If InStr(wslinha, "ID") Then
                                ' Mid from 4 skips ID= and adds a trailing space, so ID=123 gives
                                ' Protocolo 123 followed by a space.
                                Protocolo = Mid(wslinha, 4, Len(wslinha)) & " "
                            End If

                            If InStr(wslinha, "XMotivo") Then
                                ' The XMotivo text is followed by Em: and the DhRegDPEC value is
                                ' appended after it, so the message reads right only when XMotivo
                                ' comes before DhRegDPEC.
                                Xmotivo = Xmotivo & " " & Mid(wslinha, 9, Len(wslinha)) & " Em: "
                            End If

                            If InStr(wslinha, "nRegDPEC") Then
                                Recibo = Mid(wslinha, 10, Len(wslinha))
                            End If

                            If InStr(wslinha, "DhRegDPEC") Then
                                Xmotivo = Xmotivo & " " & Mid(wslinha, 11, Len(wslinha))
                            End If

                            If objIn.EndOfStream = True Then

                                objIn.Close()

                                Exit Sub
                            End If

                        Loop While ContinuarLendo = True
                    End If
                End If

                ' Any other line containing OK sets ws_ok and puts the whole line in Xmotivo; the
                ' read goes on, so a later OK line replaces it.
                If InStr(wslinha, "OK") Then
                    ws_ok = True
                    Xmotivo = wslinha
                End If

                ' End of file is tested before the read at the bottom, so that ReadLine always has
                ' a line to return.
                If objIn.EndOfStream = True Then

                    objIn.Close()

                    Exit Sub
                End If
                wslinha = objIn.ReadLine()
            Loop While ContinuarLendo = True

        End If
        ' Reached only when the file does not exist, because every path inside the If leaves
        ' through Exit Sub; objIn is still Nothing, so the Close below is skipped.
        MsgBox("Arquivo Não Encontrado.")
        If objIn IsNot Nothing Then
            objIn.Close()
        End If

    End Sub

    ''' <summary>
    ''' Parses the event section named by PróximoEvento into Status, DescricaoEvento, Protocolo,
    ''' CodigoEvento and DataRegistro, reading lower-case labels such as cStat and nProt. ws_ok
    ''' becomes True on cStat 135, and ws_erro becomes 1 on an ERRO line or when the outer scan runs
    ''' out of lines.
    ''' </summary>
    Public Shared Sub LerLinhaCorreção(ByVal NomeArquivo As String)
        Dim objIn As IO.StreamReader
        Dim wslinha As String
        If IO.File.Exists(NomeArquivo) = True Then
            contador = 0

            objIn = New IO.StreamReader(NomeArquivo)

            wslinha = objIn.ReadLine()

            ' An ERRO on the first line keeps only that line, while the check inside the loop also
            ' keeps the line after it.
            If InStr(wslinha, "ERRO") Then
                Xmotivo = wslinha & vbNewLine
                ws_erro = 1
                objIn.Close()

                Exit Sub
            End If

            Do
                ' This runs before the current line is tested, so once the line just read is the
                ' last one, the Sub leaves with ws_erro 1 and does not examine that line. Reaching
                ' it means the event header was not among the earlier lines.
                If objIn.EndOfStream = True Then
                    ws_erro = 1
                    objIn.Close()

                    Exit Sub
                End If
                If InStr(wslinha, "ERRO") Then
                    Xmotivo = wslinha & vbNewLine
                    wslinha = objIn.ReadLine()
                    Xmotivo = Xmotivo & wslinha & vbNewLine
                    ws_erro = 1
                    objIn.Close()

                    Exit Sub
                End If
                ' Integer.Parse throws when PróximoEvento is not a whole number; PróximoEvento 7
                ' gives the header [EVENTO007].
                If InStr(wslinha, "[EVENTO" & Format(Integer.Parse(PróximoEvento), "000") & "]") Then

                    Do
                        wslinha = objIn.ReadLine()

                        If InStr(wslinha, "cStat") Then
                            Status = Mid(wslinha, 7, 3)
                            If Status = "135" Then
                                ws_ok = True
                            End If
                        End If

                        ' The xMotivo value plus a space replaces DescricaoEvento, so xMotivo must
                        ' come before xEvento for both texts to remain.
                        If InStr(wslinha, "xMotivo") Then
                            DescricaoEvento = Mid(wslinha, 9, Len(wslinha)) & " "
                        End If

                        If InStr(wslinha, "nProt") Then
                            Protocolo = Mid(wslinha, 7, 15)
                        End If

                        If InStr(wslinha, "tpEvento") Then
                            CodigoEvento = Mid(wslinha, 10, Len(wslinha))
                        End If

                        If InStr(wslinha, "xEvento") Then
                            ' Example: xMotivo=Evento registrado followed by xEvento=Carta gives
                            ' Evento registrado  - Carta, with two spaces before the dash.
                            DescricaoEvento = DescricaoEvento & " - " & Mid(wslinha, 9, Len(wslinha))

                        End If

                        If InStr(wslinha, "dhRegEvento") Then
                            ' Mid from 13 skips dhRegEvento= and keeps the rest of the line.
                            DataRegistro = Mid(wslinha, 13, Len(wslinha))

                        End If

                        ' The event section has no closing line and ends only at end of file,
                        ' leaving ws_erro as it was; later matching lines overwrite earlier
                        ' values.
                        If objIn.EndOfStream = True Then

                            objIn.Close()

                            Exit Sub
                        End If

                    Loop While ContinuarLendo = True

                End If

                If objIn.EndOfStream = True Then

                    objIn.Close()

                    Exit Sub
                End If
                wslinha = objIn.ReadLine()
            Loop While ContinuarLendo = True

        End If
        ' As in LerLinhalog, this is reached only when the file is missing.
        MsgBox("Arquivo Não Encontrado.")
        If objIn IsNot Nothing Then
            objIn.Close()
        End If

    End Sub


End Class
