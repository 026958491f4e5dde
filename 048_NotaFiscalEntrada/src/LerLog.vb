' Reads a result text file laid out in INI-style sections and interprets it according to the
' shared ws_função value, leaving the outcome in shared state: ws_ok for success and Xmotivo for
' the message, plus status, protocolo, Chave, Rejeição, NSU and Contador for some operations.
' Callers must set ws_função before calling and read the shared fields afterwards. For
' DistribuicaoDFe it also reads section values through Fu_le_MeuiniTxtACBR, stores the NSU
' counters with EscreveIni and inserts one DistribuiçãoDFE row per new RESNFE section through
' BLL.Comando. TextoSql escapes every value placed in that SQL.
Imports System.IO
Public Class LerLog

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. D'Avila becomes
    ''' D''Avila; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Every branch reads with one StreamReader. Branches that do not exit fall through to the
    ''' end-of-file check at the bottom of the outer loop.
    ''' </summary>
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        ' Cleared first because the Status failure branch and the ConsultaCadastro branch append
        ' to Xmotivo. A Status failure therefore yields a leading space, then the line, then CRLF.
        Xmotivo = ""
        ' When the file is missing, only a message box is shown and ws_ok keeps whatever value it
        ' had before.
        If File.Exists(nomearquivo) Then
            Using objReader As New StreamReader(nomearquivo)
            Dim resultado As String
            ' If a single-line branch (Certificado, CNPJ, Encerrar, Ativo, SetVersao,
            ' FormaEmissao) leaves lines unread, this loop runs the same branch again on the next
            ' line. A later line can overwrite the result, and a line with neither OK nor ERRO
            ' leaves it unchanged.
            Do While objReader.EndOfStream = False
                ' Scans for the first line containing ERRO or OK. ERRO is tested first, so a line
                ' containing both counts as an error.
                If ws_função = "DistribuicaoDFe" Then
                    ' One instance holds the response header and is then reused for each RESNFE
                    ' section, so its fields are overwritten section by section.
                    Dim ConsNSU As New Model.ACBR
                    Do
                        resultado = objReader.ReadLine
                        ' ReadLine returns Nothing past the end of the stream, which ends the scan
                        ' without changing ws_ok.
                        If resultado Is Nothing Then
                            objReader.Close()
                            Exit Sub
                        End If
                        ' Xmotivo becomes the error line, CRLF, and the line after it.
                        If resultado.ToUpper.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = resultado & vbCrLf
                            resultado = objReader.ReadLine
                            Xmotivo = Xmotivo + resultado
                            objReader.Close()
                            Exit Sub
                        End If
                        If resultado.ToUpper.Contains("OK") Then
                            ws_ok = True
                            Do
                                resultado = objReader.ReadLine
                                ' EndOfStream is tested right after reading, so the file's last
                                ' line is never checked for the header and the sub exits instead.
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If

                                ' Reset on every skipped line, so Contador starts from 0 before
                                ' rows are counted below.
                                Contador = 0
                            Loop Until InStr(resultado.ToUpper, "[DISTRIBUICAODFE]", CompareMethod.Binary) <> 0
                            ' Header values are looked up by section name and key rather than
                            ' taken from the lines being read here.
                            ConsNSU.cStat = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "cStat", 100).Trim
                            ConsNSU.xMotivo = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "xMotivo", 300).Trim
                            ConsNSU.dhResp = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "dhResp", 100).Trim
                            ConsNSU.indCont = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "indCont", 100).Trim
                            ConsNSU.ultNSU = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "ultNSU", 100).Trim
                            ConsNSU.maxNSU = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "maxNSU", 100).Trim
                            ConsNSU.NomeArq = Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "arquivo", 300).Trim
                            ' The stored ultNSU is one past the last NSU returned. For example,
                            ' ultNSU 123 stores 124 under NotaFiscal/ultNSU, next to MaxNsu.
                            NSU = ConsNSU.ultNSU + 1
                            EscreveIni("NotaFiscal", "MaxNsu", ConsNSU.maxNSU)
                            EscreveIni("NotaFiscal", "ultNSU", NSU)
                            Dim Index As Integer = 0
                            ' Runs until end of stream, handling each RESNFE section header it
                            ' meets; there is no other exit.
                            Do
                                resultado = objReader.ReadLine
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                                ' The match is made on the upper-cased line, but the index is cut
                                ' from fixed positions, so the header must start at column 1.
                                If InStr(resultado.ToUpper, "[RESNFE", CompareMethod.Binary) <> 0 Then
                                    ' For "[RESNFE007]", characters 8–10 are "007", so Index is 7,
                                    ' and Format(7, "000") rebuilds the section name RESNFE007.
                                    ' CInt throws if those characters are not numeric.
                                    Index = CInt(Mid(resultado, 8, 3))
                                    ConsNSU.NSU = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "NSU", 100).Trim
                                    ConsNSU.chNFe = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "chNFe", 300).Trim
                                    ConsNSU.CNPJ = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "CNPJCPF", 300).Trim
                                    ConsNSU.xNome = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "xNome", 300).Trim
                                    ConsNSU.IE = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "IE", 300).Trim
                                    ConsNSU.dhEvento = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "dhEvento", 300).Trim
                                    ConsNSU.dEmi = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "dhEmi", 300).Trim
                                    ConsNSU.tpNF = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "tpNf", 300).Trim
                                    ConsNSU.cSitNFe = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "cSitNFe", 300).Trim
                                    ConsNSU.tpEvento = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "tpEvento", 300).Trim
                                    ' cOrgao is the 8 characters of the access key starting at
                                    ' position 27, i.e. positions 27–34 of a 44-character chNFe.
                                    ConsNSU.cOrgao = Mid(Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "chNFe", 300).Trim, 27, 8)
                                    ' When a section has no vNF, its value is 0.
                                    If Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "vNF", 100).Trim <> "" Then
                                        If TipoBcoDados = "SQL" Then
                                            ConsNSU.vNF = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "vNF", 100).Trim
                                        Else
                                            ConsNSU.vNF = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "vNF", 100).Trim
                                        End If
                                    Else
                                        ConsNSU.vNF = 0
                                    End If
                                    ConsNSU.dhRecbto = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "dhRecbto", 300).Trim
                                    ConsNSU.digVal = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "digVal", 300).Trim
                                    ConsNSU.nProt = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "nProt", 300).Trim
                                    ConsNSU.XML = Fu_le_MeuiniTxtACBR("RESNFE" & Format(Index, "000"), "XML", 300).Trim
                                    Dim cmd As New BLL.Comando
                                    ' A row is inserted only when no row with this NSU exists, so
                                    ' reading the same file again adds no duplicates.
                                    If cmd.ExecutarExisteRegistro("select * from distribuiçãoDfe where nsu='" & TextoSql(ConsNSU.NSU) & "'") = False Then
                                        MySql = "insert into DistribuiçãoDFE(NSU,Data,Evento,Seq,Tipo,Situação,Motivo,Valor,Orgão,CNPJ,Nome,DataResposta,Chave,Arquivo,DigVal,Protocolo,XML,Manifestação,DataManifestação)"
                                        ' VALUES follows a tab. The 19 values map to the 19
                                        ' columns in order: Data takes dhEmi, Evento is 'NF-e',
                                        ' Seq, Tipo and Motivo are single spaces, and
                                        ' DataManifestação is null.
                                        MySql = MySql & "VALUES" & vbTab & "('" & TextoSql(ConsNSU.NSU) & "','" & TextoSql(ConsNSU.dEmi) & "','NF-e',' ','"
                                        ' The Valor text has its comma turned into a dot, e.g.
                                        ' 1234,56 becomes 1234.56.
                                        MySql = MySql & " ','" & TextoSql(ConsNSU.cSitNFe) & "',' ','" & TextoSql(ConsNSU.vNF.ToString.Replace(",", ".")) & "','"
                                        ' DataResposta keeps only the first 10 characters of
                                        ' dhResp.
                                        MySql = MySql & TextoSql(ConsNSU.cOrgao) & "','" & TextoSql(ConsNSU.CNPJ) & "','" & TextoSql(ConsNSU.xNome) & "','" & TextoSql(Mid(ConsNSU.dhResp, 1, 10)) & "','"
                                        MySql = MySql & TextoSql(ConsNSU.chNFe) & "','" & TextoSql(ConsNSU.NomeArq) & "','" & TextoSql(ConsNSU.digVal) & "','" & TextoSql(ConsNSU.nProt) & "','"
                                        MySql = MySql & "',' '," & "null)"
                                        ' A failed insert shows the SQL and Err.Description and
                                        ' does not count. Each successful insert adds 1 to
                                        ' Contador, so Contador ends as the number of rows
                                        ' inserted from this file.
                                        If cmd.ExecutarComando(MySql) = False Then
                                            MsgBox("Comando não executado: " & MySql & " " & Err.Description)
                                        Else
                                            Contador = Contador + 1
                                        End If
                                    End If
                                End If

                            Loop
                        End If
                    Loop Until objReader.EndOfStream
                    ' Reached when end of stream comes before any ERRO or OK line.
                    objReader.Close()
                    Exit Sub
                End If
                ' Reads until a line contains OK. A CSTAT line met first settles the result there:
                ' for example, "cStat=138" gives Mid(7, 3) = "138" and ws_ok True, while any other
                ' code gives False.
                If ws_função = "DistribuicaoDFePorChaveNFe" Then
                    Do
                        resultado = objReader.ReadLine
                        ' The last line of the file is never tested. Reaching it first gives ws_ok
                        ' False with that line as Xmotivo.
                        If objReader.EndOfStream Then
                            ws_ok = False
                            Xmotivo = resultado
                            objReader.Close()
                            Exit Sub
                        End If
                        If resultado.ToUpper.Contains("CSTAT") Then
                            If Mid(resultado, 7, 3) = "138" Then
                                ws_ok = True
                            Else
                                ws_ok = False
                            End If

                            Do
                                resultado = objReader.ReadLine
                                If resultado.ToUpper.Contains("XMOTIVO") Then
                                    ' "xMotivo=" is 8 characters long, so taking from position 9
                                    ' keeps only the message text.
                                    Xmotivo = Mid(resultado, 9, Len(resultado))
                                End If
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                            Loop
                        End If

                    Loop Until resultado.ToUpper.Contains("OK")
                    ' An OK line without a prior CSTAT line means success. The rest of the file is
                    ' read and discarded.
                    ws_ok = True
                    Do
                        resultado = objReader.ReadLine
                    Loop Until objReader.EndOfStream
                    objReader.Close()
                    Exit Sub

                End If
                ' After the first line containing "[EVENTO", the next line is skipped. Reading
                ' then continues to "[EVENTO001]", whose cStat decides the result: 135 means
                ' success. Xmotivo becomes the xMotivo text, a space, and the xEvento text.
                If ws_função = "Evento" Then
                    Do
                        resultado = objReader.ReadLine
                        If resultado.ToUpper.Contains("[EVENTO") Then
                            resultado = objReader.ReadLine
                            Do
                                resultado = objReader.ReadLine
                                ' Running out of lines before [EVENTO001] sets ws_ok False. The
                                ' reader is left to the Using block to close.
                                If resultado Is Nothing Then
                                    ws_ok = False
                                    Exit Sub
                                End If
                                If resultado.ToUpper.Contains("[EVENTO001]") Then
                                    Exit Do
                                End If
                            Loop
                            Do

                                resultado = objReader.ReadLine
                                If resultado.ToUpper.Contains("CSTAT") Then
                                    If Mid(resultado, 7, 3) = "135" Then
                                        ws_ok = True
                                    Else
                                        ws_ok = False
                                    End If
                                    Do
                                        resultado = objReader.ReadLine
                                        If resultado.ToUpper.Contains("XMOTIVO") Then
                                            Xmotivo = Mid(resultado, 9, Len(resultado))
                                        End If
                                        If resultado.ToUpper.Contains("XEVENTO") Then
                                            ' "xEvento=" is also 8 characters long, so position 9
                                            ' starts its value.
                                            Xmotivo = Xmotivo + " " + Mid(resultado, 9, Len(resultado))
                                        End If
                                        If objReader.EndOfStream = True Then Exit Do
                                    Loop
                                    objReader.Close()
                                    Exit Sub
                                End If
                                If objReader.EndOfStream = True Then Exit Do
                            Loop
                            objReader.Close()
                            Exit Sub
                        End If
                        ' Only reached for lines before any [EVENTO section. An error line and the
                        ' line after it become Xmotivo.
                        If resultado.ToUpper.Contains("ERRO") Then
                            ws_ok = False
                            Xmotivo = resultado & vbCrLf
                            resultado = objReader.ReadLine
                            Xmotivo = Xmotivo + resultado
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop Until objReader.EndOfStream
                    objReader.Close()
                    Exit Sub
                End If
                If ws_função = "Certificado" Then
                    resultado = objReader.ReadLine
                    If resultado.ToUpper.Contains("OK") Then
                        ' Drops the first four characters of the OK line and keeps the next ten.
                        Xmotivo = Mid(resultado, 5, 10)
                        ws_ok = True
                    End If
                    If resultado.ToUpper.Contains("ERRO") Then
                        Xmotivo = resultado
                        ws_ok = False
                    End If

                End If
                If ws_função = "CNPJ" Then
                    resultado = objReader.ReadLine
                    If resultado.ToUpper.Contains("OK") Then
                        ' Keeps everything from the fifth character of the OK line onward.
                        Xmotivo = Mid(resultado, 5, Len(resultado))
                        ws_ok = True
                    End If
                    If resultado.ToUpper.Contains("ERRO") Then
                        Xmotivo = resultado
                        ws_ok = False
                    End If

                End If
                ' A line without OK sets ws_ok False. If lines remain, the outer loop tries the
                ' next line, and a later OK line still ends with success.
                If ws_função = "Encerrar" Then
                    resultado = objReader.ReadLine
                    If resultado.ToUpper.Contains("OK") Then
                        ws_ok = True
                        objReader.Close()
                        Exit Sub
                    Else
                        ws_ok = False
                    End If
                End If
                ' Scans to the [NFE001] section, recording any ERRO line on the way. The whole
                ' line containing xMotivo, key included, then becomes Xmotivo with ws_ok True,
                ' even if an ERRO line was seen before.
                If ws_função = "BaixarXML" Then
                    Do
                        resultado = objReader.ReadLine
                        If resultado.ToUpper.Contains("ERRO") Then
                            Xmotivo = resultado
                            ws_ok = False
                        End If
                        If objReader.EndOfStream Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop Until InStr(resultado.ToUpper, "[NFE001]", CompareMethod.Binary) <> 0
                    Do

                        resultado = objReader.ReadLine

                        ' The last line is still checked for xMotivo before the branch gives up.
                        ' That Contains check is case-sensitive.
                        If objReader.EndOfStream And Not resultado.Contains("xMotivo") Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop Until resultado.Contains("xMotivo")
                    Xmotivo = resultado
                    ws_ok = True
                    objReader.Close()
                    Exit Sub
                End If
                ' Skips to the [CONSULTA] section and assumes success. An ERRO line later sets
                ' Rejeição and clears ws_ok.
                If ws_função = "Consultar" Then
                    Do
                        resultado = objReader.ReadLine
                        If resultado Is Nothing Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop Until InStr(resultado.ToUpper, "[CONSULTA]", CompareMethod.Binary) <> 0
                    ws_ok = True
                    Do
                        resultado = objReader.ReadLine
                        If resultado.ToUpper.Contains("ERRO") Then
                            Rejeição = True
                            ws_ok = False
                            Xmotivo = resultado
                        End If
                        ' Binary comparison makes the key names case-sensitive: "cStat" would not
                        ' match. "CStat=", "NProt=" and "ChNFe=" are 6 characters long, so values
                        ' start at position 7, and status keeps just 3 characters.
                        If InStr(resultado, "CStat", CompareMethod.Binary) <> 0 Then
                            status = Mid(resultado, 7, 3)
                        End If
                        If InStr(resultado, "XMotivo", CompareMethod.Binary) <> 0 Then
                            Xmotivo = Mid(resultado, 9, Len(resultado))
                        End If
                        If InStr(resultado, "NProt", CompareMethod.Binary) <> 0 Then
                            protocolo = Mid(resultado, 7, Len(resultado))
                        End If
                        If InStr(resultado, "ChNFe", CompareMethod.Binary) <> 0 Then
                            Chave = Mid(resultado, 7, Len(resultado))
                        End If

                    Loop Until objReader.EndOfStream
                    objReader.Close()
                    Exit Sub

                End If
                ' A case-sensitive test on the first line. On failure, the line is appended to
                ' Xmotivo with a separating space and CRLF.
                If ws_função = "Status" Then
                    resultado = objReader.ReadLine
                    If resultado.Contains("OK") Then
                        Xmotivo = resultado
                        ws_ok = True
                        objReader.Close()
                        Exit Sub
                    Else
                        ws_ok = False
                        Xmotivo = Xmotivo + " " + resultado + vbCrLf
                        objReader.Close()
                        Exit Sub
                    End If
                End If
                If ws_função = "ConsultaCadastro" Then
                    resultado = objReader.ReadLine
                    ' On OK, every remaining line is gathered into Xmotivo, each followed by CRLF.
                    ' Otherwise ws_ok is False and control falls through to the end-of-file check.
                    If InStr(resultado, "OK", CompareMethod.Binary) <> 0 Then
                        ws_ok = True
                        Do
                            resultado = objReader.ReadLine
                            Xmotivo = Xmotivo & resultado & vbCrLf
                        Loop Until objReader.EndOfStream
                        objReader.Close()
                        Exit Sub
                    Else
                        ws_ok = False
                    End If
                End If
                ' Ativo, SetVersao and FormaEmissao judge only a case-sensitive OK in the line
                ' read, then fall through to the end-of-file check.
                If ws_função = "Ativo" Then
                    resultado = objReader.ReadLine
                    If InStr(resultado, "OK", CompareMethod.Binary) <> 0 Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If
                If ws_função = "SetVersao" Then
                    resultado = objReader.ReadLine
                    If InStr(resultado, "OK", CompareMethod.Binary) <> 0 Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If
                If ws_função = "FormaEmissao" Then
                    resultado = objReader.ReadLine
                    If InStr(resultado, "OK", CompareMethod.Binary) <> 0 Then
                        ws_ok = True
                    Else
                        ws_ok = False
                    End If
                End If
                ' Single-line branches reach this point. If unread lines remain, the outer loop
                ' repeats with the same ws_função.
                If objReader.EndOfStream Then
                    objReader.Close()
                    Exit Sub
                End If
            Loop
            objReader.Close()
            End Using
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

End Class
