' Stand-in for ACBrMonitor: the commands the parts send and the replies they read. NF-e answers are a homologation
' web service's (tpAmb 2), computed from the XML and INI files the commands name: authorised notes are kept as
' nfeProc in [Arquivos]PathNFe, events in [Arquivos]PathEvento, PDFs (listing what the document holds) in
' [DANFE]PathPDF; CF-e in [SAT]PathCFe\vendas\yyyyMM; DF-e distribution serves the kept notes addressed to the CNPJ.
' Signing only puts the digest of infNFe in a Signature, with no certificate; nothing is printed, mailed or transmitted.
Imports System.Globalization
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Public Module Comandos
    Private Const VerAplic As String = "ACBrMonitor-stand-in"
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Nfe As XNamespace = "http://www.portalfiscal.inf.br/nfe"
    Private ReadOnly Titulos As New List(Of Dictionary(Of String, String))
    Private Sequencia As Long = (DateTime.Now.Ticks \ 10000000) Mod 10000000000L

    Public Function Responder(ByVal nome As String, ByVal a() As String) As String
        Select Case nome.ToUpperInvariant
            Case "NFE.ATIVO" : Return "OK: Ativo"
            Case "NFE.ENCERRARMONITOR" : Monitor.Encerrar = True : Return "OK: Monitor encerrado"
            Case "NFE.STATUSSERVICO" : Return "OK: Servico em Operacao"
            ' The date is always one year after today here, while ACBrMonitor reads the expiry
            ' from the selected certificate.
            Case "NFE.CERTIFICADODATAVENCIMENTO" : Return "OK: " & Today.AddYears(1).ToString("dd/MM/yyyy", Inv)
            ' Nothing is selected here, since the argument is only echoed back. Later signing does
            ' not depend on it.
            Case "NFE.SETCERTIFICADO" : Return "OK: Certificado " & Arg(a, 0) & " selecionado"
            ' The emission form is echoed back and not stored, so later notes are handled the same
            ' whatever form was set.
            Case "NFE.SETFORMAEMISSAO" : Return "OK: Forma de emissao " & Arg(a, 0)
            Case "NFE.SETAMBIENTE"
                ' The setting is written to the config, but every NF-e reply here still carries
                ' TpAmb=2. EnviarNFe also rejects any note whose tpAmb is not 2, so choosing
                ' production changes none of the answers.
                Config.Secao("WebService")("Ambiente") = If(Arg(a, 0) = "1", "0", "1")
                GravarConfig()
                Return "OK: Ambiente " & If(Arg(a, 0) = "1", "Producao", "Homologacao")
            Case "NFE.CRIARNFESEFAZ" : Return CriarNFeSefaz(Arg(a, 0))
            Case "NFE.CRIARNFE" : Return CriarNFe(Arg(a, 0))
            ' Only the file argument is read. The lot number and the sign and print flags that
            ' ACBrMonitor takes after it are ignored, and a note with no Signature is accepted.
            Case "NFE.ENVIARNFE" : Return EnviarNFe(Arg(a, 0))
            Case "NFE.ASSINARNFE" : Return Assinar(Arg(a, 0))
            Case "NFE.VALIDARNFE" : Return Validar(Arg(a, 0))
            Case "NFE.CONSULTARNFE" : Return ConsultarNFe(Arg(a, 0))
            Case "NFE.CANCELARNFE" : Return Cancelar(Arg(a, 0), String.Join(",", a.Skip(1)))
            Case "NFE.CARTADECORRECAO" : Return Eventos(LerIni(Arg(a, 0)), "110110")
            Case "NFE.ENVIAREVENTO" : Return Eventos(LerIni(Arg(a, 0)), "")
            Case "NFE.INUTILIZARNFE" : Return Inutilizar(a)
            Case "NFE.ENVIARDPECNFE"
                Dim dpec As String = "DPEC recebido pelo Sistema de Contingencia Eletronica"
                ' The arguments are not read. Every call answers cStat 124, with the ID and
                ' register number taken from the counter in Numero.
                Return Linhas("OK: " & dpec, "[DPEC]", "Versao=1.01", "ID=DPEC" & Numero(15), "TpAmb=2", "VerAplic=" & VerAplic,
                              "CStat=124", "XMotivo=" & dpec, "DhRegDPEC=" & Agora(), "nRegDPEC=" & Numero(15), "")
            Case "NFE.IMPRIMIRDANFE"
                If Not File.Exists(Local(Arg(a, 0))) Then Return "ERRO: Arquivo " & Arg(a, 0) & " nao encontrado."
                Return "OK: DANFE da NF-e " & LerNota(Local(Arg(a, 0))).Chave & " recebido (nao impresso pelo monitor de testes)"
            Case "NFE.IMPRIMIRDANFEPDF"
                If Not File.Exists(Local(Arg(a, 0))) Then Return "ERRO: Arquivo " & Arg(a, 0) & " nao encontrado."
                Return Pdf(Arg(a, 0), LerNota(Local(Arg(a, 0))).Chave & "-nfe.pdf", "DANFE")
            Case "NFE.IMPRIMIREVENTOPDF", "NFE.IMPRIMIRINUTILIZACAOPDF"
                Return Pdf(Arg(a, 0), Path.GetFileNameWithoutExtension(Local(Arg(a, 0))) & ".pdf",
                           If(nome.ToUpperInvariant.EndsWith("EVENTOPDF"), "Evento da NF-e", "Inutilizacao de numeros da NF-e"))
            Case "NFE.ENVIAREMAIL"
                If Not File.Exists(Local(Arg(a, 1))) Then Return "ERRO: Arquivo " & Arg(a, 1) & " nao encontrado."
                Return Linhas("OK: E-mail aceito pelo monitor de testes (nada foi enviado)", "Destinatario=" & Arg(a, 0), "Arquivo=" & Arg(a, 1))
            Case "NFE.DISTRIBUICAODFE" : Return Distribuicao(Arg(a, 1), Arg(a, 2), Arg(a, 3))
            Case "NFE.DISTRIBUICAODFEPORULTNSU" : Return Distribuicao(Arg(a, 1), Arg(a, 2), "")
            Case "NFE.DISTRIBUICAODFEPORCHAVENFE" : Return PorChave(If(a.Length >= 3, Arg(a, 1), ""), a(a.Length - 1))
            Case "CNPJ.CONSULTAR" : Return ConsultarCNPJ(Arg(a, 0))
            Case "SAT.INICIALIZAR" : Return "OK: SAT Inicializado"
            ' No SAT device is queried. The session number comes from the counter, and the status
            ' lines that follow are fixed, with certificate dates one year either side of today.
            Case "SAT.CONSULTARSAT" : Return "OK: " & Numero(6) & "|08000|SAT em operacao"
            Case "SAT.CONSULTARSTATUSOPERACIONAL"
                Return Linhas("OK: " & Numero(6) & "|10000|Resposta com Sucesso", "[STATUSSAT]", "STATUS_LAN=CONECTADO",
                              "DH_ATUAL=" & Now.ToString("dd/MM/yyyy HH:mm:ss", Inv), "CERT_EMISSAO=" & Today.AddYears(-1).ToString("dd/MM/yyyy", Inv),
                              "CERT_VENCIMENTO=" & Today.AddYears(1).ToString("dd/MM/yyyy", Inv), "ESTADO_OPERACAO=DESBLOQUEADO", "")
            Case "SAT.CRIARENVIARCFE" : Return CriarCFe(LerIni(Arg(a, 0)))
            Case "SAT.IMPRIMIREXTRATOVENDA"
                If Not File.Exists(Local(Arg(a, 0))) Then Return "ERRO: Arquivo " & Arg(a, 0) & " nao encontrado."
                Return "OK: Extrato do CF-e " & Path.GetFileName(Local(Arg(a, 0))) & " recebido (nao impresso pelo monitor de testes)"
            Case "SAT.GERARPDFEXTRATOVENDA"
                Return Pdf(Arg(a, 0), If(Arg(a, 1) = "", Path.GetFileNameWithoutExtension(Local(Arg(a, 0))) & ".pdf", Local(Arg(a, 1))), "Extrato do CF-e SAT")
            Case "GNRE.GERARGUIA" : Return GerarGuia(LerIni(Arg(a, 0)))
            Case "GNRE.IMPRIMIRGNREPDF"
                If Not File.Exists(Local(Arg(a, 0))) Then Return "ERRO: Arquivo " & Arg(a, 0) & " nao encontrado."
                Return Pdf(Arg(a, 0), CLng(Val(Campo(XDocument.Load(Local(Arg(a, 0))), "identificadorGuia"))) & "-guia.pdf", "Guia GNRE")
            Case "GNRE.IMPRIMIRGNRE"
                If Not File.Exists(Local(Arg(a, 0))) Then Return "ERRO: Arquivo " & Arg(a, 0) & " nao encontrado."
                Return "OK: Guia GNRE " & Path.GetFileName(Local(Arg(a, 0))) & " recebida (nao impressa pelo monitor de testes)"
            Case "BOLETO.LIMPARLISTA"
                Titulos.Clear()
                Return "OK: Lista de titulos limpa"
            Case "BOLETO.INCLUIRTITULOS"
                Dim novos = LerIni(Arg(a, 0)).Secoes.Where(Function(s) s.Key.StartsWith("Titulo", StringComparison.OrdinalIgnoreCase)).Select(Function(s) s.Value).ToList
                If novos.Count = 0 Then Return "ERRO: Nenhum titulo em " & Arg(a, 0)
                Titulos.AddRange(novos)
                Return "OK: " & novos.Count & " titulo(s) incluido(s), " & Titulos.Count & " na lista"
            Case "BOLETO.GERARPDF", "BOLETO.GERARREMESSA"
                If Titulos.Count = 0 Then Return "ERRO: Nenhum titulo na lista"
                Dim linhasTitulos = Titulos.Select(Function(t) String.Join("  ", {"NumeroDocumento", "NossoNumero", "ValorDocumento", "Vencimento", "Sacado.NomeSacado", "Sacado.CNPJCPF"}.Select(Function(k) k & "=" & If(t.ContainsKey(k), t(k), ""))))
                If nome.ToUpperInvariant = "BOLETO.GERARPDF" Then
                    GravarPdf(Path.Combine(Pasta, "boleto.pdf"), {"Boletos - monitor de testes, sem registro no banco"}.Concat(linhasTitulos))
                    Return "OK: Arquivo criado em: " & Path.Combine(Pasta, "boleto.pdf")
                End If
                Dim remessa As String = Path.Combine(Local(Arg(a, 0)), If(Arg(a, 2) = "", "remessa" & Arg(a, 1) & ".rem", Arg(a, 2)))
                Directory.CreateDirectory(Path.GetDirectoryName(remessa))
                File.WriteAllLines(remessa, {"REMESSA " & Arg(a, 1) & " - monitor de testes (sem leiaute CNAB)"}.Concat(linhasTitulos))
                Return "OK: Arquivo de remessa criado em: " & remessa
        End Select
        ' Labels: each command is taken as given; nothing is printed.
        If nome.StartsWith("ETQ.", StringComparison.OrdinalIgnoreCase) Then Return "OK: " & nome & If(a.Length > 0 AndAlso a(0) <> "", "(" & String.Join(",", a) & ")", "")
        Return "ERRO: Comando nao reconhecido: " & nome
    End Function

