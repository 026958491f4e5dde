' Reads a text response file line by line and turns it into results on members reached through
' NotaFiscalEletronica, choosing how to parse by the operation name held in
' NotaFiscalEletronica.ws_função. Each branch looks for OK or ERRO markers, key=value lines such
' as CStat= and XMotivo=, or bracketed section headers. From these it writes ws_ok, Xmotivo,
' Status, Protocolo, Chave and related fields, which the caller reads after log returns. For
' DistribuicaoDFe it also fetches each result section's fields through
' NotaFiscalEletronica.Fu_le_MeuiniTxtACBR and inserts rows into the DistribuiçãoDFE table through
' Comando. The caller must set ws_função, and for sending also Modelo and ws_nota, before calling
' log, because those values decide which lines are read and how.
Imports System.IO
Imports NotaFiscal.BLL
Imports NotaFiscal.Model
''' <summary>
''' LerLog has no instance state: both of its members are Shared, and every result of a parse is
''' left on NotaFiscalEletronica members rather than returned.
''' </summary>
Public Class LerLog
    ''' <summary>
    ''' Doubles every single quote so the value can sit between single quotes in the SQL text built
    ''' below; for example D'Agua becomes D''Agua, which SQL reads back as D'Agua. Every text value
    ''' in the inserts passes through here, while the vNF value and the null literal are appended
    ''' directly.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Parses the response file named by nomearquivo and reports only through shared
    ''' NotaFiscalEletronica members. Most branches close the reader and leave with Exit Sub as soon
    ''' as they have what they need. The remaining branches fall through to the end-of-file check at
    ''' the bottom of the outer loop.
    ''' </summary>
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        ' Xmotivo is cleared first because several branches append to it rather than replace it,
        ' for example Status, ConsultaCadastro and ConsultaCNPJ. ws_ok is not cleared here, so a
        ' branch that finds neither an OK nor an ERRO marker leaves the value from the previous
        ' call; only Imprimir and e-mail set it to False before reading.
        NotaFiscalEletronica.Xmotivo = ""
        ' When the file is absent, only a message box is shown; apart from the cleared Xmotivo, no
        ' shared result member changes.
        If System.IO.File.Exists(nomearquivo) = True Then
            Dim objReader As New StreamReader(nomearquivo)
            Dim Registro As String
            ' The outer loop runs only while unread lines remain, so an empty file skips every
            ' branch. Each pass tests ws_função against each operation name in turn. A branch that
            ' neither reads to the end nor exits consumes one line per pass and relies on the
            ' check at the bottom of the loop to stop, so the next pass repeats that same branch
            ' on the next line.
            Do While objReader.EndOfStream = False
                ' DistribuicaoDFe is handled here in full. After an OK line the reader skips to
                ' the [DISTRIBUICAODFE] header, stores the NSU counters, then inserts one table
                ' row per result section. Every path through this block ends in Exit Sub, either
                ' inside the loops or right after them.
                If NotaFiscalEletronica.ws_função = "DistribuicaoDFe" Then
                    ' A single ACBR object carries values across all sections of the file, so a
                    ' field that a branch does not read again keeps whatever the header or an
                    ' earlier section put there; the RESEVE insert, for instance, writes xMotivo
                    ' as it was last set.
                    Dim lercteos As New ACBR
                    Do
                        Registro = objReader.ReadLine
                        ' The end-of-stream test comes right after each read, so once the line
                        ' just read is the last one, the method closes and returns without testing
                        ' that line.
                        If objReader.EndOfStream Then
                            objReader.Close()
                            Exit Sub
                        End If
                        ' An ERRO line ends the parse with ws_ok False and Xmotivo holding this
                        ' line and the one after it, joined by a carriage return and line feed.
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro + Chr(13) + Chr(10)
                            Registro = objReader.ReadLine
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro
                            objReader.Close()
                            Exit Sub
                        End If
                        ' An OK line leads on: the lines after it, up to the [DISTRIBUICAODFE]
                        ' header, are skipped, and contador is zeroed on each of them.
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True
                            Do
                                Registro = objReader.ReadLine
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                                NotaFiscalEletronica.contador = 0
                            Loop While InStr(Registro.ToUpper, "[DISTRIBUICAODFE]") = 0
                            ' The header fields are fetched by section name and key through
                            ' Fu_le_MeuiniTxtACBR and never taken from Registro, so the reader's
                            ' position only decides which sections are visited, not the values
                            ' read for them.
                            lercteos.cStat = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "cStat", 100).Trim
                            lercteos.xMotivo = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "xMotivo", 300).Trim
                            lercteos.dhResp = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "dhResp", 100).Trim
                            lercteos.indCont = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "indCont", 100).Trim
                            lercteos.ultNSU = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "ultNSU", 100).Trim
                            lercteos.maxNSU = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "maxNSU", 100).Trim
                            lercteos.NomeArq = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("DISTRIBUICAODFE", "NomeArq", 300).Trim
                            ' MaxNsu and ultNSU plus one are written through EscreveIni under the
                            ' NotaFiscal section before any row is inserted. They are therefore
                            ' already stored even if every later insert fails or the file ends
                            ' before the first result section.
                            NotaFiscalEletronica.EscreveIni("NotaFiscal", "MaxNsu", lercteos.maxNSU)
                            NotaFiscalEletronica.EscreveIni("NotaFiscal", "ultNSU", lercteos.ultNSU + 1)
                            Dim i As Integer = 0
                            ' This loop visits every line after the header and reacts to three
                            ' kinds of section header, RESNFE, RESEVE and InfEve, each followed by
                            ' a three-digit number. It ends only through the end-of-stream exit.
                            Do
                                Registro = objReader.ReadLine
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                                ' Upper-casing lets the header appear in any case. [RESNFE is
                                ' seven characters, so Mid(Registro, 8, 3) takes the number: for
                                ' [RESNFE004] it yields 004, i becomes 4, and Format(i, "000")
                                ' rebuilds RESNFE004 as the section name for every lookup below.
                                If InStr(Registro.ToUpper, "[RESNFE") <> 0 Then
                                    ' Here the three characters are converted to Integer
                                    ' implicitly, whereas the RESEVE and InfEve branches pass them
                                    ' through Val first; both give 4 for 004.
                                    i = Mid(Registro, 8, 3)
                                    lercteos.NSU = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "NSU", 100).Trim
                                    lercteos.chNFe = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "chNFe", 300).Trim
                                    lercteos.CNPJ = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "CNPJ", 300).Trim
                                    lercteos.xNome = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "xNome", 300).Trim
                                    lercteos.IE = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "IE", 300).Trim
                                    lercteos.dhEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "dhEvento ", 300).Trim
                                    lercteos.dEmi = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "dEmi", 300).Trim
                                    lercteos.tpNF = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "TpNf", 300).Trim
                                    lercteos.cSitNFe = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "cSitNFe", 300).Trim
                                    lercteos.tpEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "tpEvento", 300).Trim
                                    ' When a section has no vNF, its value is 0.
                                    If NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "vNF", 100).Trim <> "" Then
                                        lercteos.vNF = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "vNF", 100).Trim
                                    Else
                                        lercteos.vNF = 0
                                    End If
                                    lercteos.dhRecbto = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "dhRecbto", 300).Trim
                                    lercteos.digVal = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "digVal", 300).Trim
                                    lercteos.nProt = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "nProt", 300).Trim
                                    lercteos.XML = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESNFE" & Format(i, "000"), "Xml", 300).Trim
                                    ' The insert runs only when ExecutarExisteRegistro returns
                                    ' False for a select on this NSU, so NSU is the value used to
                                    ' skip sections already stored, whether from an earlier run or
                                    ' a repeat inside the same file.
                                    Dim cm As New Comando
                                    If cm.ExecutarExisteRegistro("select * from distribuiçãoDfe where nsu='" + TextoSql(lercteos.NSU) + "'") = False Then
                                        ' The RESNFE row fills Evento with the literal NF-e and
                                        ' leaves Seq, Tipo, Motivo, Orgão and Manifestação as a
                                        ' single space. It puts dEmi in Data and cSitNFe in
                                        ' Situação and sets DataManifestação to null. The nineteen
                                        ' values follow the column list in order.
                                        NotaFiscalEletronica.MySql = "insert into DistribuiçãoDFE(NSU,Data,Evento,Seq,Tipo,Situação,Motivo,Valor,Orgão,CNPJ,Nome,DataResposta,Chave,Arquivo,DigVal,Protocolo,XML,Manifestação,DataManifestação)"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + "VALUES" + vbTab + "('" + TextoSql(lercteos.NSU) + "','" + TextoSql(lercteos.dEmi) + "','NF-e',' ','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + " ','" + TextoSql(lercteos.cSitNFe) + "',' ','" + CStr(lercteos.vNF) + "','"
                                        ' Only the first ten characters of dhResp go into
                                        ' DataResposta; the rest of that text is dropped.
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + " ','" + TextoSql(lercteos.CNPJ) + "','" + TextoSql(lercteos.xNome) + "','" + TextoSql(Mid(lercteos.dhResp, 1, 10)) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.chNFe) + "','" + TextoSql(lercteos.NomeArq) + "','" + TextoSql(lercteos.digVal) + "','" + TextoSql(lercteos.nProt) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.XML) + "',' ',null)"
                                        ' A failed insert shows the SQL text and Err.Description
                                        ' in a message box, then parsing carries on with the next
                                        ' section, so one failed row does not stop the others.
                                        If cm.ExecutarComando(NotaFiscalEletronica.MySql) = False Then
                                            MsgBox("Comando não executado: " + NotaFiscalEletronica.MySql + " " + Err.Description)
                                        End If
                                    End If
                                End If
                                ' RESEVE sections are read the same way. Val turns the three
                                ' characters after [RESEVE into the index, so [RESEVE012] gives 12
                                ' and Format restores RESEVE012.
                                If InStr(Registro.ToUpper, "[RESEVE") <> 0 Then
                                    i = Val(Mid(Registro, 8, 3))
                                    lercteos.nProt = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "NProt", 100).Trim
                                    lercteos.NSU = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "NSU", 100).Trim
                                    lercteos.chNFe = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "chNFe", 100).Trim
                                    lercteos.tpEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "tpEvento", 100).Trim
                                    lercteos.dhEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "dhEvento", 100).Trim
                                    lercteos.nSeqEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "nSeqEvento", 100).Trim
                                    lercteos.cOrgao = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "cOrgao", 100).Trim
                                    lercteos.CNPJ = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "CNPJ", 100).Trim
                                    lercteos.IE = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "IE", 100).Trim
                                    lercteos.xNome = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "xNome", 100).Trim
                                    lercteos.dEmi = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "dEmi", 100).Trim
                                    lercteos.tpNF = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "tpNF", 100).Trim
                                    If NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "vNF", 100).Trim <> "" Then
                                        lercteos.vNF = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "vNF", 100).Trim
                                    Else
                                        lercteos.vNF = 0
                                    End If
                                    lercteos.dhRecbto = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "dhRecbto", 100).Trim
                                    lercteos.digVal = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "digVal", 100).Trim
                                    lercteos.cSitNFe = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "cSitNFe", 100).Trim
                                    lercteos.nProt = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "nProt", 100).Trim
                                    lercteos.XML = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("RESEVE" & Format(i, "000"), "XML", 300).Trim
                                    Dim cm As New Comando
                                    If cm.ExecutarExisteRegistro("select * from distribuiçãoDfe where nsu='" + TextoSql(lercteos.NSU) + "'") = False Then
                                        ' Unlike the RESNFE row, this one stores dhEvento as Data
                                        ' and the text from Verificar_escrição_Evento for tpEvento
                                        ' as Evento. It also stores nSeqEvento as Seq, tpEvento as
                                        ' Tipo, cOrgao as Orgão, the whole of dhResp as
                                        ' DataResposta, and xMotivo as carried on the shared
                                        ' object.
                                        NotaFiscalEletronica.MySql = "insert into DistribuiçãoDFE(NSU,Data,Evento,Seq,Tipo,Situação,Motivo,Valor,Orgão,CNPJ,Nome,DataResposta,Chave,Arquivo,DigVal,Protocolo,XML,Manifestação,DataManifestação)"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + "VALUES" + vbTab + "('" + TextoSql(lercteos.NSU) + "','" + TextoSql(lercteos.dhEvento) + "','" + NotaFiscalEletronica.Verificar_escrição_Evento(lercteos.tpEvento) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.nSeqEvento) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.tpEvento) + "','" + TextoSql(lercteos.cSitNFe) + "','" + TextoSql(lercteos.xMotivo) + "','" + CStr(lercteos.vNF) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.cOrgao) + "','" + TextoSql(lercteos.CNPJ) + "','" + TextoSql(lercteos.xNome) + "','" + TextoSql(lercteos.dhResp) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.chNFe) + "','" + TextoSql(lercteos.NomeArq) + "','" + TextoSql(lercteos.digVal) + "','" + TextoSql(lercteos.nProt) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.XML) + "',' ',null)"
                                        If cm.ExecutarComando(NotaFiscalEletronica.MySql) = False Then
                                            MsgBox("Comando não executado: " + NotaFiscalEletronica.MySql + " " + Err.Description)
                                        End If
                                    End If
                                End If

                                ' The InfEve test is case-sensitive, unlike the two above. Each
                                ' InfEve section is paired with the ProEve section of the same
                                ' number: NSU, dhEvento, nSeqEvento, CNPJ, EmixNome and cteDhemi
                                ' come from ProEve###, and the rest from InfEve###.
                                If InStr(Registro, "[InfEve") <> 0 Then
                                    i = Val(Mid(Registro, 8, 3))
                                    lercteos.nProt = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "NProt", 100).Trim
                                    lercteos.NSU = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "NSU", 100).Trim
                                    lercteos.chNFe = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "chNFe", 100).Trim
                                    lercteos.tpEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "tpEvento", 100).Trim
                                    lercteos.dhEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "dhEvento", 100).Trim
                                    lercteos.nSeqEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "nSeqEvento", 100).Trim
                                    lercteos.cOrgao = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "cOrgao", 100).Trim
                                    lercteos.CNPJ = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "CNPJ", 100).Trim
                                    ' IE, vNF, digVal and cSitNFe are not looked up for these
                                    ' sections; they are set to fixed values here, replacing
                                    ' whatever an earlier section left on the shared object.
                                    lercteos.IE = ""
                                    lercteos.xNome = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "EmixNome", 100).Trim
                                    lercteos.dEmi = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("ProEve" & Format(i, "000"), "cteDhemi", 100).Trim
                                    lercteos.tpNF = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "tpNF", 100).Trim
                                    lercteos.vNF = 0
                                    lercteos.dhRecbto = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "dhRegEvento", 100).Trim
                                    lercteos.digVal = " "
                                    lercteos.cSitNFe = ""
                                    lercteos.nProt = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "nProt", 100).Trim
                                    lercteos.XML = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "XML", 300).Trim
                                    lercteos.xMotivo = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "xMotivo", 300).Trim

                                    lercteos.xEvento = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "xEvento", 300).Trim
                                    lercteos.cStat = NotaFiscalEletronica.Fu_le_MeuiniTxtACBR("InfEve" & Format(i, "000"), "cStat", 10).Trim
                                    Dim cm As New Comando
                                    If cm.ExecutarExisteRegistro("select * from distribuiçãoDfe where nsu='" + TextoSql(lercteos.NSU) + "'") = False Then
                                        ' This insert adds a twentieth column, cStat. It also
                                        ' trims dhEvento and dhResp to their first ten characters
                                        ' before storing them as Data and DataResposta.
                                        NotaFiscalEletronica.MySql = "insert into DistribuiçãoDFE(NSU,Data,Evento,Seq,Tipo,Situação,Motivo,Valor,Orgão,CNPJ,Nome,DataResposta,Chave,Arquivo,DigVal,Protocolo,XML,Manifestação,DataManifestação,cStat)"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + "VALUES" + vbTab + "('" + TextoSql(lercteos.NSU) + "','" + TextoSql(Mid(lercteos.dhEvento, 1, 10)) + "','" + TextoSql(lercteos.desEvento) + "','" + TextoSql(lercteos.nSeqEvento) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.tpEvento) + "','" + TextoSql(lercteos.cSitNFe) + "','" + TextoSql(lercteos.xMotivo) + "','" + CStr(lercteos.vNF) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.cOrgao) + "','" + TextoSql(lercteos.CNPJ) + "','" + TextoSql(lercteos.xNome) + "','" + TextoSql(Mid(lercteos.dhResp, 1, 10)) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.chNFe) + "','" + TextoSql(lercteos.NomeArq) + "','" + TextoSql(lercteos.digVal) + "','" + TextoSql(lercteos.nProt) + "','"
                                        NotaFiscalEletronica.MySql = NotaFiscalEletronica.MySql + TextoSql(lercteos.XML) + "',' ',null,'" + TextoSql(lercteos.cStat) + "')"

                                        If cm.ExecutarComando(NotaFiscalEletronica.MySql) = False Then
                                            MsgBox("Comando não executado: " + NotaFiscalEletronica.MySql + " " + Err.Description)
                                        End If
                                    End If
                                End If

                            Loop

                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If

                ' GNRE reads every line to the end of the file. OK and ERRO are matched
                ' case-sensitively, and key lines are picked out by substring and cut at fixed
                ' offsets.
                If NotaFiscalEletronica.ws_função = "GNRE" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True

                        End If
                        ' After an ERRO line, every remaining line is appended to Xmotivo, each
                        ' followed by a carriage return and line feed, and the method returns
                        ' without parsing any of them.
                        If Registro.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro + Chr(13) + Chr(10)
                            Do
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                                Registro = objReader.ReadLine
                                NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro + Chr(13) + Chr(10)
                            Loop
                        End If
                        ' InStr returns the match position, and any non-zero value counts as True
                        ' in the If. CStat= is six characters, so Mid(Registro, 7, 3) reads the
                        ' three-digit code; CStat=123 sets Status to 123.
                        If InStr(Registro, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                        End If
                        ' Descricao= and Protocolo= are both ten characters, so Mid from position
                        ' 11 keeps everything after the equals sign; passing Len(Registro) as the
                        ' length just runs to the end of the line.
                        If InStr(Registro.ToUpper, "DESCRICAO") Then
                            NotaFiscalEletronica.Xmotivo = Mid(Registro, 11, Len(Registro))
                        End If
                        If InStr(Registro, "Protocolo") Then
                            NotaFiscalEletronica.Protocolo = Mid(Registro, 11, Len(Registro))
                        End If
                        ' Recibo= is seven characters; Mid(Registro, 8, 14) keeps at most 14
                        ' characters of the value and drops anything beyond them.
                        If InStr(Registro, "Recibo") Then
                            NotaFiscalEletronica.Recibo = Mid(Registro, 8, 14)
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' For Correção, the reader waits for a line containing [EVENTO, skips the line
                ' after it, and reads on until a line containing [EVENTO001]. It then scans for
                ' the first CStat line and decides the result from its code.
                If NotaFiscalEletronica.ws_função = "Correção" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("[EVENTO") Then
                            Registro = objReader.ReadLine
                            Do
                                Registro = objReader.ReadLine
                            Loop While Registro.ToUpper.Contains("[EVENTO001]") = False
                            Do
                                Registro = objReader.ReadLine
                                If Registro.ToUpper.Contains("CSTAT") Then
                                    ' Status 135 is the only code treated as success. For it,
                                    ' ws_ok is True and Xmotivo is the CStat line itself; for any
                                    ' other code, ws_ok is False and Xmotivo is the line that
                                    ' follows the CStat line.
                                    If Mid(Registro, 7, 3) <> "135" Then
                                        NotaFiscalEletronica.ws_ok = False
                                        Registro = objReader.ReadLine
                                        NotaFiscalEletronica.Xmotivo = Registro
                                        objReader.Close()
                                        Exit Sub
                                    Else
                                        If Mid(Registro, 7, 3) = "135" Then
                                            NotaFiscalEletronica.ws_ok = True
                                            NotaFiscalEletronica.Xmotivo = Registro
                                            objReader.Close()
                                            Exit Sub
                                        End If
                                        If objReader.EndOfStream Then
                                            objReader.Close()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Loop
                        End If
                        ' An ERRO line met outside the event sections ends the parse with ws_ok
                        ' False and Xmotivo holding this line plus the next one.
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro + Chr(13) + Chr(10)
                            Registro = objReader.ReadLine
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' Inutilização parses lines until one containing XML= appears, at which point the
                ' method returns, so nothing after that line is examined.
                If NotaFiscalEletronica.ws_função = "Inutilização" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("XML=") Then
                            objReader.Close()
                            Exit Sub
                        End If
                        ' OK and ERRO lines replace Xmotivo with the whole line, but a later
                        ' XMotivo= line replaces it again with just its value, so the final text
                        ' depends on the order of the lines.
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                        If InStr(Registro, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                        End If
                        ' XMotivo= is eight characters, so Mid from position 9 keeps the text
                        ' after the equals sign; NProt= is six, so position 7 starts the protocol.
                        If InStr(Registro, "XMotivo") Then
                            NotaFiscalEletronica.Xmotivo = Mid(Registro, 9, Len(Registro))
                        End If
                        If InStr(Registro, "NProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(Registro, 7, Len(Registro))
                        End If
                        ' NomeArquivo= is twelve characters, so position 13 starts the path.
                        ' Removing PathResposta from it leaves the part after that folder, and the
                        ' result is stored in Chave.
                        If InStr(Registro.ToUpper, "NOMEARQUIVO") Then
                            NotaFiscalEletronica.Chave = Mid(Registro, 13, Registro.Length)
                            NotaFiscalEletronica.Chave = NotaFiscalEletronica.Chave.Replace(NotaFiscalEletronica.PathResposta, "")
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' For CriarSefaz, an OK line is expected to hold a file name ending in -nfe.xml,
                ' from which the 44-character key is cut. ws_ok becomes True only when that cut
                ' gives exactly 44 characters.
                If NotaFiscalEletronica.ws_função = "CriarSefaz" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("OK") Then
                            ' IndexOf is zero-based and Mid is one-based, so starting at IndexOf
                            ' minus 43 and taking 44 characters ends on the character just before
                            ' -nfe.xml. If the key starts at zero-based index 10, IndexOf returns
                            ' 54 and Mid(Registro, 11, 44) takes indexes 10 through 53.
                            NotaFiscalEletronica.ws_chave = Mid(Registro, Registro.IndexOf("-nfe.xml") - 43, 44)
                            If Len(NotaFiscalEletronica.ws_chave) = 44 Then
                                NotaFiscalEletronica.ws_ok = True
                            End If
                        End If
                        ' On ERRO, the key is cleared and ws_erro is set to 1. Xmotivo gets the
                        ' trimmed error line and a line break, then every remaining line appended
                        ' with no separator between them.
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Xmotivo = Trim(Mid(Registro, 1, Len(Registro))) + Chr(13) + Chr(10)
                            NotaFiscalEletronica.ws_chave = ""
                            NotaFiscalEletronica.ws_erro = 1
                            Do
                                Registro = objReader.ReadLine
                                NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro
                            Loop While objReader.EndOfStream = False
                            objReader.Close()
                            Exit Sub

                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' CriarNFe cuts the key from any line containing -nfe.xml, whether or not it also
                ' says OK, using the same offset arithmetic as CriarSefaz. A cut of any other
                ' length sets ws_ok False with Xmotivo set to Chave Inválida.
                If NotaFiscalEletronica.ws_função = "CriarNFe" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.Contains("-nfe.xml") Then
                            NotaFiscalEletronica.ws_chave = Mid(Registro, Registro.IndexOf("-nfe.xml") - 43, 44)
                            If Len(NotaFiscalEletronica.ws_chave) = 44 Then
                                NotaFiscalEletronica.ws_ok = True
                            Else
                                NotaFiscalEletronica.ws_ok = False
                                NotaFiscalEletronica.Xmotivo = "Chave Inválida"
                            End If
                        End If
                        ' An ERRO line sets ws_erro to 1 and gathers the rest of the file into
                        ' Xmotivo the same way as CriarSefaz, but leaves ws_chave as it was.
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Xmotivo = Trim(Mid(Registro, 1, Len(Registro))) + Chr(13) + Chr(10)
                            NotaFiscalEletronica.ws_erro = 1
                            Do
                                Registro = objReader.ReadLine
                                NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro
                            Loop While objReader.EndOfStream = False
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' Assinar reads every line, and the last marker seen decides ws_ok. Rejeição,
                ' however, is only ever set to True here, so one ERRO line leaves it True even if
                ' a later line says OK.
                If NotaFiscalEletronica.ws_função = "Assinar" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True

                        End If
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Rejeição = True
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' Certificado reads one line per pass of the outer loop and does not exit, so the
                ' outer loop feeds it the next line; with several marker lines, the last one
                ' decides ws_ok and Xmotivo.
                If NotaFiscalEletronica.ws_função = "Certificado" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("OK") Then
                        ' Mid(Registro, 5, 10) skips the first four characters of the OK line and
                        ' keeps the next ten as Xmotivo.
                        NotaFiscalEletronica.Xmotivo = Mid(Registro, 5, 10)
                        NotaFiscalEletronica.ws_ok = True
                    End If
                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.Xmotivo = Registro
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                If NotaFiscalEletronica.ws_função = "CNPJ" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("OK") Then
                        ' Here Xmotivo keeps everything from the fifth character to the end of the
                        ' OK line.
                        NotaFiscalEletronica.Xmotivo = Mid(Registro, 5, Len(Registro))
                        NotaFiscalEletronica.ws_ok = True
                    End If
                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.Xmotivo = Registro
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                ' Encerrar returns on the first line containing OK; lines without it change
                ' nothing, and the outer loop moves on to the next one.
                If NotaFiscalEletronica.ws_função = "Encerrar" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("OK") Then
                        NotaFiscalEletronica.ws_ok = True
                        objReader.Close()
                        Exit Sub
                    End If

                End If
                ' For BaixarXML, lines up to [NFE001] are only checked for ERRO, which sets ws_ok
                ' False and puts that line in Xmotivo. Reaching the end before the header returns
                ' with those values.
                If NotaFiscalEletronica.ws_função = "BaixarXML" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Xmotivo = Registro
                            NotaFiscalEletronica.ws_ok = False
                        End If

                        If objReader.EndOfStream Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop While InStr(Registro.ToUpper, "[NFE001]") = 0
                    ' After the header, the reader looks for the first line containing xMotivo,
                    ' case-sensitive. That whole line, key included, becomes Xmotivo, and ws_ok
                    ' becomes True, overriding any earlier ERRO. If the file ends without such a
                    ' line, ws_ok stays as the first loop left it.
                    Do
                        Registro = objReader.ReadLine
                        If objReader.EndOfStream And Not Registro.Contains("xMotivo") Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop While Not Registro.Contains("xMotivo")
                    NotaFiscalEletronica.Xmotivo = Registro
                    NotaFiscalEletronica.ws_ok = True
                    objReader.Close()
                    Exit Sub
                End If

                ' Consultar skips lines before [CONSULTA]. ReadLine returns Nothing at the end of
                ' the file, which is the exit taken when the header never appears.
                If NotaFiscalEletronica.ws_função = "Consultar" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro Is Nothing Then
                            objReader.Close()
                            Exit Sub
                        End If
                    Loop While InStr(Registro.ToUpper, "[CONSULTA]") = 0
                    ' Finding the header alone sets ws_ok True. Any ERRO line after it turns ws_ok
                    ' False and Rejeição True, and the key lines that follow fill Status, Xmotivo,
                    ' Protocolo and Chave.
                    NotaFiscalEletronica.ws_ok = True
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Rejeição = True
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                        If InStr(Registro, "CStat") Then
                            NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                        End If
                        If InStr(Registro, "XMotivo") Then
                            NotaFiscalEletronica.Xmotivo = Mid(Registro, 9, Len(Registro))
                        End If
                        If InStr(Registro, "NProt") Then
                            NotaFiscalEletronica.Protocolo = Mid(Registro, 7, Len(Registro))
                        End If
                        ' ChNFe= is six characters, so Mid from position 7 keeps the key up to the
                        ' end of the line.
                        If InStr(Registro, "ChNFe") Then
                            NotaFiscalEletronica.Chave = Mid(Registro, 7, Len(Registro))
                        End If

                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub

                End If
                If NotaFiscalEletronica.ws_função = "DistribuicaoDFe" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.Rejeição = True
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = Registro
                        Exit Sub
                    End If
                    If Registro.ToUpper.Contains("OK") Then
                        Do
                            Registro = objReader.ReadLine
                            If Registro.Contains("xMotivo") Then
                                NotaFiscalEletronica.Rejeição = False
                                NotaFiscalEletronica.ws_ok = True
                                NotaFiscalEletronica.Xmotivo = Registro
                            End If
                            If Registro.Contains("ultNSU") Then
                                NotaFiscalEletronica.Rejeição = False
                                NotaFiscalEletronica.ws_ok = True
                                NotaFiscalEletronica.ws_opção = Registro
                            End If
                        Loop While objReader.EndOfStream = False
                        objReader.Close()
                        Exit Sub
                    End If

                End If
                ' Like Certificado, GerarPDF reads one line per outer pass, so the last line
                ' containing OK or ERRO decides the result; an ERRO line also sets Rejeição.
                If NotaFiscalEletronica.ws_função = "GerarPDF" Then

                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("OK") Then
                        NotaFiscalEletronica.ws_ok = True
                        NotaFiscalEletronica.Xmotivo = Registro

                    End If

                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.Rejeição = True
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = Registro
                    End If

                End If
                ' Validar reads to the end of the file. Each ERRO line replaces Xmotivo with
                ' itself plus a line break, so only the last error line is kept.
                If NotaFiscalEletronica.ws_função = "Validar" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True

                        End If
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Rejeição = True
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro + Chr(13) + Chr(10)
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' For ValidarRegras, the first ERRO line goes into Xmotivo and every later
                ' non-blank line is appended to MsgErros with a line break. MsgErros is never
                ' cleared in this method, so it still holds whatever it held before the call.
                If NotaFiscalEletronica.ws_função = "ValidarRegras" Then
                    Do
                        Registro = objReader.ReadLine
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True
                        End If
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.Rejeição = True
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro + Chr(13) + Chr(10)
                            Do
                                Registro = objReader.ReadLine
                                If objReader.EndOfStream Then
                                    objReader.Close()
                                    Exit Sub
                                End If
                                If Registro.Trim <> "" Then
                                    NotaFiscalEletronica.MsgErros = NotaFiscalEletronica.MsgErros + Registro + Chr(13) + Chr(10)
                                End If
                            Loop
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' Enviar checks the line read in this pass for ERRO, or for a rejection word in
                ' either spelling; either sets Rejeição True and ws_ok False and puts the line in
                ' Xmotivo. If the line lacks OK, the outer loop runs this branch again on the next
                ' line.
                If NotaFiscalEletronica.ws_função = "Enviar" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.Rejeição = True
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = Registro
                    End If
                    If Registro.ToUpper.Contains("REJEICAO") Or Registro.ToUpper.Contains("REJEIÇÃO") Then
                        NotaFiscalEletronica.Rejeição = True
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = Registro
                    End If

                    ' A file that ends on this line stops here, before the OK test.
                    If objReader.EndOfStream Then
                        objReader.Close()
                        Exit Sub
                    End If
                    ' After OK the code splits by model. For Modelo 65 it searches for the section
                    ' of the note being sent. For any other model, the first inner loop reads one
                    ' line and leaves through Exit Do to the general scan below.
                    If Registro.ToUpper.Contains("OK") Then
                        Do
                            Registro = objReader.ReadLine
                            If objReader.EndOfStream Then
                                objReader.Close()
                                Exit Sub
                            End If
                            If NotaFiscalEletronica.Modelo = "65" Then
                                ' The section name is built from ws_nota: Val turns characters 3
                                ' to 8 into a number, dropping leading zeros. With ws_nota
                                ' 0100004512 those characters are 000045, Val gives 45, and the
                                ' header searched for is [NFE45]. The line is upper-cased, and the
                                ' built name is already upper case.
                                If InStr(Registro.ToUpper, "[NFE" & Val(Mid(NotaFiscalEletronica.ws_nota, 3, 6)) & "]") <> 0 Then
                                    ' The line right after the matching header is read and
                                    ' discarded before the field scan starts.
                                    Registro = objReader.ReadLine
                                    NotaFiscalEletronica.ws_erro = 0
                                    Do
                                        Registro = objReader.ReadLine
                                        If objReader.EndOfStream Then
                                            objReader.Close()
                                            Exit Sub
                                        End If
                                        ' Within this section, XMotivo= is stripped to its value
                                        ' and stored as Xmotivo. A Rejeicao or Rejeição inside it,
                                        ' matched case-sensitively, sets Rejeição True and ws_ok
                                        ' False.
                                        If InStr(Registro, "XMotivo") Then
                                            If Registro.Contains("Rejeicao") Or Registro.Contains("Rejeição") Then
                                                NotaFiscalEletronica.Rejeição = True
                                                NotaFiscalEletronica.ws_ok = False
                                            End If
                                            NotaFiscalEletronica.Xmotivo = Mid(Registro, 9, Len(Registro))
                                        End If
                                        If InStr(Registro, "CStat") Then
                                            NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                                            ' Only status 100 sets Autorizado and ws_ok; any other
                                            ' status sets ws_erro to 1. ws_erro is zeroed once
                                            ' before the loop, so it stays 1 after later lines
                                            ' are read.
                                            If NotaFiscalEletronica.Status <> "100" Then
                                                NotaFiscalEletronica.ws_erro = 1
                                            Else
                                                NotaFiscalEletronica.Autorizado = True
                                                NotaFiscalEletronica.ws_ok = True
                                            End If
                                        End If

                                        ' NProt= is six characters, so Mid(Registro, 7, 15) keeps
                                        ' the first 15 characters of the protocol.
                                        If InStr(Registro, "NProt") Then
                                            NotaFiscalEletronica.Protocolo = Mid(Registro, 7, 15)
                                        End If
                                    Loop While InStr(Registro, "DigVal") = 0
                                    objReader.Close()
                                    Exit Sub
                                End If
                            Else
                                ' For any model other than 65, this exit comes right after the
                                ' first inner read, so that line is consumed without being
                                ' examined.
                                Exit Do
                            End If


                        Loop
                        ' The general scan handles fields the same way as the model 65 scan, but
                        ' matches keys case-insensitively and applies no section filter. It runs
                        ' across every remaining line and ends only at the end of the stream, so a
                        ' later CStat line replaces an earlier Status.
                        NotaFiscalEletronica.ws_erro = 0
                        Do
                            Registro = objReader.ReadLine
                            If objReader.EndOfStream Then
                                objReader.Close()
                                Exit Sub
                            End If
                            If InStr(Registro.ToUpper, "XMOTIVO") <> 0 Then
                                If Registro.ToUpper.Contains("REJEICAO") Or Registro.ToUpper.Contains("REJEIÇÃO") Then
                                    NotaFiscalEletronica.Rejeição = True
                                    NotaFiscalEletronica.ws_ok = False
                                End If
                                NotaFiscalEletronica.Xmotivo = Mid(Registro, 9, Len(Registro))
                            End If
                            If InStr(Registro.ToUpper, "CSTAT") <> 0 Then
                                NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                                ' Only status 100 sets Autorizado and ws_ok. ws_erro is zeroed once
                                ' before this loop as well.
                                If NotaFiscalEletronica.Status <> "100" Then
                                    NotaFiscalEletronica.ws_erro = 1
                                Else
                                    NotaFiscalEletronica.Autorizado = True
                                    NotaFiscalEletronica.ws_ok = True
                                End If
                            End If
                            If InStr(Registro.ToUpper, "NPROT") <> 0 Then
                                NotaFiscalEletronica.Protocolo = Mid(Registro, 7, 15)
                            End If
                        Loop

                    End If

                End If

                ' Imprimir starts with ws_ok False and reads every line. OK, case-sensitive, sets
                ' ws_ok True and an ERRO line sets it back to False, so the last marker line
                ' decides. A line holding both ends False because ERRO is tested second.
                If NotaFiscalEletronica.ws_função = "Imprimir" Then
                    NotaFiscalEletronica.ws_ok = False
                    Do
                        Registro = objReader.ReadLine
                        If Registro.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                        If Registro.ToUpper.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If
                ' e-mail does the same, but it tests ERRO case-sensitively first and OK
                ' case-insensitively second, so a line holding both ends with ws_ok True.
                If NotaFiscalEletronica.ws_função = "e-mail" Then
                    NotaFiscalEletronica.ws_ok = False
                    Do
                        Registro = objReader.ReadLine
                        If Registro.Contains("ERRO") Then
                            NotaFiscalEletronica.ws_ok = False
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                        If Registro.ToUpper.Contains("OK") Then
                            NotaFiscalEletronica.ws_ok = True
                            NotaFiscalEletronica.Xmotivo = Registro
                        End If
                    Loop While objReader.EndOfStream = False
                    objReader.Close()
                    Exit Sub
                End If

                ' Status decides on the first line only. Because Xmotivo was cleared on entry, a
                ' failing line L leaves Xmotivo as a space, then L, then a line break.
                If NotaFiscalEletronica.ws_função = "Status" Then
                    Registro = objReader.ReadLine
                    If Registro.Contains("OK") Then
                        NotaFiscalEletronica.Xmotivo = Registro
                        NotaFiscalEletronica.ws_ok = True
                    Else
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + " " + Registro + Chr(13) + Chr(10)
                    End If
                    objReader.Close()
                    Exit Sub
                End If
                ' For Cancelar, an ERRO on the first line ends the parse. Otherwise, lines are
                ' skipped up to [CANCELAMENTO], and every line after it is scanned until the end
                ' of the file.
                If NotaFiscalEletronica.ws_função = "Cancelar" Then
                    Registro = objReader.ReadLine
                    If Registro.ToUpper.Contains("ERRO") Then
                        NotaFiscalEletronica.ws_ok = False
                        NotaFiscalEletronica.Xmotivo = Registro
                        objReader.Close()
                        Exit Sub
                    Else
                        Do
                            Registro = objReader.ReadLine
                            If InStr(Registro.ToUpper, "[CANCELAMENTO]") <> 0 Then
                                Do
                                    Registro = objReader.ReadLine
                                    If InStr(Registro.ToUpper, "CSTAT") <> 0 Then
                                        ' The CSTAT match also hits longer keys that begin with
                                        ' CStat. A line whose characters 7 to 9 read roc is
                                        ' ignored, so Status is taken only where those positions
                                        ' hold the code.
                                        If Mid(Registro, 7, 3) <> "roc" Then
                                            NotaFiscalEletronica.Status = Mid(Registro, 7, 3)
                                            ' Status 135 or 155 sets ws_ok True. No other code
                                            ' does, and nothing in this branch sets it False, so
                                            ' in every other case it keeps its value from before
                                            ' the call.
                                            If NotaFiscalEletronica.Status = "135" Or NotaFiscalEletronica.Status = "155" Then
                                                NotaFiscalEletronica.ws_ok = True
                                            End If
                                        End If
                                    End If
                                    If InStr(Registro.ToUpper, "XMOTIVO") <> 0 Then
                                        NotaFiscalEletronica.Xmotivo = Mid(Registro, 9, Len(Registro))
                                    End If
                                    If InStr(Registro.ToUpper, "NPROT") Then
                                        NotaFiscalEletronica.Protocolo = Mid(Registro, 7, 15)
                                    End If
                                    ' TPEVENTO and XEVENTO lines are appended whole to Xmotivo
                                    ' after a space. Because a later XMotivo line replaces Xmotivo
                                    ' entirely, the appended text survives only when those lines
                                    ' come after it.
                                    If InStr(Registro.ToUpper, "TPEVENTO") Then
                                        NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + " " + Registro
                                    End If
                                    If InStr(Registro.ToUpper, "XEVENTO") Then
                                        NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + " " + Registro
                                    End If
                                    If objReader.EndOfStream Then
                                        objReader.Close()
                                        Exit Sub
                                    End If
                                Loop
                            End If
                            If objReader.EndOfStream Then
                                objReader.Close()
                                Exit Sub
                            End If
                        Loop
                    End If
                End If
                ' In ConsultaCadastro, once a line containing OK is read, ws_ok becomes True and
                ' every later line is added to Xmotivo, which starts empty, each followed by a
                ' line break. A line without OK is passed over, and the outer loop tries the next
                ' one.
                If NotaFiscalEletronica.ws_função = "ConsultaCadastro" Then
                    Registro = objReader.ReadLine()
                    If InStr(Registro, "OK") <> 0 Then
                        NotaFiscalEletronica.ws_ok = True
                        Do
                            Registro = objReader.ReadLine()
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro + Chr(13) + Chr(10)
                        Loop While objReader.EndOfStream = False
                        objReader.Close()
                        Exit Sub
                    End If
                End If
                If NotaFiscalEletronica.ws_função = "ConsultaCNPJ" Then
                    Registro = objReader.ReadLine()
                    If InStr(Registro, "OK") <> 0 Then
                        NotaFiscalEletronica.ws_ok = True
                        Do
                            Registro = objReader.ReadLine()
                            NotaFiscalEletronica.Xmotivo = NotaFiscalEletronica.Xmotivo + Registro + Chr(13) + Chr(10)
                        Loop While objReader.EndOfStream = False
                        objReader.Close()
                        Exit Sub
                    Else
                        ' ConsultaCNPJ gathers lines the same way after OK, but also sets ws_ok
                        ' False for each line read without OK before the outer loop tries the next
                        ' one.
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                ' Ativo, SetVersao and FormaEmissao set ws_ok from whether the line holds OK,
                ' case-sensitive. Because they read one line per outer pass without exiting, the
                ' last line of the file decides the result.
                If NotaFiscalEletronica.ws_função = "Ativo" Then
                    Registro = objReader.ReadLine()
                    If InStr(Registro, "OK") <> 0 Then
                        NotaFiscalEletronica.ws_ok = True
                    Else
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                If NotaFiscalEletronica.ws_função = "SetVersao" Then
                    Registro = objReader.ReadLine()
                    If InStr(Registro, "OK") <> 0 Then
                        NotaFiscalEletronica.ws_ok = True
                    Else
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                If NotaFiscalEletronica.ws_função = "FormaEmissao" Then
                    Registro = objReader.ReadLine()
                    If InStr(Registro, "OK") <> 0 Then
                        NotaFiscalEletronica.ws_ok = True
                    Else
                        NotaFiscalEletronica.ws_ok = False
                    End If
                End If
                ' Branches that did not return end up here. When the file is exhausted the outer
                ' loop ends; otherwise the next pass repeats the same branch with the next line.
                If objReader.EndOfStream Then
                    objReader.Close()
                    Exit Do
                End If
            Loop
            ' Closes the reader for runs that left the outer loop, including one on an empty file.
            objReader.Close()
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

End Class
