' Exporta turns one stored invoice into a pipe-delimited text file in the NFE folder under the
' application path. Each line of that file is a record that starts with a tag such as A, B, C, E,
' H, I, M, N, O, Q, S, W, X, Y or Z. The routine first loads the invoice, customer, address,
' phone, municipal code, issuing company, items and nature of operation, and stops at the first
' required record that is not found. It then reads settings through Fu_le_Meuini and derives the
' header indicators. Next it writes the issuer and recipient records, then product and tax records
' for each item, then totals, transport, billing and a closing note. Lookup results go into
' non-local variables such as Fatura, Cliente, Empresa and objLogFile, which later steps read, so
' the order of the steps matters.
Imports System.Data.OleDb
Imports System.IO
Imports System.Security
Imports System.Runtime.InteropServices
Imports System.Net.Security

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The number is the lookup key for the invoice and its items, the output file name, and,
    ''' through Val, the numeric note number in the B record. Any failure before the file is created
    ''' returns without writing anything.
    ''' </summary>
    Private Sub Exporta(ByVal Número As String)
        
        ' Every later step reads Fatura. A missing invoice only shows a message and returns.
        ' Unlike the customer, address and IBGE failures below, it does not set ws_erro.
        Fatura = OFatura.ConsultarFaturaPorNúmero(Número)
        If Fatura Is Nothing Then
            MsgBox("Nota Fiscal Não Localizada.")
            Return
        End If

        ' efetua consulta cliente
        Cliente= OCliente.ConsultarClientePorCódigo(Fatura.Cliente)

        ' A missing customer sets ws_erro to 1 as an error flag and leaves before any file is
        ' opened. The address, IBGE and later checks read Cliente and depend on it.
        If Cliente Is Nothing Then
            MsgBox("Cliente Não Localizado, Verificar.", MsgBoxStyle.Critical)
            ws_erro = 1
            Return
        End If

        ' efetua consulta endereço
        Endereço = OEndereço.ConsultarEndereçoPorCódigo(Cliente.CodigoCliente)

        If Endereço Is Nothing Then
            MsgBox("Endereço do Cliente Inválido, Verificar.", MsgBoxStyle.Critical)
            ws_erro = 1
            Return
        End If

        ' efetua consulta fone
        Telefone = OTelefone.ConsultarTelefonePorCódigo(Cliente.CodigoCliente)

        ' esta registro IBGE um laco, pois a sefaz não reconhece pontos no endereço, assim foi
        ' retirado o endereço do IBGE, ficando apenas um codigo de municipio vinculado
        IBGE = OIbge.ConsultarIbgePorNomeMunic(Endereço.Cidade, Endereço.Estado) ' enderecos.estado e sigla da cidade

        ' The municipal code is looked up by city name and state, so an address whose city or
        ' state does not match any IBGE entry stops the export here.
        If IBGE Is Nothing Then
            MsgBox("Código de IBGE Inválido, Verificar.", MsgBoxStyle.Critical)
            ws_erro = 1
            Return
        End If

        ' The address's CodMunicípio is replaced with the looked-up code. That value is what the
        ' E05 record writes as the municipality code.
        Endereço.CodMunicípio = IBGE.Munic

        ' A blank number is reported only in the Obs text box, with a timestamp, and not by a
        ' message box.
        If Trim(Número) = "" Then
            Obs.Text = Obs.Text & Now() & " - Número de Nota Fiscal Inválido." & vbNewLine
            Return
        End If

        ' IndPres falls back to "2" when the setting is blank.
        IndPres = Trim(Fu_le_Meuini("notafiscal", "IndPres", 3))
        If Trim(IndPres) = "" Then
            IndPres = "2"
        End If

        ' Homologacao is trimmed and uppercased, so "s" or " S " select Ambiente 2. Any other
        ' value, including blank, selects 1.
        If UCase(Trim(Fu_le_Meuini("notafiscal", "Homologacao", 3))) = "S" Then
            Ambiente = 2
        Else
            Ambiente = 1
        End If

        ' idDest is "2" when the customer's state differs from Empresa.Estado and "1" when they
        ' match. The comparison uses whatever Empresa holds at this point, because Empresa is
        ' reloaded further down.
        If Trim(Endereço.estado) <> Trim(Empresa.Estado) Then
            idDest = "2"
        Else
            idDest = "1"
        End If

        ' Only person type "F" gives IndFinal "1". Every other value gives "0".
        If Cliente.Pessoa = "F" Then
            IndFinal = "1"
        Else
            IndFinal = "0"
        End If

        If UCase(Cliente.Rg_inscr) = "ISENTO" Or
           Trim(Cliente.Rg_inscr = "" Or Cliente.Pessoa = "F") Then
            IndIEDest = "9"
        Else
            IndIEDest = "1"
        End If

        If Trim(Fu_le_Meuini("Produtos", "pis", 10)) <> "" Then
            PercPis = Trim(Fu_le_Meuini("Produtos", "pis", 10))
            PercCofins = Trim(Fu_le_Meuini("Produtos", "cofins", 10))
        Else
            PercPis = 0.00
            PercCofins = 0.00
        End If

        ' When the RPA setting is blank, ws_PercRpa keeps whatever value it already holds.
        If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then
            ws_PercRpa = Fu_le_Meuini("NotaFiscal", "RPA", 5)
        End If

        ' The issuer is always company code "1". If it is not found, the failure goes to the Obs
        ' box and to LogPedidosServer.dat, not to a message box.
        Empresa = OEmpresa.ConsultarEmpresaPorCódigo("1")

        If Empresa Is Nothing Then
            Obs.Text = Obs.Text & Now() & " - Empresa Emitente Não Localizada." & vbNewLine
            MeuLogObs.log(Now() & " - Empresa Emitende Não Localizada.", App_Path() & "LogPedidosServer.dat")
            Return
        End If

        ' efetua consulta itens da nota
        ListaItensNota= OItensNota.ConsultarItensNota(Número)

        ' Only Nothing stops the export here. An empty list passes, and the file then gets no H
        ' records.
        If ListaItensNota Is Nothing Then
            Obs.Text = Obs.Text & Now() & " - Itens da Nota Fiscal Não Localizados: " & Número & vbNewLine
            MeuLogObs.log(Now() & " - Itens Da Nota Fiscal, Não Localizados:  " & Número, App_Path() & "LogPedidosServer.dat")
            Return
        End If

        ' efetua consulta Natureza
        Natureza = ONaturezas.ConsultarNaturezaPorCódigo(Fatura.Natureza)

        ' Without a nature record, CFOP becomes "0000" and the operation is "Venda". Cfop is
        ' compared later with "5910" and "6910" to choose the PIS/COFINS records.
        If Natureza Is Nothing Then
            Cfop = "0000"
            NaturOperação = "Venda"
        Else
            Cfop = Format(Natureza.Código, "")
            NaturOperação = Natureza.Descrição
        End If

        ' verifica qdade de vezes que o cliente paga - recibos receber
        VerificarCondiçãoPagto()
        VerificarNotaDevolução()
        ' Invoice type "S" (after trimming) gives TpNf "1". Anything else gives "0".
        If Trim(Fatura.tipo) = "S" Then
            TpNf = "1"
        Else
            TpNf = "0"
        End If

        ' IndPag depends on the receivables list: no list gives "2", exactly one entry gives "0",
        ' and two or more give "1". An empty but non-null list also gives "1".
        If ListaRecebimento Is Nothing Then
            IndPag = "2"                ' outros
        Else
            If ListaRecebimento.Count = 1 Then
                IndPag = "0"
            Else
                IndPag = "1"
            End If
        End If
        ' Emissão is read as dd/mm/yyyy. Characters 7-10 give the year, 4-5 the month and 1-2 the
        ' day. The result is yyyy-mm-dd, then "T", the current time of day, and a fixed "-03:00"
        ' offset.
        DataEmissão = Mid(Fatura.Emissão, 7, 4) & "-" & Mid(Fatura.Emissão, 4, 2) & "-" & Mid(Fatura.Emissão, 1, 2) & "T" & TimeOfDay & "-03:00"
        ' DataSaida is filled only when the setting is exactly "S" after trimming. Unlike
        ' Homologacao, the value is not uppercased, so "s" leaves DataSaida empty.
        If Trim(Fu_le_Meuini("NotaFiscal", "DataSaida", 10)) = "S" Then
            DataSaida = Mid(Fatura.Emissão, 7, 4) & "-" & Mid(Fatura.Emissão, 4, 2) & "-" & Mid(Fatura.Emissão, 1, 2) & "T" & TimeOfDay & "-03:00"
        Else
            DataSaida = ""
        End If
        ' File.CreateText overwrites any existing file with the same invoice number. Every exit
        ' after this point goes through NFE_ERRO, so the writer is always closed.
        objLogFile = File.CreateText(App_Path() & "NFE\" & Trim(Número) & ".txt")
        objLogFile.WriteLine("NOTA FISCAL|1")
        objLogFile.WriteLine("A|" & Versão & "|NFe")
        ' The first field is the first two characters of the company's IBGE code. The invoice
        ' number appears twice: once as text, and once through Val, which drops leading zeros, so
        ' "000123" is written the second time as 123.
        objLogFile.WriteLine("B|" & Mid(Empresa.Ibge, 1, 2) & "|" & Número & "|" & SubstituiAcentos(NaturOperação) & "|" & IndPag & "|" & Modelo & "|" & Série & "|" & Val(Número) & "|" & DataEmissão & "|" & DataSaida & "|" & TpNf & "|" & idDest & "|" & Trim(Empresa.Ibge) & "|" & FormatoDanfe & "|" & tpEmis & "||" & Ambiente & "|" & Finalidade & "|" & IndFinal & "|" & IndPres & "|" & ProcEmi & "|" & versaoProc & "|||")
        ' NotaReferênciada is written as a complete line, without any added tag.
        If Trim(NotaReferênciada) <> "" Then
            objLogFile.WriteLine(NotaReferênciada)
        End If
        ' The company name is cut to 60 characters. The state registration has points and slashes
        ' removed and is cut to 14 characters.
        objLogFile.WriteLine("C|" & Mid(Empresa.RazaoSocial, 1, 60) & "||" & Mid(Trim(EliminaPontoseBarras(Empresa.IEstadual)), 1, 14) & "||||3")
        objLogFile.WriteLine("C02|" & Mid(EliminaPontoseBarras(Empresa.cgc), 1, 14))
        objLogFile.WriteLine("C05|" & SubstituiAcentos(Empresa.Endereço) & "|" & Trim(Empresa.Numero) & "||" & Trim(SubstituiAcentos(Empresa.Bairro)) & "|" & Trim(Empresa.Ibge) & "|" & SubstituiAcentos(Empresa.Cidade) & "|" & Empresa.Estado & "|" & Empresa.Cep & "|1058|BRASIL|" & Mid(EliminaPontoseBarras(Empresa.Fone), 1, 10) & "|")

        IndIEDest = "1"
        If Len(EliminaPontoseBarras(Cliente.CgcCpf)) > 12 Then
            If UCase(Cliente.Rg_inscr) = "ISENTO" Or
                         Trim(Cliente.Rg_inscr) = "" Then
                IndIEDest = "2"
            Else
                IndIEDest = "1"
            End If
        Else
            IndIEDest = "9"
        End If

        ' The same length test chooses between the E02 record and the E03 record. When the
        ' registration is exempt or blank, the E line leaves the registration and SUFRAMA fields
        ' empty. The e-mail is always followed by a space.
        If Len(EliminaPontoseBarras(Cliente.CgcCpf)) > 12 Then
            If UCase(Cliente.Rg_inscr) = "ISENTO" Or
                         Trim(Cliente.Rg_inscr) = "" Then
                objLogFile.WriteLine("E|" & Mid(SubstituiAcentos(Cliente.RazaoSocial), 1, 60) & "|" & IndIEDest & "||||" & Trim(Cliente.emailNfe) & " |")
            Else
                objLogFile.WriteLine("E|" & Mid(SubstituiAcentos(Cliente.RazaoSocial), 1, 60) & "|" & IndIEDest & "|" & EliminaPontoseBarras(Trim(Cliente.Rg_inscr)) & "|" & Trim(Mid(Cliente.suframa, 1, 9)) & "||" & Trim(Cliente.emailNfe) & " |")
            End If
            objLogFile.WriteLine("E02|" & Mid(EliminaPontoseBarras(Trim(Cliente.CgcCpf)), 1, 14))
        Else
            ' For short document numbers, the registration field is left empty, but the SUFRAMA
            ' code (at most 9 characters) is still written.
            objLogFile.WriteLine("E|" & Mid(SubstituiAcentos(Cliente.RazaoSocial), 1, 60) & "|" & IndIEDest & "||" & Trim(Mid(Cliente.suframa, 1, 9)) & "||" & Trim(Cliente.emailNfe) & " |")
            objLogFile.WriteLine("E03|" & Mid(EliminaPontoseBarras(Trim(Cliente.CgcCpf)), 1, 14))
        End If

        ' Both E05 variants write the same fields. A blank house number becomes "S/N". The street
        ' gets a trailing space before being cut to 60 characters. The second variant also appends
        ' the phone, stripped and cut to 10 characters.
        If Telefone Is Nothing Then
            objLogFile.WriteLine(
                                                "E05|" & Mid(Trim(SubstituiAcentos(Endereço.Rua)) & " ", 1, 60) & "|" & _
                                                IIf(Trim(Endereço.Numero) = "", "S/N", Trim(Endereço.Numero)) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Complemento)), 1, 60) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Bairro)), 1, 60) & "|" & _
                                                Trim(Endereço.CodMunicípio) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Cidade)), 1, 60) & "|" & _
                                                UCase(Trim(Endereço.Estado)) & "|" & _
                                                EliminaPontoseBarras(Trim(Endereço.CEP)) & "|1058|BRASIL|"
                                              )
        Else
            objLogFile.WriteLine(
                                                "E05|" & Mid(Trim(SubstituiAcentos(Endereço.Rua)) & " ", 1, 60) & "|" & _
                                                IIf(Trim(Endereço.Numero) = "", "S/N", Trim(Endereço.Numero)) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Complemento)), 1, 60) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Bairro)), 1, 60) & "|" & _
                                                Trim(Endereço.CodMunicípio) & "|" & _
                                                Mid(Trim(SubstituiAcentos(Endereço.Cidade)), 1, 60) & "|" & _
                                                UCase(Trim(Endereço.Estado)) & "|" & _
                                                EliminaPontoseBarras(Trim(Endereço.CEP)) & "|1058|BRASIL|" & _
                                                Mid(EliminaPontoseBarras(Trim(Telefone.Fone)), 1, 10)
                                              )
        End If
        ws_baseIcmsSubst = 0
        ws_ValIcmsAprov = 0
        RateioFrete = 0
        ValFrete = 0
        RateioDesconto = 0
        ValDesconto = 0
        ws_TotPis = 0.00
        ws_TotCofins = 0.00
        Obs.Text = Obs.Text & Now() & " - Itens da Nota " & ListaItensNota.Count & vbNewLine
        MeuLogObs.log(Now() & " - Itens Da Nota  " & ListaItensNota.Count, App_Path() & "LogPedidosServer.dat")
        ' Item records are numbered from 1. A product that cannot be found jumps to NFE_ERRO. The
        ' file is still closed, but the records from W onward are not written.
        For Item As Integer = 0 To ListaItensNota.Count - 1
            objLogFile.WriteLine("H|" & Item + 1 & "|")
            ws_CompoeTotalNf = "1"

            Produto = OProdutos.ConsultarProdutoPorCódigo(ListaItensNota(Item).CodigoProduto)

            If Produto Is Nothing Then
                Obs.Text = Obs.Text & Now() & " - Produto Não Encontrado: " & ListaItensNota(Item).CodigoProduto & vbNewLine
                MeuLogObs.log(Now() & " - Produto Não Encontrado: " & ListaItensNota(Item).CodigoProduto, App_Path() & "LogPedidosServer.dat")
                GoTo NFE_ERRO
            End If
            ' The product code defaults to the stock code. When ImprimirReferencia is "S" and the
            ' product has a non-blank reference, the reference is used instead.
            ws_codpro = Trim(Produto.estoque_codigo)
            If UCase(Fu_le_Meuini("NotaFiscal", "ImprimirReferencia", 3)) = "S" Then
                If Trim(Produto.estoque_referência) = "" Then
                    ws_codpro = Trim(Produto.estoque_codigo)
                Else
                    ws_codpro = Trim(Produto.estoque_referência)
                End If
            End If
            ' ImprimirBarras "N" (any case) blanks the barcode. Otherwise the barcode is used. The
            ' trailing space is removed again when the value is written.
            If UCase(Fu_le_Meuini("NotaFiscal", "ImprimirBarras", 3)) = "N" Then
                ws_barras = " "
            Else
                ws_barras = Trim(Produto.estoque_CodBarras) + " "
            End If
            ws_baseicms = 0.00
            ws_ValIcms = 0.00
            ws_ValorCofins = 0.00
            ws_ValorPis = 0.00
            ' For each item, these add the item total plus RateioFrete, times ws_Pis or ws_Cofins,
            ' divided by 100 and formatted to two decimals. The PIS/COFINS branch below adds to
            ' the same totals that W02 later writes.
            ws_TotPis = ws_TotPis + Format(((ListaItensNota(Item).Total + RateioFrete) * ws_Pis) / 100, "0.00")
            ws_TotCofins = ws_TotCofins + Format((((ListaItensNota(Item).Total + RateioFrete) * ws_Cofins) / 100), "0.00")
            ' The description is followed by CodOrig. Quantity and unit price are written with
            ' four decimals. The line amount is Qtde × Unitário with two decimals; for example, 3
            ' × 2.5 is written as 7.50 before TrocaPontoVirgula.
            Linha = "I|" & ws_codpro & "|" & Trim(ws_barras) & "|" & Trim(SubstituiAcentos(ListaItensNota(Item).Descrição)) & " " & Trim(CodOrig)
            Linha = Linha & "|" & Trim(ListaItensNota(Item).syneza) & "|||" & Trim(ListaItensNota(Item).cfop) & "|"
            Linha = Linha & Trim(Produto.estoque_unidade) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).Qtde, "0.0000")) & "|"
            Linha = Linha & TrocaPontoVirgula(Format(ListaItensNota(Item).Unitário, "0.0000")) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).Qtde * ListaItensNota(Item).Unitário, 2))
            Linha = Linha & "|" & Trim(ws_barras) & "|" & Trim(Produto.estoque_unidade) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).Qtde, 4)) & "|"
            ' The freight field here comes from the item's own RateioFrete. The discount field
            ' uses the routine-level RateioDesconto, which is 0.
            Linha = Linha & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).Unitário, 4)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).RateioFrete, 2)) & "||" & TrocaPontoVirgula(FormatNumber(RateioDesconto, 2)) & "||"
            Linha = Linha & ws_CompoeTotalNf & "|" & Trim(ListaItensNota(Item).PedidoCompra) & "|" & Trim(ListaItensNota(Item).ItemCompra) & "||"
            objLogFile.WriteLine(Linha)

            ' The M line carries the item's Imposto value only when it is positive. Otherwise it
            ' is a bare tag.
            If ListaItensNota(Item).Imposto > 0 Then
                objLogFile.WriteLine("M|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).Imposto, 2)))
            Else
                objLogFile.WriteLine("M")
            End If

            objLogFile.WriteLine("N")
            ' For regime "1", the two characters after the first character of SitTrib choose the
            ' record. For example, "010" gives origin "0" and code "10", which produces N03 with
            ' both own and substituted ICMS fields. A code not listed produces only the bare N
            ' line.
            If Empresa.Regime = "1" Then
                Select Case Mid(Trim(ListaItensNota(Item).SitTrib), 2, 2) ' pega cst 6()00=01 trib,10_30_51_70_90=outras
                    Case "00"
                        objLogFile.WriteLine("N02|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")))
                    Case "10"
                        objLogFile.WriteLine("N03|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")) & "|5|||" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcmsSubst, "0.00")))
                    Case "20"
                        objLogFile.WriteLine("N04|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercRedBaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")))
                    Case "30"
                        objLogFile.WriteLine("N05|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).MargemIcmsSubst, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcmsSubst, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcmsSubst, "0.00")))
                    ' Codes 40 and 41 both write N06 with only origin and code, without base or
                    ' value.
                    Case "40" ' 40-41-50
                        objLogFile.WriteLine("N06|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2)) ' nao informar Base_ICMS
                    Case "41"
                        objLogFile.WriteLine("N06|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2))
                    Case "51"
                        objLogFile.WriteLine("N07|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercRedBaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")))
                    ' Code 60 writes only the substituted base and value, without the "3" field
                    ' used by the other records.
                    Case "60"
                        objLogFile.WriteLine("N08|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcmsSubst, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcmsSubst, "##0.00")))
                    ' Codes 51, 70 and 90 share the N07 tag. Codes 70 and 90 add a "0" field and
                    ' the substituted base, rate and value.
                    Case "70"
                        objLogFile.WriteLine("N07|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercRedBaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")) & "|0|||" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcmsSubst, "0.00")))
                    Case "90"
                        objLogFile.WriteLine("N07|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercRedBaseIcms, "#0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcms, "##0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcms, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcms, "0.00")) & "|0|||" & TrocaPontoVirgula(Format(ListaItensNota(Item).BaseIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).PercIcmsSubst, "0.00")) & "|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIcmsSubst, "0.00")))
                End Select
            Else

                ' For any other regime, three characters from position 2 are read. For example,
                ' "0101" gives "101". Any unmatched code falls through to N10d.
                Select Case Mid(Trim(ListaItensNota(Item).SitTrib), 2, 3) ' pega cst 6()00=01 trib,10_30_51_70_90=outras
                    Case "101"
                        ' The RPA setting is read again here. With a rate of 2 and an item total
                        ' of 200, the credit is 4.00. It is written on the N10c line and added to
                        ' ws_ValIcmsAprov for the closing note.
                        If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then
                            objLogFile.WriteLine("N10c|" & Mid(Produto.SitTributária, 1, 1) & "|101|" & TrocaPontoVirgula(Format(Trim(ws_PercRpa), "#0.00")) & "|" & TrocaPontoVirgula(Format(((ListaItensNota(Item).Total * ws_PercRpa) / 100), "##0.00")))
                            ws_ValIcmsAprov = ws_ValIcmsAprov + Format(((ListaItensNota(Item).Total * ws_PercRpa) / 100), "##0.00")
                        Else
                            objLogFile.WriteLine("N10c|" & Mid(Produto.SitTributária, 1, 1) & "|101|0.00|0.00")
                        End If
                    Case "201"
                        objLogFile.WriteLine("N10e|" & Mid(ListaItensNota(Item).Sittributária, 1, 1) & "|201|5|||" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).BaseIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).PercIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).ValorIcmsSubst, 2)) & "|0.00" & "|0.00")
                    Case "202"
                        objLogFile.WriteLine("N10f|" & Mid(ListaItensNota(Item).Sittributária, 1, 1) & "|202|5|||" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).BaseIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).PercIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).ValIcmsSubst, 2)))
                        ws_IcmsOPPropria = ws_IcmsOPPropria + ListaItensNota(Item).BaseIcmsSubst
                    Case "203"
                        objLogFile.WriteLine("N10f|" & Mid(ListaItensNota(Item).Sittributária, 1, 1) & "|203|5|||" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).BaseIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).PercIcmsSubst, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).ValIcmsSubst, 2)))
                        ws_IcmsOPPropria = ws_IcmsOPPropria + ListaItensNota(Item).BaseIcmsSubst
                    ' Codes 500 and 900 take the origin digit from the product's SitTributária
                    ' instead of from the item.
                    Case "500"
                        objLogFile.WriteLine("N10g|" & Mid(Produto.SitTributária, 1, 1) & "|500||0.00|0.00|")
                    Case "900"
                        objLogFile.WriteLine("N10h|" & Mid(Produto.SitTributária, 1, 1) & "|" & Mid(Produto.SitTributária, 2, 3))
                    Case Else
                        objLogFile.WriteLine("N10d|" & Mid(ListaItensNota(Item).SitTrib, 1, 1) & "|" & Mid(ListaItensNota(Item).SitTrib, 2, 3) & "|")
                End Select
            End If
            ' IPI handling has three cases. A positive IPI writes O and O07 with code 50.
            ' Otherwise, ws_presente or a customer with ipisuspenso writes O and O08 with code 55.
            ' In all other cases, no O record is written.
            If ListaItensNota(Item).ValIpi > 0 Then
                objLogFile.WriteLine("O|||||999|")
                objLogFile.WriteLine("O07|50|" & TrocaPontoVirgula(Format(ListaItensNota(Item).ValIpi, "0.00")))
            Else
                If ws_presente = True Then
                    objLogFile.WriteLine("O|||||999")
                    objLogFile.WriteLine("O08|55|")
                Else
                    If Cliente.ipisuspenso = True Then
                        objLogFile.WriteLine("O|||||999")
                        objLogFile.WriteLine("O08|55|")
                    End If
                End If
            End If

            ' PIS and COFINS are computed only when the setting is present and the CFOP is not
            ' 5910 or 6910. For example, an item total of 100 with PercPis 1.65 and PercCofins 7.6
            ' gives 1.65 and 7.60. Without the setting, or for those two CFOPs, zero-valued Q05
            ' and S07 records are written and ws_Cofins is set to 0.
            If Trim(Fu_le_Meuini("Produtos", "pis", 10)) <> "" Then
                If Cfop = "5910" Or Cfop = "6910" Then
                    objLogFile.WriteLine("Q")
                    objLogFile.WriteLine("Q05|99|0.00")
                    ws_Cofins = 0
                    objLogFile.WriteLine("S")
                    objLogFile.WriteLine("S07|0.00|0.00")
                Else
                    ws_ValorPis = ((PercPis * (ListaItensNota(Item).Total + RateioFrete)) / 100)
                    ws_ValorCofins = ((PercCofins * (ListaItensNota(Item).Total + RateioFrete)) / 100)
                    ws_TotPis = ws_TotPis + ws_ValorPis
                    ws_TotCofins = ws_TotCofins + ws_ValorCofins
                    objLogFile.WriteLine("Q")
                    objLogFile.WriteLine("Q02|01|" & TrocaPontoVirgula(FormatNumber(ListaItensNota(Item).Total + RateioFrete, 2)) & "|" & TrocaPontoVirgula(FormatNumber(PercPis, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ws_ValorPis, 2)))
                    objLogFile.WriteLine("S")
                    objLogFile.WriteLine("S02|01|" & TrocaPontoVirgula(Format(ListaItensNota(Item).Total + RateioFrete, "0.00")) & "|" & TrocaPontoVirgula(FormatNumber(PercCofins, 2)) & "|" & TrocaPontoVirgula(Format(ws_ValorCofins, "#0.00")))
                End If
            Else
                objLogFile.WriteLine("Q")
                objLogFile.WriteLine("Q05|99|0.00")
                ws_Cofins = 0
                objLogFile.WriteLine("S")
                objLogFile.WriteLine("S07|0.00|0.00")
            End If
        Next

        ' Most W02 totals come from Fatura's stored fields. The PIS and COFINS totals come from
        ' the amounts accumulated in the loop. Two fields are fixed at 0.00.
        objLogFile.WriteLine("W")
        Linha = "W02|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.BaseIcms, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.ValorIcms, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(0, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.BaseSubst, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.IcmSubst, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.TotalProdutos, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.Frete, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.Seguro, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.Desconto, "0.00")) & "|"
        Linha = Linha & "0.00" & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.ValorIpi, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(ws_TotPis, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(ws_TotCofins, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.Despesa, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Format(Fatura.TotalNota, "0.00")) & "|"
        Linha = Linha & TrocaPontoVirgula(Fatura.vTotTrib)

        objLogFile.WriteLine(Linha)
        ' A blank freight type is written as "X|0".
        If Trim(Fatura.TipoFrete) = "" Or IsDBNull(Fatura.TipoFrete) Then
            objLogFile.WriteLine("X|0")
        Else
            objLogFile.WriteLine("X|" & Trim(Fatura.TipoFrete))
        End If

        ' efetua consulta da Transportadora
        Transportadora = OTransportadora.ConsultarTransportadoraPorCódigo(Fatura.Transportadora)
        ' A transporter that cannot be found produces no X03 or X04 records. For RETIRA, the CNPJ
        ' is stripped in both records. For N/PORTADOR, PRÓPRIO or PROPRIO, X03 keeps the CNPJ as
        ' stored. For any other transporter, X04 uses RetornaNúmero and the city gets a trailing
        ' space.
        If Transportadora IsNot Nothing Then

            If UCase(Trim(Transportadora.Empresa)) = "RETIRA" Then
                objLogFile.WriteLine("X03|" & Trim(SubstituiAcentos(Transportadora.Empresa)) & "|" & EliminaPontoseBarras(Transportadora.CNPJ) & "|" & SubstituiAcentos(Transportadora.Endereço) & "|" & Transportadora.Estado & "|" & SubstituiAcentos(Transportadora.Cidade))
                objLogFile.WriteLine("X04|" & Mid(EliminaPontoseBarras(Transportadora.CNPJ), 1, 14))

            ElseIf UCase(Trim(Transportadora.Empresa)) = "N/PORTADOR" Or
                    UCase(Trim(Transportadora.Empresa)) = "PRÓPRIO" Or
                    UCase(Trim(Transportadora.Empresa)) = "PROPRIO" Then
                objLogFile.WriteLine("X03|" & Trim(SubstituiAcentos(Transportadora.Empresa)) & "|" & Transportadora.CNPJ & "|" & SubstituiAcentos(Transportadora.Endereço) & "|" & Transportadora.Estado & "|" & SubstituiAcentos(Transportadora.Cidade))
                objLogFile.WriteLine("X04|" & Mid(EliminaPontoseBarras(Transportadora.CNPJ), 1, 14))
            Else
                objLogFile.WriteLine("X03|" & Trim(SubstituiAcentos(Transportadora.Empresa)) & "|" & EliminaPontoseBarras(Transportadora.CNPJ) & "|" & SubstituiAcentos(Transportadora.Endereço) & "|" & Transportadora.Estado & "|" & SubstituiAcentos(Trim(Transportadora.Cidade) & " "))
                objLogFile.WriteLine("X04|" & Mid(RetornaNúmero(Trim(Transportadora.CNPJ)), 1, 14))
            End If
        End If
        ' Volumes are written only when Val of the quantity is positive. The gross weight text is
        ' passed through TrocaPontoVirgula before Val and is written with three decimals.
        ' Otherwise an X26 line with empty fields is written.
        If Val(Fatura.QteVolume) > 0 Then
            objLogFile.WriteLine("X26|" & Trim(Mid(Fatura.QteVolume, 1, 15)) & "|" & Trim(SubstituiAcentos(Fatura.EspécieVolume)) & "|" & Trim(SubstituiAcentos(Fatura.MarcaVolume)) & "|" & Trim(Fatura.NúmeroVolume) & "||" & TrocaPontoVirgula(Format(Val(TrocaPontoVirgula(Trim(Fatura.PesoBruto))), "0.000")))
        Else
            objLogFile.WriteLine("X26||||||")
        End If

        objLogFile.WriteLine("Y")
        ' Y02 repeats the note number and the total value. Each Y07 due date is converted from
        ' dd/mm/yyyy to yyyy-mm-dd, the same way as the issue date.
        If ListaRecebimento IsNot Nothing Then
            If ListaRecebimento.Count > 0 Then
                objLogFile.WriteLine("Y02|" & Número & "|" & TrocaPontoVirgula(FormatNumber(Fatura.TotalNota, 2)) & "||" & TrocaPontoVirgula(FormatNumber(Fatura.TotalNota, 2)))
                For Reg As Integer = 1 To ListaRecebimento.Count - 1
                    objLogFile.WriteLine("Y07|" & ListaRecebimento(Reg).NumeroTitulo & "|" & Mid(ListaRecebimento(Reg).Vencimento, 7, 4) & "-" & Mid(ListaRecebimento(Reg).Vencimento, 4, 2) & "-" & Mid(ListaRecebimento(Reg).Vencimento, 1, 2) & "|" & TrocaPontoVirgula(FormatNumber(ListaRecebimento(Reg).Valor, 2)))
                Next
            End If
        End If
        ' The note text is built in this order: the invoice's own Obs, the ICMS credit text, the
        ' IBPT text, the fixed message, and the own-operation ICMS text.
        ws_obs = Trim(Fatura.Obs)
        If ws_ValIcmsAprov > 0 Then
            ws_obs = ws_obs & " - Permite o Aproveitamento do Credito de ICMS, no valor de R$ " & ws_ValIcmsAprov & " Correspondente a Aliquota de " & FormatNumber(ws_PercRpa, 2)
        End If
        ' The IBPT percentage is the tax amount divided by the note total. For example, 15 on a
        ' total of 100 gives 15.00%.
        If Ws_TotalimpostoIBPT > 0 Then
            ws_obs = ws_obs & " - Val Aprox dos Tributos Conforme Lei Nº 12.741/2012 R$ " & Ws_TotalimpostoIBPT & "(" & FormatNumber((Ws_TotalimpostoIBPT / Fatura.TotalNota) * 100, 2) & "%) Fonte: IBPT - "
        End If
        If Trim(Fu_le_Meuini("NotaFiscal", "MensagemFixa", 300)) <> "" Then
            ws_obs = ws_obs & " - " & Trim(Fu_le_Meuini("NotaFiscal", "MensagemFixa", 300))
        End If
        ' Own-operation ICMS is the accumulated base times Estados.Icms divided by 100. For
        ' example, a base of 1000 at 18 gives 180.00.
        If ws_IcmsOPPropria > 0 Then
            ws_obs = ws_obs & " - Base de Icms R$ " & FormatNumber(ws_IcmsOPPropria, 2) & " ICMS Operação Propria R$ " & FormatNumber(((ws_IcmsOPPropria * Estados.Icms) / 100), 2)

        End If
        ' "Pedido: " and the order number are joined directly to the note text, and ws_obs begins
        ' with " - " only when the invoice Obs is blank.
        objLogFile.WriteLine("Z||" & "Pedido: " & Fatura.Pedido & ws_obs)

' This label is reached at the normal end and from a missing product. In the second case the file
' is flushed and closed while incomplete.
NFE_ERRO:
        objLogFile.Flush()
        objLogFile.Close()
    End Sub

End Class
