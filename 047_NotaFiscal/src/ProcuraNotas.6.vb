' Builds a GNRE guide for one invoice, submits it through a file-driven external component, files
' the resulting PDF and stores the returned receipt on the invoice row. Processar_GNRE loads the
' invoice, client, client address and destination state. It then writes an INI-style text whose
' [Emitente], [Complemento], [Referencia], [Destinatario] and [CamposExtras] sections vary by
' destination state, receita and the issuing company's name. After saving that text under
' PathLogs, it sends two commands through PathEntNfe and waits for each reply at PathSaiNfe: one
' to generate the guide, one to print it as PDF. It shares state with the rest of the form through
' fields such as fatura, ws_nota, ws_linha, ws_ok, Xmotivo, Recibo and ListaProcesso; ws_nota is
' read but never set here, so the caller must fill it first.
Imports System.Data.OleDb
Imports BllNFe
Imports ValvoDor.NFe
Imports GerarPdfNFe
Imports BarcodeLib
Imports System.IO
Imports System.Web.Services.Protocols
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml

Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Processes one invoice number end to end. Skipped invoices and component errors are appended
    ''' to ListaProcesso, progress goes to the Obs text box, and lookup failures and file errors pop
    ''' a message box. Each of these cases returns early, and none of them throws to the caller.
    ''' </summary>
    Private Sub Processar_GNRE(ByVal nota As String)
        Me.Cursor = Cursors.WaitCursor

        fatura = OFatura.ConsultarFaturaPorNúmero(nota)
        If fatura Is Nothing Then
            MsgBox("Fatura não localizada.", vbCritical)
            Exit Sub
        End If

        Cliente = Ocliente.ConsultarClientePorCódigo(fatura.Cliente)

        If Cliente Is Nothing Then
            MsgBox("Cliente não localizado.", vbCritical)
            Exit Sub
        End If

        ' The EnderecoEntrega setting picks which stored address of the client becomes the
        ' destinatário address. Only "S", compared after trimming and upper-casing, selects the
        ' "ENTREGA" address; any other value falls back to "Comercial".
        If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper = "S" Then
            Endereço = OEnredereço.ConsultarEndereçoPorCódigo(fatura.Cliente, "ENTREGA")
        Else
            Endereço = OEnredereço.ConsultarEndereçoPorCódigo(fatura.Cliente, "Comercial")
        End If

        If Endereço Is Nothing Then
            MsgBox("Endereço do cliente não localizado.", vbCritical)
            Exit Sub
        End If

        Estado = OEstados.ConsultarEstadoPorsigla(fatura.Estado)

        If Estado Is Nothing Then
            MsgBox("Estado " & fatura.Estado & ", não encontrado.", vbCritical)
            Exit Sub
        End If

        ' Unless GerarGNRETodos is "S", a destination state whose IEST field is non-empty is
        ' logged as not collecting GNRE and skipped. With the setting on "S", every state goes on
        ' to the amount check.
        If Fu_le_Meuini("notafiscal", "GerarGNRETodos", "3").Trim.ToUpper() <> "S" Then
            If Estado.IEST <> "" Then
                ListaProcesso = ListaProcesso & "NFe: " & nota & " - Estado " & fatura.Estado & ", não recolhe GNRE" & vbNewLine
                Exit Sub
            End If
        End If

        ' A guide is only built when the three tax amounts add up to something other than zero. A
        ' zero total is logged in ListaProcesso instead of raising an error.
        If fatura.vICMSUFDest + fatura.vFCPUFDest + fatura.IcmSubst = 0 Then
            ListaProcesso = ListaProcesso & "NFe: " & nota & " - Nota fiscal não possui valores para recolhimento." & vbNewLine
            Exit Sub
        End If

        ' Receita and ws_imposto are first set here. Receita steers the DocOrigem and
        ' DetalhamentoReceita choices below, while the amount written to the file is recomputed in
        ' the [Referencia] block. Example: vICMSUFDest=10, vFCPUFDest=2, IcmSubst=5 gives 15 here
        ' and receita 100102; the [Referencia] block then sets ws_imposto to 2+10=12.
        ws_imposto = (fatura.vICMSUFDest + fatura.IcmSubst)
        If fatura.vFCPUFDest > 0 Or fatura.vICMSUFDest > 0 Then
            Receita = "100102"
        Else
            If fatura.IcmSubst > 0 Then
                Receita = "100099"
            End If
        End If

        ' For CE, Receita is overwritten after the usual choice. It therefore matches none of the
        ' 100099/100102 tests in the blocks that follow, and the receita actually written for CE
        ' comes from the separate CE branch in [Referencia].
        If fatura.Estado.Trim.ToUpper = "CE" Then
            Receita = "100048"
        End If

        ws_linha = "[Emitente]" & vbNewLine
        ws_linha = ws_linha & "Tipo =1 " & vbNewLine
        ws_linha = ws_linha & "id=" & EliminaPontoseBarras(Empresas.cgc) & vbNewLine
        ws_linha = ws_linha & "RazaoSocial=" & Empresas.RazaoSocial & vbNewLine
        ws_linha = ws_linha & "Endereco=" & Empresas.Endereço & " " & Empresas.Numero & vbNewLine
        ' Mid(…, 3, 5) drops the first two characters of the IBGE code and keeps the next five.
        ' For example, "1234567" becomes "34567".
        ws_linha = ws_linha & "Cidade=" & Mid(Empresas.Ibge, 3, 5) & vbNewLine
        ws_linha = ws_linha & "UF=" & Empresas.Estado.Trim & vbNewLine
        ws_linha = ws_linha & "Municipio=" & Empresas.Cidade & vbNewLine
        ws_linha = ws_linha & "Cep=" & Empresas.Cep & vbNewLine
        ' Only the first 11 characters of the phone number are kept, after EliminaPontoseBarras
        ' has processed it.
        ws_linha = ws_linha & "Telefone=" & Mid(EliminaPontoseBarras(Empresas.Fone), 1, 11) & vbNewLine
        ws_linha = ws_linha & vbNewLine
        ws_linha = ws_linha & "[Complemento]" & vbNewLine
        ws_linha = ws_linha & "IdentificadorGuia=" & ws_nota & vbNewLine

        ' When the company name contains this word, ws_nota is cut to characters 2 through 8, e.g.
        ' "012345678" becomes "1234567". IdentificadorGuia above was already written with the full
        ' value. Because ws_nota is a field, the shortened value is also what names the .ini file
        ' and appears in later messages.
        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
            ws_nota = Mid(ws_nota, 2, 7)
        End If

        ' Chooses tipoDocOrigem and the DocOrigem value per destination state. DocOrigem is either
        ' ws_nota or the invoice access key (fatura.Chave), depending on the state, the receita
        ' and sometimes the company name. A state with no Case here, such as SP, gets neither
        ' line.
        Select Case fatura.Estado
            Case "AC"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "AL"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                End If
                If Receita = "100102" Then
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                End If
            Case "AM"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                End If
                If Receita = "100102" Then
                    If Empresas.RazaoSocial.ToUpper.Contains("FORMOSA") Then
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    Else
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                    End If
                End If
            Case "AP"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "BA"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                End If
                If Receita = "100102" Then
                    ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                End If
            Case "CE"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "DF"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "ES"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "GO"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "MA"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "MG"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "MS"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                Else
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                End If
            Case "MT"
                If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ' ws_nota may already have been shortened above for the same company-name
                    ' match, so this Mid cuts it again. For example, "1234567" gives
                    ' "DocOrigem=0234567".
                    ws_linha = ws_linha & "DocOrigem=0" & Mid(ws_nota, 2, 7) & vbNewLine
                Else
                    ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                End If
            Case "PA"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "PB"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "PE"
                If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                    If Receita = "100102" Then
                        ws_linha = ws_linha & "tipoDocOrigem=24" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    Else
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    End If
                Else
                    If Receita = "100102" Then
                        ws_linha = ws_linha & "tipoDocOrigem=24" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    Else
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    End If
                End If
            Case "PI"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "PR"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "RJ"
                ws_linha = ws_linha & "tipoDocOrigem=24" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
            Case "RN"
                ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
            Case "RO"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "RR"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "RS"
                If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                    If Receita = "100102" Then
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    Else
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    End If
                Else
                    If Receita = "100102" Then
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    Else
                        ws_linha = ws_linha & "tipoDocOrigem=22" & vbNewLine
                        ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                    End If
                End If
            Case "SC"
                If Receita = "100102" Then
                    ws_linha = ws_linha & "tipoDocOrigem=24" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & fatura.Chave & vbNewLine
                Else
                    ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                    ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
                End If
            Case "SE"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
            Case "TO"
                ws_linha = ws_linha & "tipoDocOrigem=10" & vbNewLine
                ws_linha = ws_linha & "DocOrigem=" & ws_nota & vbNewLine
        End Select

        ' DetalhamentoReceita is written only for AC, MA, MT and TO. AC and TO write it only for
        ' receita 100099. MA writes 000017 either way. MT writes 000017 for 100099 and 000055 for
        ' any other value.
        Select Case fatura.Estado
            Case "AC"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "DetalhamentoReceita=000017" & vbNewLine
                End If
            Case "MA"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "DetalhamentoReceita=000017" & vbNewLine
                Else
                    ws_linha = ws_linha & "DetalhamentoReceita=000017" & vbNewLine
                End If
            Case "MT"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "DetalhamentoReceita=000017" & vbNewLine
                Else
                    ws_linha = ws_linha & "DetalhamentoReceita=000055" & vbNewLine
                End If
            Case "TO"
                If Receita = "100099" Then
                    ws_linha = ws_linha & "DetalhamentoReceita=000005" & vbNewLine
                End If
        End Select
        ' Every state except RJ gets a produto line. With the GNRE/Produto setting empty,
        ' "produto=15" is written; otherwise the setting is written verbatim as the whole line, so
        ' it must hold the complete "key=value" text.
        Select Case fatura.Estado
            Case "RJ"
            Case Else
                If Fu_le_Meuini("GNRE", "Produto", 200).Trim = "" Then
                    ws_linha = ws_linha & "produto=15" & vbNewLine
                Else
                    ws_linha = ws_linha & Fu_le_Meuini("GNRE", "Produto", 200).Trim & vbNewLine
                End If
        End Select


        ws_linha = ws_linha & vbNewLine
        ws_linha = ws_linha & "[Referencia]" & vbNewLine
        ' Recomputes both the receita line and ws_imposto, which becomes ValorPrincipal. When FCP
        ' or ICMS for the destination state is positive, the guide carries their sum and ignores
        ' IcmSubst. Only when both are zero does IcmSubst alone become the amount. For CE with the
        ' company-name match, the receita is always 100099 with IcmSubst as the amount.
        If fatura.Estado.Trim.ToUpper = "CE" Then
            If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                ws_linha = ws_linha & "receita=100099" & vbNewLine
                ws_imposto = fatura.IcmSubst
            Else
                If fatura.vFCPUFDest > 0 Or fatura.vICMSUFDest > 0 Then
                    ws_linha = ws_linha & "receita=100102" & vbNewLine
                    ws_imposto = (fatura.vFCPUFDest + fatura.vICMSUFDest)
                Else
                    If fatura.IcmSubst > 0 Then
                        ws_linha = ws_linha & "receita=100099" & vbNewLine
                        ws_imposto = fatura.IcmSubst
                    End If
                End If
            End If
        Else
            If fatura.vFCPUFDest > 0 Or fatura.vICMSUFDest > 0 Then
                ws_linha = ws_linha & "receita=100102" & vbNewLine
                ws_imposto = (fatura.vFCPUFDest + fatura.vICMSUFDest)
            Else
                If fatura.IcmSubst > 0 Then
                    ws_linha = ws_linha & "receita=100099" & vbNewLine
                    ws_imposto = fatura.IcmSubst
                End If
            End If
        End If


        ws_linha = ws_linha & "ufFavorecida=" & fatura.Estado & vbNewLine
        ' The GNRE/Pagamento setting supplies the due date, the payment date and the reference
        ' period. CDate must be able to parse it, or the conversion throws. Month is padded by
        ' Format(…, "00"), so month 3 becomes "03" and the period reads year/03.
        ws_linha = ws_linha & "dataVencimento=" & Fu_le_Meuini("gnre", "Pagamento", 12) & vbNewLine
        ws_linha = ws_linha & "dataPagamento=" & Fu_le_Meuini("gnre", "Pagamento", 12) & vbNewLine
        ws_linha = ws_linha & "referenciaAno=" & Year(CDate(Fu_le_Meuini("gnre", "Pagamento", 12))) & vbNewLine
        ws_linha = ws_linha & "referenciaMes=" & Format(Month(CDate(Fu_le_Meuini("gnre", "Pagamento", 12))), "00") & vbNewLine
        ws_linha = ws_linha & "referenciaPeriodo=" & Year(CDate(Fu_le_Meuini("gnre", "Pagamento", 12))) & "/" & Format(Month(CDate(Fu_le_Meuini("gnre", "Pagamento", 12))), "00") & vbNewLine
        ws_linha = ws_linha & "ValorPrincipal=" & ws_imposto & vbNewLine
        ws_linha = ws_linha & vbNewLine
        ws_linha = ws_linha & "[Destinatario]" & vbNewLine

        If Cliente.Pessoa = "J" Then
            ws_linha = ws_linha & "tipo=1" & vbNewLine
        Else
            ws_linha = ws_linha & "tipo=2" & vbNewLine
        End If
        ' EliminaPontoseBarras is applied to both the state registration and the CPF/CNPJ before
        ' they are written. tipo is 1 only when Pessoa is "J".
        ws_linha = ws_linha & "ie=" & EliminaPontoseBarras(Cliente.Rg_inscr) & vbNewLine
        ws_linha = ws_linha & "id=" & EliminaPontoseBarras(Cliente.CgcCpf) & vbNewLine
        ws_linha = ws_linha & "RazaoSocial=" & Cliente.RazaoSocial & vbNewLine
        ws_linha = ws_linha & "Endereco=" & Endereço.Rua & vbNewLine
        ws_linha = ws_linha & "Cidade=" & Mid(Endereço.CodMunicípio, 3, 5) & vbNewLine
        ws_linha = ws_linha & vbNewLine

        ' The listed states get their extra fields built by hand, with fixed codes for most of
        ' them. Any other state, and BA and RJ inside the list, takes the field code from
        ' GNRE_Verificar_Regras(fatura.Estado), with the access key as the value. Inside the list,
        ' PA writes no extra section at all, MG writes only the header, and PE adds a field only
        ' for the company-name match.
        Select Case fatura.Estado
            Case "AC", "AM", "AP", "BA", "CE", "GO", "MG", "MS", "MT", "PA", "PB", "PE", "PR", "RJ", "TO", "RN"
                Select Case fatura.Estado
                    Case "AC"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=76" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "[Chave de Acesso da NFe]" & vbNewLine
                        ws_linha = ws_linha & "codigo=120" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "AM"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=96" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "AP"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=47" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "BA"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=" & GNRE_Verificar_Regras(fatura.Estado) & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "CE"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=48" & vbNewLine
                        ws_linha = ws_linha & "tipo=N" & vbNewLine
                        ws_linha = ws_linha & "valor=1"
                    Case "GO"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=102" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "MG"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                    Case "MS"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=88" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "MT"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "[Chave de Acesso da NFe]" & vbNewLine
                            ws_linha = ws_linha & "codigo=108" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        Else
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=108" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        End If
                    Case "PA"
                    Case "PB"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=99" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        Else
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=99" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        End If
                    Case "PE"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=92" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        End If
                    Case "PR"
                        ws_linha = ws_linha & vbNewLine
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=107" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=84" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        End If
                    Case "RJ"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=117" & vbNewLine
                        ' fatura.Emissão is read as fixed-position text in day/month/year order
                        ' and rearranged. Characters 7–10, 4–5 and 1–2 give "yyyy-mm-dd" from
                        ' "dd/mm/yyyy".
                        ws_linha = ws_linha & "valor=" & Mid(fatura.Emissão, 7, 4) & "-" & Mid(fatura.Emissão, 4, 2) & "-" & Mid(fatura.Emissão, 1, 2) & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=126" & vbNewLine
                        ws_linha = ws_linha & "tipo=N" & vbNewLine
                        ' The FCP amount goes out with VB's default number-to-text conversion,
                        ' which follows the current culture's decimal separator.
                        ws_linha = ws_linha & "valor=" & fatura.vFCPUFDest & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=" & GNRE_Verificar_Regras(fatura.Estado) & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                    Case "TO"
                        If Empresas.RazaoSocial.ToUpper.Contains("ABASTECE") Then
                            ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                            ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                            ws_linha = ws_linha & "codigo=80" & vbNewLine
                            ws_linha = ws_linha & "tipo=T" & vbNewLine
                            ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                        Else
                            If Empresas.RazaoSocial.ToUpper.Contains("FORMOSA") Then
                                ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                                ws_linha = ws_linha & "[Campoextra]" & vbNewLine
                                ws_linha = ws_linha & "codigo=80" & vbNewLine
                                ws_linha = ws_linha & "tipo=T" & vbNewLine
                                ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                            Else
                                ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                                ws_linha = ws_linha & vbNewLine
                                ws_linha = ws_linha & "[OBSERVAcao]" & vbNewLine
                                ws_linha = ws_linha & "codigo=72" & vbNewLine
                                ws_linha = ws_linha & "tipo=T" & vbNewLine
                                ws_linha = ws_linha & "valor= " & vbNewLine
                                ws_linha = ws_linha & vbNewLine
                                ws_linha = ws_linha & "[Chave de Acesso da NFe]" & vbNewLine
                                ws_linha = ws_linha & "codigo=80" & vbNewLine
                                ws_linha = ws_linha & "tipo=T" & vbNewLine
                                ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                            End If
                        End If
                    Case "RN"
                        ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                        ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                        ws_linha = ws_linha & "codigo=97" & vbNewLine
                        ws_linha = ws_linha & "tipo=T" & vbNewLine
                        ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
                End Select
            Case Else
                ws_linha = ws_linha & "[CamposExtras]" & vbNewLine
                ws_linha = ws_linha & "[CampoExtra]" & vbNewLine
                ws_linha = ws_linha & "codigo=" & GNRE_Verificar_Regras(fatura.Estado) & vbNewLine
                ws_linha = ws_linha & "tipo=T" & vbNewLine
                ws_linha = ws_linha & "valor=" & fatura.Chave & vbNewLine
        End Select
        ' A failure to write the .ini file shows a message and stops processing of this invoice,
        ' so the component is never pointed at a missing or stale file.
        Try
            ' WriteAllLines with a one-element array writes the whole accumulated text followed by
            ' a line break. The file name uses ws_nota as it stands at this point.
            File.WriteAllLines(PathLogs & "\" & ws_nota & "-GNRE.ini", {ws_linha})
        Catch ex As Exception
            MsgBox("Erro Gerando Arquivo Txt. " & Err.Description)
            Exit Sub
        Finally
            ' The Finally block resets ws_erro on every path, including the Exit Sub in the Catch.
            ws_erro = 0
        End Try

        ws_função = "GNRE"
        Obs.Text = Obs.Text & "- Gerando GNRE NFe " & ws_nota & vbNewLine
        ' ws_ok is cleared before each exchange, and nothing in this method sets it back to True.
        ' Success is therefore decided entirely by what LerLog.log reads from the reply.
        ws_ok = False
        ws_erro = 0
        ' The handshake works like this: clear the reply file, write the command into the
        ' component's input file, then poll until the reply file reappears. The loop holds the
        ' form thread, so the UI stays frozen until the component answers; every 30 seconds the
        ' user is asked whether to keep waiting.
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("GNRE.GerarGuia(" & PathLogs & "\" & ws_nota & "-GNRE.ini)", PathEntNfe)
        Dim espera As Integer = 0
        ' Dir returns "" while the reply file is missing, so each pass waits one second. espera
        ' counts those seconds: at 30, 60, 90 and so on the user is asked whether to keep waiting,
        ' and answering No restores the cursor and abandons the invoice.
        While Dir(PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End While
        ' The reply is read one second after it first appears. LerLog.log reads it for this
        ' invoice, and its outcome is then checked through ws_ok and Xmotivo.
        Threading.Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = False Then
            Me.Cursor = Cursors.Default
            Obs.Text = Obs.Text & "- Erro gerando GNRE NFe " & ws_nota & vbNewLine
            Obs.Text = Obs.Text & Xmotivo & vbNewLine
            ListaProcesso = ListaProcesso & "NFe: " & nota & " - Erro ao gerar GNRE: " & Xmotivo & vbNewLine
            Exit Sub
        End If

        LimparLog.logEvento(PathSaiNfe)
        ' The print command names an XML file built from Recibo. Recibo is not assigned in this
        ' method, so it carries whatever the shared field holds after the first reply has been
        ' read.
        MeuLog.log("GNRE.ImprimirGnrePdf(" & PathLogs & "\" & Recibo & "-pro-rec-soap.xml)", PathEntNfe)
        espera = 0
        While Dir(PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End While
        Threading.Thread.Sleep(1000)
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = False Then
            Me.Cursor = Cursors.Default
            Obs.Text = Obs.Text & Xmotivo & vbNewLine
            ListaProcesso = ListaProcesso & "NFe: " & nota & " - Erro ao gerar GNRE. " & Xmotivo & vbNewLine
            Exit Sub
        End If

        Me.Cursor = Cursors.Default
        ' With the visualizar setting at "S", the PDF is opened with the default associated
        ' program. The file is then moved, whether or not it was shown.
        If Fu_le_Meuini("GNRE", "visualizar", 3).Trim.ToUpper = "S" Then
            ' Val(nota) drops leading zeros, e.g. "000123" becomes 123. Here the viewer looks for
            ' a name made of that number alone.
            If File.Exists(PathPDF & "\" & Val(nota) & "-guia.pdf") Then
                System.Diagnostics.Process.Start(PathPDF & "\" & Val(nota) & "-guia.pdf")
            End If
        End If
        If IO.File.Exists(PathPDF & "\" & Val(nota) & "-guia.pdf") Then
            Try
                ' The target subfolder is the payment-date setting with the slashes removed, e.g.
                ' "dd/mm/yyyy" becomes "ddmmyyyy". An existing guide there is deleted first,
                ' because a two-argument File.Move fails when the destination exists. A missing
                ' subfolder also makes the move fail, which ends in the message below.
                If File.Exists(PathPDF & "\" & Fu_le_Meuini("gnre", "pagamento", 12).Replace("/", "") & "\" & Val(nota) & "-guia.pdf") Then
                    File.Delete(PathPDF & "\" & Fu_le_Meuini("gnre", "pagamento", 12).Replace("/", "") & "\" & Val(nota) & "-guia.pdf")
                End If
                File.Move(PathPDF & "\" & Val(nota) & "-guia.pdf", PathPDF & "\" & Fu_le_Meuini("gnre", "pagamento", 12).Replace("/", "") & "\" & Val(nota) & "-guia.pdf")
            Catch ex As Exception
                MsgBox("Erro durante envio da guia para a pasta.", vbCritical)
            End Try
        End If

        ' OleDb binds "?" markers by position, not by name. The parameter names below are ignored,
        ' and the AddWithValue calls must stay in the same order as the markers. NFC-e rows are
        ' left untouched.
        MySql = "update fatura set gnre = ?  where número = ? and natureza <> 'NFC-e' "
        ' The connection is opened only when it is closed, and it is left open afterwards for
        ' other code on the form.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@gnre", CStr(Recibo))
            cmd.Parameters.AddWithValue("@numero", CStr(fatura.Número))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro atualizando recibo do GNRE." & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