#Region "NF-e"

    ''' <summary>The fields of an NF-e (or nfeProc) XML that the replies and files use.</summary>
    Private Class Nota
        Public Arquivo, Chave, NNF, Serie, Modelo, CUF, TpAmb, TpNF, DhEmi, EmitCNPJ, EmitNome, EmitIE, DestCNPJ, VNF As String
        Public CStat, NProt, DhRecbto, DigVal As String
        Public Doc As XDocument
    End Class

    Private Function LerNota(ByVal arq As String) As Nota
        Dim n As New Nota With {.Arquivo = arq, .Doc = XDocument.Load(arq)}
        Dim inf As XElement = n.Doc.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "infNFe")
        If inf Is Nothing Then Throw New InvalidDataException("Arquivo " & arq & " nao e uma NF-e (sem infNFe).")
        n.Chave = If(CStr(inf.Attribute("Id")), "").Replace("NFe", "")
        n.NNF = Campo(inf, "ide", "nNF") : n.Serie = Campo(inf, "ide", "serie") : n.Modelo = Campo(inf, "ide", "mod")
        n.CUF = Campo(inf, "ide", "cUF") : n.TpAmb = Campo(inf, "ide", "tpAmb") : n.TpNF = Campo(inf, "ide", "tpNF")
        n.DhEmi = Campo(inf, "ide", "dhEmi") : If n.DhEmi = "" Then n.DhEmi = Campo(inf, "ide", "dEmi")
        n.EmitCNPJ = Campo(inf, "emit", "CNPJ") : n.EmitNome = Campo(inf, "emit", "xNome") : n.EmitIE = Campo(inf, "emit", "IE")
        n.DestCNPJ = Campo(inf, "dest", "CNPJ") : n.VNF = Campo(inf, "ICMSTot", "vNF")
        n.CStat = Campo(n.Doc, "infProt", "cStat") : n.NProt = Campo(n.Doc, "infProt", "nProt")
        n.DhRecbto = Campo(n.Doc, "infProt", "dhRecbto") : n.DigVal = Campo(n.Doc, "infProt", "digVal")
        Return n
    End Function

    ''' <summary>The kept authorised note of this key, or Nothing.</summary>
    Private Function Autorizada(ByVal chave As String) As Nota
        Dim arq As String = Path.Combine(PastaDe("Arquivos", "PathNFe"), chave & "-nfe.xml")
        If Not File.Exists(arq) Then Return Nothing
        Dim n As Nota = LerNota(arq)
        Return If(n.CStat = "100", n, Nothing)
    End Function

    Private Function Cancelada(ByVal chave As String) As Boolean
        Return Directory.GetFiles(PastaDe("Arquivos", "PathEvento"), "110111" & chave & "*-procEventoNFe.xml").Length > 0
    End Function

    ''' <summary>Every kept authorised note, in the order it was authorised.</summary>
    Private Function NotasAutorizadas() As List(Of Nota)
        Dim lista As New List(Of Nota)
        For Each arq As String In Directory.GetFiles(PastaDe("Arquivos", "PathNFe"), "*-nfe.xml")
            Try
                Dim n As Nota = LerNota(arq)
                If n.CStat = "100" Then lista.Add(n)
            Catch ex As Exception
            End Try
        Next
        Return lista.OrderBy(Function(n) n.DhRecbto).ThenBy(Function(n) n.Chave).ToList
    End Function

    ''' <summary>
    ''' Takes an NF-e in ACBr's TXT layout (records B, C/C02, E/E02/E03, H/I) and writes the note's XML (GravarNFe).
    ''' </summary>
    Private Function CriarNFeSefaz(ByVal arquivoTxt As String) As String
        If Not File.Exists(Local(arquivoTxt)) Then Return "ERRO: Arquivo " & arquivoTxt & " nao encontrado."
        Dim reg As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)
        Dim itens As New List(Of String())
        For Each linha As String In File.ReadAllLines(Local(arquivoTxt))
            Dim c() As String = linha.Split("|"c)
            If c(0) = "I" Then itens.Add(New String() {Arg(c, 1), Arg(c, 3)})
            If Not reg.ContainsKey(c(0)) Then reg(c(0)) = c
        Next
        If Not reg.ContainsKey("B") OrElse Not reg.ContainsKey("C02") Then Return "ERRO: Arquivo " & arquivoTxt & " sem os registros B e C02."
        Dim b() As String = reg("B")
        Dim destino As String = If(reg.ContainsKey("E02"), Arg(reg("E02"), 1), If(reg.ContainsKey("E03"), Arg(reg("E03"), 1), ""))
        Return GravarNFe(Arg(b, 1), Arg(b, 2), Arg(b, 3), Arg(b, 5), Arg(b, 6), Arg(b, 7), Arg(b, 8), Arg(b, 10), Arg(b, 14), Arg(b, 16),
                         Arg(reg("C02"), 1), If(reg.ContainsKey("C"), Arg(reg("C"), 1), ""), If(reg.ContainsKey("C"), Arg(reg("C"), 3), ""),
                         destino, If(reg.ContainsKey("E"), Arg(reg("E"), 1), ""), itens)
    End Function

    ''' <summary>Takes an NF-e in ACBr's INI layout ([Identificacao], [Emitente], [Destinatario], [ProdutoNNN]) and writes its XML (GravarNFe).</summary>
    Private Function CriarNFe(ByVal arquivoIni As String) As String
        Dim ini As Ini = LerIni(arquivoIni)
        Dim id = ini.Secao("Identificacao"), emit = ini.Secao("Emitente"), dest = ini.Secao("Destinatario")
        Dim v = Function(secao As Dictionary(Of String, String), chave As String) If(secao.ContainsKey(chave), secao(chave).Trim, "")
        Dim itens As New List(Of String())
        For Each secao In ini.Secoes.Where(Function(x) x.Key.StartsWith("Produto", StringComparison.OrdinalIgnoreCase))
            ' Of each product only cProd and xProd are kept, and no totals, taxes or payments are
            ' written. The XML is therefore much smaller than the full note ACBrMonitor builds
            ' from the same INI.
            itens.Add(New String() {v(secao.Value, "cProd"), v(secao.Value, "xProd")})
        Next
        Dim cuf As String = If(v(id, "cUF") <> "", v(id, "cUF"), v(emit, "cUF"))
        Return GravarNFe(cuf, v(id, "cNF"), v(id, "natOp"), v(id, "mod"), v(id, "serie"), v(id, "nNF"), v(id, "dhEmi"), v(id, "tpNF"),
                         v(id, "tpEmis"), v(id, "tpAmb"), v(emit, "CNPJCPF"), v(emit, "xNome"), v(emit, "IE"), v(dest, "CNPJCPF"), v(dest, "xNome"), itens)
    End Function

    ''' <summary>
    ''' Writes the note's XML, with its key computed from its fields, as PathSalvar\key-nfe.xml and answers "OK: " and that
    ''' file. Nothing is signed.
    ''' </summary>
    Private Function GravarNFe(ufEmitente As String, cNF As String, natOp As String, modelo As String, serie As String, nNF As String, dEmi As String,
                               tpNF As String, tpEmis As String, tpAmb As String, cnpjEmit As String, nomeEmit As String, ieEmit As String,
                               docDest As String, nomeDest As String, itens As List(Of String())) As String
        Dim emissao As Date
        ' An unreadable dhEmi becomes midnight today, and that value also supplies the key's yyMM.
        If Not Date.TryParse(dEmi, New CultureInfo("pt-BR"), DateTimeStyles.None, emissao) Then emissao = Today
        Dim cnpj As String = Digitos(cnpjEmit).PadLeft(14, "0"c)
        Dim cuf As String = Digitos(ufEmitente).PadLeft(2, "0"c)
        Dim mo As String = Digitos(modelo).PadLeft(2, "0"c)
        Dim se As String = Digitos(serie), nn As String = Digitos(nNF), emis As String = If(Digitos(tpEmis) = "", "1", Digitos(tpEmis))
        Dim cn As String = Digitos(cNF).PadLeft(8, "0"c)
        cn = cn.Substring(cn.Length - 8)
        Dim chave As String = cuf & emissao.ToString("yyMM", Inv) & cnpj & mo & se.PadLeft(3, "0"c) & nn.PadLeft(9, "0"c) & emis & cn
        chave &= DV(chave)
        Dim dest As New XElement(Nfe + "dest")
        Dim doc As String = Digitos(docDest)
        If doc.Length = 14 Then dest.Add(New XElement(Nfe + "CNPJ", doc))
        If doc.Length = 11 Then dest.Add(New XElement(Nfe + "CPF", doc))
        dest.Add(New XElement(Nfe + "xNome", nomeDest))
        Dim inf As New XElement(Nfe + "infNFe", New XAttribute("Id", "NFe" & chave), New XAttribute("versao", "4.00"),
            New XElement(Nfe + "ide", New XElement(Nfe + "cUF", cuf), New XElement(Nfe + "cNF", cn), New XElement(Nfe + "natOp", natOp),
                New XElement(Nfe + "mod", mo), New XElement(Nfe + "serie", se), New XElement(Nfe + "nNF", nn),
                New XElement(Nfe + "dhEmi", emissao.ToString("yyyy-MM-ddTHH:mm:ss", Inv) & "-03:00"), New XElement(Nfe + "tpNF", tpNF),
                New XElement(Nfe + "tpEmis", emis), New XElement(Nfe + "cDV", chave.Substring(43)), New XElement(Nfe + "tpAmb", tpAmb)),
            New XElement(Nfe + "emit", New XElement(Nfe + "CNPJ", cnpj), New XElement(Nfe + "xNome", nomeEmit), New XElement(Nfe + "IE", ieEmit)),
            dest)
        For n As Integer = 0 To itens.Count - 1
            inf.Add(New XElement(Nfe + "det", New XAttribute("nItem", n + 1),
                New XElement(Nfe + "prod", New XElement(Nfe + "cProd", itens(n)(0)), New XElement(Nfe + "xProd", itens(n)(1)))))
        Next
        Dim arquivo As String = Path.Combine(PastaDe("Geral", "PathSalvar"), chave & "-nfe.xml")
        Call New XDocument(New XElement(Nfe + "NFe", inf)).Save(arquivo)
        Return "OK: " & arquivo
    End Function

    Private Function EnviarNFe(ByVal arg As String) As String
        If Not File.Exists(Local(arg)) Then Return "ERRO: Arquivo " & arg & " nao encontrado."
        Dim n As Nota = LerNota(Local(arg))
        Dim cStat As String = "100", motivo As String = "Autorizado o uso da NF-e"
        If Not ChaveConfere(n) Then
            cStat = "502" : motivo = ErroChave
        ElseIf n.TpAmb <> "2" Then
            cStat = "252" : motivo = "Rejeicao: Ambiente informado diverge do Ambiente de recebimento"
        ElseIf Autorizada(n.Chave) IsNot Nothing Then
            cStat = "204" : motivo = "Rejeicao: Duplicidade de NF-e"
        End If
        Dim dh As String = Agora(), prot As String = "", dig As String = ""
        Dim elemento As XElement = n.Doc.Descendants().First(Function(e) e.Name.LocalName = "NFe")
        Using sha As SHA1 = SHA1.Create()
            dig = Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(elemento.ToString(SaveOptions.DisableFormatting))))
        End Using
        If cStat = "100" Then
            prot = Protocolo(n.CUF)
            Dim proc As New XElement(Nfe + "nfeProc", New XAttribute("versao", "4.00"), elemento,
                New XElement(Nfe + "protNFe", New XAttribute("versao", "4.00"), New XElement(Nfe + "infProt",
                    New XElement(Nfe + "tpAmb", "2"), New XElement(Nfe + "verAplic", VerAplic), New XElement(Nfe + "chNFe", n.Chave),
                    New XElement(Nfe + "dhRecbto", dh), New XElement(Nfe + "nProt", prot), New XElement(Nfe + "digVal", dig),
                    New XElement(Nfe + "cStat", cStat), New XElement(Nfe + "xMotivo", motivo))))
            proc.Save(Path.Combine(PastaDe("Arquivos", "PathNFe"), n.Chave & "-nfe.xml"))
        End If
        Dim recibo As String = n.CUF & "1" & Numero(12)
        Return Linhas(If(cStat = "100", "OK: ", "ERRO: ") & motivo,
            "[ENVIO]", "Versao=4.00", "TpAmb=2", "VerAplic=" & VerAplic, "CStat=103", "XMotivo=Lote recebido com sucesso",
            "CUF=" & n.CUF, "NRec=" & recibo, "DhRecbto=" & dh, "TMed=1", "",
            "[RETORNO]", "Versao=4.00", "TpAmb=2", "VerAplic=" & VerAplic, "NRec=" & recibo, "CStat=104", "XMotivo=Lote processado",
            "CUF=" & n.CUF, "",
            "[NFE" & CLng(Val(n.NNF)) & "]", "Versao=4.00", "TpAmb=2", "VerAplic=" & VerAplic, "CStat=" & cStat, "XMotivo=" & motivo,
            "CUF=" & n.CUF, "ChNFe=" & n.Chave, "DhRecbto=" & dh, "NProt=" & prot, "DigVal=" & dig, "")
    End Function

    Private Const ErroChave As String = "Rejeicao: Erro na Chave de Acesso - Campo Id nao corresponde a concatenacao dos campos correspondentes"

    Private Function ChaveConfere(ByVal n As Nota) As Boolean
        Return n.Chave.Length = 44 AndAlso DV(n.Chave.Substring(0, 43)) = n.Chave.Substring(43) AndAlso
               n.Chave.Substring(6, 14) = n.EmitCNPJ AndAlso Val(n.Chave.Substring(25, 9)) = Val(n.NNF)
    End Function

    ''' <summary>The digest of the note's infNFe (SHA-1 in base 64), as its Signature carries it.</summary>
    Private Function Digest(ByVal inf As XElement) As String
        Using sha As SHA1 = SHA1.Create()
            Return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(inf.ToString(SaveOptions.DisableFormatting))))
        End Using
    End Function

    ''' <summary>Signs the note's file in place: a Signature after infNFe with its digest.</summary>
    Private Function Assinar(ByVal arg As String) As String
        If Not File.Exists(Local(arg)) Then Return "ERRO: Arquivo " & arg & " nao encontrado."
        Dim n As Nota = LerNota(Local(arg))
        Dim inf As XElement = n.Doc.Descendants().First(Function(e) e.Name.LocalName = "infNFe")
        Dim ds As XNamespace = "http://www.w3.org/2000/09/xmldsig#"
        inf.Parent.Elements(ds + "Signature").Remove()
        inf.AddAfterSelf(New XElement(ds + "Signature", New XElement(ds + "SignedInfo", New XElement(ds + "Reference",
            New XAttribute("URI", "#NFe" & n.Chave), New XElement(ds + "DigestValue", Digest(inf))))))
        n.Doc.Save(Local(arg))
        Return "OK: " & Local(arg)
    End Function

    ''' <summary>Validates the note's file: its key against its fields, and its Signature against its infNFe.</summary>
    Private Function Validar(ByVal arg As String) As String
        If Not File.Exists(Local(arg)) Then Return "ERRO: Arquivo " & arg & " nao encontrado."
        Dim n As Nota = LerNota(Local(arg))
        ' Only the key and the digest are checked here, while ACBrMonitor also validates the XML
        ' against the NF-e schemas.
        If Not ChaveConfere(n) Then Return "ERRO: " & ErroChave
        If Campo(n.Doc, "Signature", "DigestValue") <> Digest(n.Doc.Descendants().First(Function(e) e.Name.LocalName = "infNFe")) Then
            Return "ERRO: Rejeicao: Assinatura difere do calculado"
        End If
        Return "OK: XML da NF-e " & n.Chave & " valido"
    End Function

    Private Function ConsultarNFe(ByVal arg As String) As String
        Dim chave As String = If(arg.EndsWith(".xml", StringComparison.OrdinalIgnoreCase), LerNota(Local(arg)).Chave, Digitos(arg))
        Dim n As Nota = Autorizada(chave)
        Dim cStat As String = "217", motivo As String = "Rejeicao: NF-e nao consta na base de dados da SEFAZ"
        If n IsNot Nothing Then
            cStat = If(Cancelada(chave), "101", "100")
            motivo = If(cStat = "101", "Cancelamento de NF-e homologado", "Autorizado o uso da NF-e")
        Else
            n = New Nota
        End If
        Return Linhas("OK: " & motivo, "[CONSULTA]", "Versao=4.00", "TpAmb=2", "VerAplic=" & VerAplic, "CStat=" & cStat,
            "XMotivo=" & motivo, "CUF=" & Left(chave, 2), "ChNFe=" & chave, "DhRecbto=" & n.DhRecbto, "NProt=" & n.NProt,
            "DigVal=" & n.DigVal, "")
    End Function

    ''' <summary>The outcome of one event (cancellation, correction letter, manifestation).</summary>
    Private Class ResultadoEvento
        Public Chave, Tipo, Descricao, Seq, COrgao, CStat, Motivo, NProt, DhReg, Arquivo As String
    End Class

    Private Function Evento(ByVal ev As Dictionary(Of String, String), ByVal tipoPadrao As String) As ResultadoEvento
        Dim v = Function(k As String) If(ev.ContainsKey(k), ev(k), "")
        Dim r As New ResultadoEvento With {.Chave = Digitos(v("chNFe")), .Tipo = If(v("tpEvento") = "", tipoPadrao, v("tpEvento")),
                                           .Seq = CInt(Math.Max(1, Val(v("nSeqEvento")))).ToString, .DhReg = Agora(), .NProt = ""}
        r.Descricao = If(("110110Carta de Correcao;110111Cancelamento;210200Confirmacao da Operacao;210210Ciencia da Operacao;" &
            "210220Desconhecimento da Operacao;210240Operacao nao Realizada").Split(";"c).Where(Function(t) r.Tipo.Length = 6 AndAlso
            t.StartsWith(r.Tipo)).Select(Function(t) t.Substring(6)).FirstOrDefault, "")
        r.COrgao = If(v("cOrgao") = "", Left(r.Chave, 2), v("cOrgao"))
        r.Arquivo = Path.Combine(PastaDe("Arquivos", "PathEvento"), r.Tipo & r.Chave & CInt(r.Seq).ToString("00") & "-procEventoNFe.xml")
        r.CStat = "135" : r.Motivo = "Evento registrado e vinculado a NF-e"
        If Autorizada(r.Chave) Is Nothing Then
            r.CStat = "494" : r.Motivo = "Rejeicao: Chave de Acesso inexistente"
        ElseIf r.Descricao = "" Then
            r.CStat = "491" : r.Motivo = "Rejeicao: O tpEvento informado invalido"
        ElseIf File.Exists(r.Arquivo) OrElse (r.Tipo = "110111" AndAlso Cancelada(r.Chave)) Then
            r.CStat = "573" : r.Motivo = "Rejeicao: Duplicidade de Evento"
        Else
            r.NProt = Protocolo(Left(r.Chave, 2))
            Dim id As String = "ID" & r.Tipo & r.Chave & CInt(r.Seq).ToString("00")
            Dim detalhe As New XElement(Nfe + "detEvento", New XAttribute("versao", "1.00"), New XElement(Nfe + "descEvento", r.Descricao))
            For Each k As String In {"xCorrecao", "xJust"}
                If v(k) <> "" Then detalhe.Add(New XElement(Nfe + k, v(k)))
            Next
            Dim proc As New XElement(Nfe + "procEventoNFe", New XAttribute("versao", "1.00"),
                New XElement(Nfe + "evento", New XAttribute("versao", "1.00"), New XElement(Nfe + "infEvento", New XAttribute("Id", id),
                    New XElement(Nfe + "cOrgao", r.COrgao), New XElement(Nfe + "tpAmb", "2"), New XElement(Nfe + "CNPJ", Digitos(v("CNPJ"))),
                    New XElement(Nfe + "chNFe", r.Chave), New XElement(Nfe + "dhEvento", v("dhEvento")), New XElement(Nfe + "tpEvento", r.Tipo),
                    New XElement(Nfe + "nSeqEvento", r.Seq), New XElement(Nfe + "verEvento", "1.00"), detalhe)),
                New XElement(Nfe + "retEvento", New XAttribute("versao", "1.00"), New XElement(Nfe + "infEvento",
                    New XElement(Nfe + "tpAmb", "2"), New XElement(Nfe + "verAplic", VerAplic), New XElement(Nfe + "cOrgao", r.COrgao),
                    New XElement(Nfe + "cStat", r.CStat), New XElement(Nfe + "xMotivo", r.Motivo), New XElement(Nfe + "chNFe", r.Chave),
                    New XElement(Nfe + "tpEvento", r.Tipo), New XElement(Nfe + "xEvento", r.Descricao), New XElement(Nfe + "nSeqEvento", r.Seq),
                    New XElement(Nfe + "dhRegEvento", r.DhReg), New XElement(Nfe + "nProt", r.NProt))))
            proc.Save(r.Arquivo)
        End If
        Return r
    End Function

    Private Function Cancelar(ByVal chave As String, ByVal justificativa As String) As String
        Dim r As ResultadoEvento = Evento(New Dictionary(Of String, String) From {{"chNFe", chave}, {"xJust", justificativa}}, "110111")
        Return Linhas(If(r.CStat = "135", "OK: ", "ERRO: ") & r.Motivo, "[CANCELAMENTO]", "Versao=1.00", "TpAmb=2", "VerAplic=" & VerAplic,
            "CStat=" & r.CStat, "XMotivo=" & r.Motivo, "CUF=" & Left(r.Chave, 2), "ChNFe=" & r.Chave, "DhRecbto=" & r.DhReg,
            "NProt=" & r.NProt, "tpEvento=" & r.Tipo, "xEvento=" & r.Descricao, "nSeqEvento=" & r.Seq, "CNPJDest=", "emailDest=",
            "arquivo=" & If(r.NProt = "", "", r.Arquivo), "")
    End Function

    ''' <summary>A lot of events: the [EVENTOnnn] sections of the INI given, each answered under the same name.</summary>
    Private Function Eventos(ByVal ini As Ini, ByVal tipoPadrao As String) As String
        Dim secoes = ini.Secoes.Where(Function(s) Regex.IsMatch(s.Key, "^EVENTO\d+$", RegexOptions.IgnoreCase)).ToList
        If secoes.Count = 0 Then Return "ERRO: Nenhum evento informado ([EVENTO001])"
        Dim lote As String = ini.Secoes.Values.Select(Function(s) If(s.ContainsKey("idLote"), s("idLote"), "")).FirstOrDefault(Function(x) x <> "")
        Dim resposta As New List(Of String) From {"OK: Lote de Evento Processado", "[EVENTO]", "Versao=1.00", "tpAmb=2",
            "verAplic=" & VerAplic, "cStat=128", "xMotivo=Lote de Evento Processado", "idLote=" & lote, ""}
        For Each s In secoes
            Dim r As ResultadoEvento = Evento(s.Value, tipoPadrao)
            resposta.AddRange({"[" & s.Key.ToUpperInvariant & "]", "Versao=1.00", "Id=ID" & r.Tipo & r.Chave & CInt(r.Seq).ToString("00"), "tpAmb=2",
                "verAplic=" & VerAplic, "cOrgao=" & r.COrgao, "cStat=" & r.CStat, "xMotivo=" & r.Motivo, "chNFe=" & r.Chave,
                "tpEvento=" & r.Tipo, "xEvento=" & r.Descricao, "nSeqEvento=" & r.Seq, "CNPJDest=", "emailDest=",
                "dhRegEvento=" & r.DhReg, "nProt=" & r.NProt, "arquivo=" & If(r.NProt = "", "", r.Arquivo), ""})
        Next
        Return Linhas(resposta.ToArray)
    End Function

    ''' <summary>CNPJ, justification, year, model, series, first and last number (the justification may hold commas).</summary>
    Private Function Inutilizar(ByVal a() As String) As String
        If a.Length < 7 Then Return "ERRO: Parametros insuficientes para NFE.InutilizarNFe"
        Dim u As Integer = a.Length - 1
        Dim cnpj As String = Digitos(a(0)), ano As String = Right(a(u - 4), 2), modelo As String = a(u - 3)
        Dim serie As Integer = CInt(Val(a(u - 2))), inicio As Long = CLng(Val(a(u - 1))), fim As Long = CLng(Val(a(u)))
        ' A UF in the config that is empty or not in the list falls back to code 35 here.
        Dim uf As String = Config.Valor("WebService", "UF").ToUpperInvariant
        Dim ufs As String = "RO11AC12AM13RR14PA15AP16TO17MA21PI22CE23RN24PB25PE26AL27SE28BA29MG31ES32RJ33SP35PR41SC42RS43MS50MT51GO52DF53"
        Dim cuf As String = If(uf.Length = 2 AndAlso ufs.IndexOf(uf) Mod 4 = 0, ufs.Substring(ufs.IndexOf(uf) + 2, 2), "35")
        Dim id As String = cuf & ano & cnpj.PadLeft(14, "0"c) & modelo & serie.ToString("000") & inicio.ToString("000000000") & fim.ToString("000000000")
        Dim cStat As String = "102", motivo As String = "Inutilizacao de numero homologado", prot As String = "", dh As String = Agora()
        Dim arq As String = Path.Combine(PastaDe("Arquivos", "PathNFe"), id & "-procInutNFe.xml")
        If inicio < 1 OrElse fim < inicio Then
            cStat = "211" : motivo = "Rejeicao: Numero inicial maior que o numero final"
        ElseIf NotasAutorizadas().Any(Function(n) n.EmitCNPJ = cnpj AndAlso n.Modelo = modelo AndAlso Val(n.Serie) = serie AndAlso Val(n.NNF) >= inicio AndAlso Val(n.NNF) <= fim) Then
            cStat = "241" : motivo = "Rejeicao: Um numero da faixa ja foi utilizado"
        Else
            prot = Protocolo(cuf)
            Dim dados() As Object = {New XElement(Nfe + "tpAmb", "2"), New XElement(Nfe + "cUF", cuf), New XElement(Nfe + "ano", ano),
                New XElement(Nfe + "CNPJ", cnpj), New XElement(Nfe + "mod", modelo), New XElement(Nfe + "serie", serie),
                New XElement(Nfe + "nNFIni", inicio), New XElement(Nfe + "nNFFin", fim)}
            Dim proc As New XElement(Nfe + "procInutNFe", New XAttribute("versao", "4.00"),
                New XElement(Nfe + "inutNFe", New XAttribute("versao", "4.00"), New XElement(Nfe + "infInut", New XAttribute("Id", "ID" & id),
                    dados, New XElement(Nfe + "xJust", String.Join(",", a.Skip(1).Take(u - 5))))),
                New XElement(Nfe + "retInutNFe", New XAttribute("versao", "4.00"), New XElement(Nfe + "infInut",
                    New XElement(Nfe + "verAplic", VerAplic), New XElement(Nfe + "cStat", cStat), New XElement(Nfe + "xMotivo", motivo),
                    dados, New XElement(Nfe + "dhRecbto", dh), New XElement(Nfe + "nProt", prot))))
            proc.Save(arq)
        End If
        Return Linhas(If(cStat = "102", "OK: ", "ERRO: ") & motivo, "[INUTILIZACAO]", "Versao=4.00", "TpAmb=2", "VerAplic=" & VerAplic,
            "CStat=" & cStat, "XMotivo=" & motivo, "CUF=" & cuf, "Ano=" & ano, "CNPJ=" & cnpj, "Modelo=" & modelo, "Serie=" & serie,
            "NNFIni=" & inicio, "NNFFin=" & fim, "DhRecbto=" & dh, "NProt=" & prot, "NomeArquivo=" & If(prot = "", "", arq), "")
    End Function

    ''' <summary>DF-e distribution: the kept notes addressed to the CNPJ, numbered (NSU) in the order they were authorised.</summary>
    Private Function Distribuicao(ByVal cnpj As String, ByVal ultNSU As String, ByVal nsu As String) As String
        Dim docs As List(Of Nota) = NotasAutorizadas().Where(Function(n) n.DestCNPJ = Digitos(cnpj)).ToList
        Dim ultimo As Long = CLng(Val(ultNSU)), unico As Long = CLng(Val(nsu))
        Dim achados As New List(Of Integer)
        For i As Integer = 0 To docs.Count - 1
            If If(unico > 0, i + 1 = unico, i + 1 > ultimo AndAlso achados.Count < 50) Then achados.Add(i)
        Next
        Dim motivo As String = If(achados.Count > 0, "Documento localizado", "Nenhum documento localizado")
        Dim r As New List(Of String) From {"OK: " & motivo, "[DISTRIBUICAODFE]", "Versao=1.01", "tpAmb=2", "verAplic=" & VerAplic,
            "cStat=" & If(achados.Count > 0, "138", "137"), "xMotivo=" & motivo, "dhResp=" & Agora(),
            "ultNSU=" & If(achados.Count > 0, achados.Last + 1, docs.Count).ToString("000000000000000"),
            "maxNSU=" & docs.Count.ToString("000000000000000"), "arquivo=", "NomeArq=", "indCont=0", ""}
        For k As Integer = 0 To achados.Count - 1
            Dim n As Nota = docs(achados(k))
            Dim situacao As String = If(Cancelada(n.Chave), "3", "1")
            Dim resumo As New XElement(Nfe + "resNFe", New XAttribute("versao", "1.01"), New XElement(Nfe + "chNFe", n.Chave),
                New XElement(Nfe + "CNPJ", n.EmitCNPJ), New XElement(Nfe + "xNome", n.EmitNome), New XElement(Nfe + "IE", n.EmitIE),
                New XElement(Nfe + "dhEmi", n.DhEmi), New XElement(Nfe + "tpNF", n.TpNF), New XElement(Nfe + "vNF", n.VNF),
                New XElement(Nfe + "digVal", n.DigVal), New XElement(Nfe + "dhRecbto", n.DhRecbto), New XElement(Nfe + "nProt", n.NProt),
                New XElement(Nfe + "cSitNFe", situacao))
            r.AddRange({"[RESNFE" & (k + 1).ToString("000") & "]", "NSU=" & (achados(k) + 1).ToString("000000000000000"), "chNFe=" & n.Chave,
                "CNPJ=" & n.EmitCNPJ, "CNPJCPF=" & n.EmitCNPJ, "xNome=" & n.EmitNome, "IE=" & n.EmitIE, "dEmi=" & n.DhEmi, "dhEmi=" & n.DhEmi,
                "tpNF=" & n.TpNF, "vNF=" & n.VNF.Replace(".", ","), "digVal=" & n.DigVal, "dhRecbto=" & n.DhRecbto, "cSitNFe=" & situacao,
                "nProt=" & n.NProt, "XML=" & resumo.ToString(SaveOptions.DisableFormatting), ""})
        Next
        Return Linhas(r.ToArray)
    End Function

    ''' <summary>The whole note of one key, saved as DFE\(emitter's name, letters only)\key-nfe.xml in the monitor's folder.</summary>
    Private Function PorChave(ByVal cnpj As String, ByVal chave As String) As String
        Dim n As Nota = Autorizada(Digitos(chave))
        If n Is Nothing OrElse (cnpj <> "" AndAlso n.DestCNPJ <> Digitos(cnpj)) Then
            Return Linhas("ERRO: Nenhum documento localizado", "[DISTRIBUICAODFE]", "Versao=1.01", "tpAmb=2", "verAplic=" & VerAplic,
                "cStat=137", "xMotivo=Nenhum documento localizado", "dhResp=" & Agora(), "")
        End If
        Dim destino As String = Path.Combine(Pasta, "DFE", New String(n.EmitNome.Where(Function(c) c >= "A"c AndAlso c <= "Z"c).ToArray), n.Chave & "-nfe.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(destino))
        File.Copy(n.Arquivo, destino, True)
        Return Linhas("OK: Documento localizado", "[DISTRIBUICAODFE]", "Versao=1.01", "tpAmb=2", "verAplic=" & VerAplic, "cStat=138",
            "xMotivo=Documento localizado", "dhResp=" & Agora(), "chNFe=" & n.Chave, "arquivo=" & destino, "")
    End Function

#End Region

#Region "CNPJ, SAT, GNRE"

    ''' <summary>Checks the CNPJ's digits; the name comes from the kept notes where one names it (no registry is asked).</summary>
    Private Function ConsultarCNPJ(ByVal arg As String) As String
        Dim c As String = Digitos(arg)
        If c.Length <> 14 OrElse DV(c.Substring(0, 12)) <> c.Substring(12, 1) OrElse DV(c.Substring(0, 13)) <> c.Substring(13, 1) Then
            Return "ERRO: CNPJ " & arg & " invalido"
        End If
        Dim nome As String = ""
        For Each n As Nota In NotasAutorizadas()
            If n.EmitCNPJ = c Then nome = n.EmitNome
            If nome = "" AndAlso n.DestCNPJ = c Then nome = Campo(n.Doc, "dest", "xNome")
        Next
        Return Linhas("OK: Consulta realizada", "[Consulta]", "CNPJ=" & Convert.ToInt64(c).ToString("00\.000\.000\/0000\-00"), "RazaoSocial=" & nome, "")
    End Function

    ''' <summary>The CF-e of a sale INI: its key from [Identificacao] and [Emitente], the total of its payments.</summary>
    Private Function CriarCFe(ByVal ini As Ini) As String
        Dim cnpj As String = Digitos(ini.Valor("Emitente", "CNPJ"))
        If cnpj.Length <> 14 Then Return "ERRO: CNPJ do emitente nao informado ([Emitente] CNPJ)"
        Dim cuf As String = Digitos(ini.Valor("Identificacao", "cUF"))
        If cuf.Length <> 2 Then cuf = "35"
        Dim serie As Long = CLng(Val(ini.Valor("Identificacao", "nserieSAT"))) Mod 1000000000L
        If serie = 0 Then serie = 900000000L
        Dim vendas As String = Path.Combine(PastaDe("SAT", "PathCFe"), "vendas", Now.ToString("yyyyMM"))
        Directory.CreateDirectory(vendas)
        Dim ncf As Long = CLng(Val(ini.Valor("Identificacao", "nCFe"))) Mod 1000000
        ' The CF-e number comes from the INI or from the count of AD files in this month's folder
        ' plus one, and the series falls back to 900000000. A real SAT device assigns both itself.
        If ncf = 0 Then ncf = Directory.GetFiles(vendas, "AD*.xml").Length + 1
        Dim c43 As String = cuf & Now.ToString("yyMM") & cnpj & "59" & serie.ToString("000000000") & ncf.ToString("000000") &
            (CLng(Val(ini.Valor("Identificacao", "cNF"))) Mod 1000000).ToString("000000")
        Dim chave As String = c43 & DV(c43)
        Dim total As Decimal = 0
        For Each s In ini.Secoes.Where(Function(x) x.Key.StartsWith("Pagto", StringComparison.OrdinalIgnoreCase))
            Dim v As Decimal
            If s.Value.ContainsKey("vMP") AndAlso Decimal.TryParse(s.Value("vMP").Replace(".", "").Replace(",", "."), NumberStyles.Number, Inv, v) Then total += v
        Next
        Dim arq As String = Path.Combine(vendas, "AD" & chave & ".xml")
        Dim cfe As New XElement("CFe", New XElement("infCFe", New XAttribute("Id", "CFe" & chave), New XAttribute("versao", "0.08"),
            New XElement("ide", New XElement("cUF", cuf), New XElement("mod", "59"), New XElement("nserieSAT", serie.ToString("000000000")),
                New XElement("nCFe", ncf.ToString("000000")), New XElement("dEmi", Now.ToString("yyyyMMdd")), New XElement("hEmi", Now.ToString("HHmmss")),
                New XElement("tpAmb", "2"), New XElement("CNPJ", Digitos(ini.Valor("Identificacao", "CNPJ")))),
            New XElement("emit", New XElement("CNPJ", cnpj), New XElement("xNome", ini.Valor("Emitente", "xNome"))),
            New XElement("total", New XElement("vCFe", total.ToString("0.00", Inv)))))
        cfe.Save(arq)
        Dim sessao As String = Numero(6), retorno As String = "Emitido com sucesso + conteudo notas."
        Return Linhas("OK: " & retorno, "[ENVIO]", "Resultado=" & sessao & "|06000|0000|" & retorno & "|||" & Now.ToString("yyyyMMddHHmmss") &
            "|CFe" & chave & "|" & total.ToString("0.00", Inv) & "|", "NumeroSessao=" & sessao, "CodigoDeRetorno=6000", "RetornoStr=" & retorno,
            "Arquivo=" & arq, "")
    End Function

    ''' <summary>Takes a GNRE guide INI: the guide's receipt is written as PathSalvar\receipt-pro-rec-soap.xml.</summary>
    Private Function GerarGuia(ByVal ini As Ini) As String
        Dim busca = Function(k As String) ini.Secoes.Values.Select(Function(s) If(s.ContainsKey(k), s(k), "")).FirstOrDefault(Function(x) x <> "")
        Dim recibo As String = Numero(10)
        Dim lote As New XElement("TResultLote_GNRE", New XElement("ambiente", "2"), New XElement("numeroRecibo", recibo),
            New XElement("guia", New XElement("identificadorGuia", busca("IdentificadorGuia")), New XElement("documentoOrigem", busca("DocOrigem"))))
        lote.Save(Path.Combine(PastaDe("Geral", "PathSalvar"), recibo & "-pro-rec-soap.xml"))
        Return Linhas("OK: Lote recebido com sucesso", "[ENVIO]", "Ambiente=2", "CStat=100", "Descricao=Lote recebido com sucesso", "Recibo=" & recibo, "")
    End Function

#End Region

    ''' <summary>A PDF in [DANFE]PathPDF listing what the XML holds.</summary>
    Private Function Pdf(ByVal arg As String, ByVal nome As String, ByVal titulo As String) As String
        Dim arq As String = Local(arg)
        If Not File.Exists(arq) Then Return "ERRO: Arquivo " & arg & " nao encontrado."
        Dim destino As String = Path.Combine(PastaDe("DANFE", "PathPDF"), nome)
        GravarPdf(destino, {titulo & " - monitor de testes, sem valor fiscal", "Arquivo: " & arq}.Concat(
            XDocument.Load(arq).Descendants().Where(Function(e) Not e.HasElements).Select(Function(e) e.Name.LocalName & ": " & e.Value).Take(52)))
        Return "OK: Arquivo criado em: " & destino
    End Function

    ''' <summary>An INI given in the command itself or by the name of its file.</summary>
    Private Function LerIni(ByVal arg As String) As Ini
        If arg.StartsWith("[") Then Return Ini.Ler(arg)
        If Not File.Exists(Local(arg)) Then Throw New FileNotFoundException("Arquivo " & arg & " nao encontrado.")
        Return Ini.Ler(File.ReadAllText(Local(arg)))
    End Function

    Private Function Campo(ByVal raiz As XContainer, ByVal ParamArray nomes() As String) As String
        Dim e As XElement = Nothing
        For Each nome As String In nomes
            e = raiz.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = nome)
            If e Is Nothing Then Return ""
            raiz = e
        Next
        Return e.Value.Trim
    End Function

    ''' <summary>The modulus 11 check digit of NF-e/CF-e keys and CNPJs.</summary>
    Private Function DV(ByVal numero As String) As String
        Dim soma As Integer = 0, peso As Integer = 2
        For i As Integer = numero.Length - 1 To 0 Step -1
            soma += (AscW(numero(i)) - 48) * peso
            peso = If(peso = 9, 2, peso + 1)
        Next
        Return If(soma Mod 11 < 2, "0", CStr(11 - soma Mod 11))
    End Function

    Private Function Protocolo(ByVal cuf As String) As String
        Return "1" & Left(cuf & "35", 2) & Now.ToString("yy") & Numero(10)
    End Function

    Private Function Numero(ByVal digitos As Integer) As String
        Sequencia += 1
        Return (Sequencia Mod CLng(10 ^ Math.Min(digitos, 15))).ToString(New String("0"c, digitos))
    End Function

    Private Function Digitos(ByVal texto As String) As String
        Return New String(texto.Where(Function(c) Char.IsDigit(c)).ToArray)
    End Function

    Private Function Agora() As String
        Return Now.ToString("yyyy-MM-dd'T'HH:mm:sszzz", Inv)
    End Function

    Private Function Arg(ByVal a() As String, ByVal i As Integer) As String
        Return If(i < a.Length, a(i), "")
    End Function

    Private Function Linhas(ByVal ParamArray l() As String) As String
        Return String.Join(vbCrLf, l)
    End Function

End Module
