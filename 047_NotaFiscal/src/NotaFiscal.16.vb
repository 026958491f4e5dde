' Builds the INI-style NF-e text (model 55 or 65) for one stored invoice and hands it to
' LogSefaz.log as NFE\<number>.txt under App_Path(). ExportaSimplesINI loads the invoice,
' customer, address, nature of operation, financial titles, items and referenced keys through the
' BLL classes, and stops with a message box when a required record is missing. It then derives
' header flags (IdDest, IndFinal, IndIEDest, GerarPartilha) that the item, total and message
' sections read later. Text accumulates in ws_linha in a fixed section order, and nearly every
' branch is switched by a Fu_le_Meuini value or a form control. The method also reads and changes
' state shared with the rest of the form, such as Obs, ObsCest, NumPedido.Text and
' Quantidade.Text.
Imports System.Drawing.Printing
Imports System.Security.Cryptography.X509Certificates
Imports BllNFe
Imports Reports
Imports GerarPdfNFe
Imports System.IO.Ports
Imports System.Net.Mail
Imports GerarBoleto
Imports System.Threading
Imports ValvoDor

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NúmeroDaNota is the stored note number, and it is the key for the invoice header, its items
    ''' and its referenced documents. The function sets no return value: its results are the text
    ''' handed to LogSefaz.log and the changes it makes to form state. Exits taken before the
    ''' [infNFe] line leave ws_linha holding whatever it held before the call.
    ''' </summary>
    Function ExportaSimplesINI(ByVal NúmeroDaNota As String)

        ' ObsCest is cleared on entry so that a partilha message from an earlier call is not
        ' appended at the Obs step near the end. It is rebuilt after that step from this invoice's
        ' totals.
        ObsCest = ""

        Me.Cursor = Cursors.WaitCursor

        Dim ClienteX As New Global.NotaFiscal.BLL.Fatura
        Dim ClienteModelX As New Global.NotaFiscal.Model.Fatura

        ' The invoice header feeds the whole method: its Cliente, Natureza, Pedido, Número, totals
        ' and tax fields are read throughout. A Nothing result stops the export before any text is
        ' built.
        ClienteModelX = ClienteX.ConsultarFaturaPorNúmero(NúmeroDaNota)

        If ClienteModelX Is Nothing Then
            MsgBox("Nota Fiscal Não Localizada.", MsgBoxStyle.Critical, )
            Exit Function
        End If

        ' A zero customer code is rejected only when the model combo reads exactly "55 - NF-e".
        ' With any other model text the method continues, and the customer lookup below must still
        ' return a record.
        If ClienteModelX.Cliente = 0 And ComboModelo.Text = "55 - NF-e" Then
            MsgBox("Cliente Inválido, Verificar Código = " & ClienteModelX.Cliente, MsgBoxStyle.Critical, )
            Exit Function
        End If

        Dim RegrasX As New Global.NotaFiscal.BLL.Regras
        Dim RegrasModelX As New Global.NotaFiscal.Model.Regras

        Dim ClienteY As New Global.NotaFiscal.BLL.Clientes
        Dim ClienteModelY As New Global.NotaFiscal.Model.Clientes

        ' The customer record supplies Pessoa and Rg_inscr for the IndFinal and IndIEDest rules,
        ' CodigoCliente for the address and phone lookups, and ObsNota for the additional data.
        ClienteModelY = ClienteY.ConsultarClientePorCódigo(ClienteModelX.Cliente)

        If ClienteModelY Is Nothing Then
            MsgBox("Erro Durante Leitura do Cliente: " & ClienteModelX.Cliente, MsgBoxStyle.OkOnly, )
            Exit Function
        End If

        Dim TelefonesX As New Global.NotaFiscal.Model.Endereços
        Dim TelefonesY As New Global.NotaFiscal.BLL.Endereços

        ' When EnderecoEntrega is "S", the delivery address record replaces the regular one.
        ' TelefonesX.Estado then decides IdDest, the fuel UFCons value and the partilha tests, and
        ' the separate [entrega] section further down is suppressed.
        If UCase(Trim(Fu_le_Meuini("notafiscal", "EnderecoEntrega", 3))) = "S" Then
            TelefonesX = TelefonesY.ConsultarEndereçoPorCódigo(ClienteModelY.CodigoCliente, "ENTREGA")
        Else
            TelefonesX = TelefonesY.ConsultarEndereçoPorCódigo(ClienteModelY.CodigoCliente, "")
        End If

        If TelefonesX Is Nothing Then
            MsgBox("Erro Durante Leitura do Endereço do Cliente: " & ClienteModelX.Cliente, MsgBoxStyle.OkOnly, )
            Exit Function
        End If

        ' A missing IBGE municipality code is looked up by city and state name and written onto
        ' the in-memory address record. Only Nothing triggers the lookup; an empty string is kept.
        ' For foreign recipients this same field is emitted later as cPais.
        If TelefonesX.CodMunicípio Is Nothing Then
            Dim Telefone3B As New Global.NotaFiscal.BLL.IBGE
            Dim TelefoneB As New Global.NotaFiscal.Model.IBGE
            TelefoneB = Telefone3B.ConsultarIbgePorNomeMunic(TelefonesX.Cidade, TelefonesX.Estado)
            If TelefoneB Is Nothing Then
                MsgBox("Código Ibge Não Encontrado para: " & TelefonesX.Cidade, MsgBoxStyle.Critical, )
                Exit Function
            Else
                TelefonesX.CodMunicípio = TelefoneB.Munic
            End If
        End If

        ' When ImprimirCelular is "S", a phone described as "Celular" is preferred, and the first
        ' phone found is used if there is none. The result only feeds the recipient's fone key,
        ' through ContatoX.
        If Fu_le_Meuini("NotaFiscal", "ImprimirCelular", 3).Trim.ToUpper = "S" Then
            Telefone = OTelefone.ConsultarTelefonePordescrição(ClienteModelY.CodigoCliente, "Celular")
            If Telefone Is Nothing Then
                'pegamos o primeiro telefone disponivel
                Telefone = OTelefone.ConsultarTelefonePorCódigo(ClienteModelY.CodigoCliente)
            End If
        Else
            Telefone = OTelefone.ConsultarTelefonePorCódigo(ClienteModelY.CodigoCliente)
        End If

        ' Estado is the record of the recipient address's state. It supplies IEST, Icms,
        ' AliqInterna and FCP for the issuer and ICMS sections below.
        Estado = OEstados.ConsultarEstadoPorsigla(TelefonesX.Estado)

        ' When the note is being recreated, the nature of operation comes from the code stored on
        ' the invoice. Otherwise it comes from the description chosen in ComboNatureza, so the
        ' combo text must match a stored description exactly.
        If Recriar = True Then
            Natureza = ONatureza.ConsultarNaturezaPorCódigo(ClienteModelX.Natureza)
        Else
            Natureza = ONatureza.ConsultarNaturezaPorDescrição(ComboNatureza.Text)
        End If

        ws_opção = ""

        If Natureza Is Nothing Then
            MsgBox("Erro Durante Leitura da Natureza da Operação " & ClienteModelX.Natureza, MsgBoxStyle.OkOnly, )
            Exit Function
        End If

        Dim TransportadoraX As New Global.NotaFiscal.Model.Transporte
        Dim TransportadoraY As New Global.NotaFiscal.BLL.Transporte

        Dim TransportadoraModelX As Global.NotaFiscal.Model.Transporte

        TransportadoraModelX = OTransporte.ConsultarTransportePorCódigo(ClienteModelX.Transportadora)

        Dim FinanceiroX As New Global.NotaFiscal.Model.Recebimento
        Dim FinanceiroY As New Global.NotaFiscal.BLL.Recebimento
        Dim FinanceiroModelX As New List(Of Global.NotaFiscal.Model.Recebimento)

        ' Financial titles are fetched by customer plus either the order number (NumOrigemPedido =
        ' "S") or the invoice number. This list drives indPag, the [Duplicata]/[Fatura] sections
        ' and the payment text in Obs.
        If Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper = "S" Then
            FinanceiroModelX = FinanceiroY.ConsultarTítuloPorNúmeroOrigem(ClienteModelX.Cliente, ClienteModelX.Pedido)
        Else
            FinanceiroModelX = FinanceiroY.ConsultarTítuloPorNúmeroOrigem(ClienteModelX.Cliente, ClienteModelX.Número)
        End If

        'esta linha foi colocada para pegar numero de duplicata do pedido interno, pois é diferente do nro da nota
        If FinanceiroModelX Is Nothing Then
            ' This fallback runs only when the first lookup returned Nothing,
            ' GerarFinanceiroPedidoInterno is "S" and the order text on the form is shorter than 4
            ' characters.
            If Fu_le_Meuini("NotaFiscal", "GerarFinanceiroPedidoInterno", 3).Trim.ToUpper = "S" Then
                If NumPedido.Text.Length < 4 Then
                    FinanceiroModelX = FinanceiroY.ConsultarTítuloPorNúmeroOrigem(ClienteModelX.Cliente, NumPedido.Text.Trim)
                End If
            End If
        End If

        Dim ItensNotaX As New Global.NotaFiscal.Model.ItensNota
        Dim ItensNotaY As New Global.NotaFiscal.BLL.ItensNota
        Dim ItensNotaModelX As New List(Of Global.NotaFiscal.Model.ItensNota)

        ' This first read of the items is only a presence check. The list is read again just
        ' before the item loop, and that second read is the one the sections are built from.
        ItensNotaModelX = ItensNotaY.ConsultarItensNota(NúmeroDaNota)

        If ItensNotaModelX Is Nothing Then
            MsgBox("Erro Durante Leitura dos Itens da Nota.", MsgBoxStyle.OkOnly, )
            Exit Function
        End If

        Dim ProdutoModelX As New Global.NotaFiscal.Model.Produtos
        Dim ProdutoY As New Global.NotaFiscal.BLL.Produtos

        Dim ClassificaçãoFiscalModelX As New Global.NotaFiscal.Model.Syneza
        Dim ClassificaçãoFiscalY As New Global.NotaFiscal.BLL.Syneza

        Dim CodigoClienteX As New Global.NotaFiscal.Model.CódigoOriginalCliente
        Dim CodigoClienteY As New Global.NotaFiscal.BLL.CódigoOriginalCliente

        Dim AutorizarX As New Global.NotaFiscal.BLL.FaturaRef
        Dim AutorizarModelX As New List(Of Global.NotaFiscal.Model.FaturaRef)

        ' These are the referenced documents for this note. Each one with a key of at least 8
        ' characters becomes an [NFRefnnn] section.
        AutorizarModelX = AutorizarX.ConsultarFatuPorNúmero(NúmeroDaNota)

        Dim FinalidadeX As Integer

        ' Only the first character of the purpose combo is taken, and it is converted implicitly
        ' to Integer. A combo text that does not start with a digit raises a conversion exception
        ' here.
        FinalidadeX = Mid(comboFinalidade.Text, 1, 1)

        Dim serieX As Integer

        ' The series comes from SerieNfe and defaults to 1 when blank. A non-numeric value cannot
        ' be assigned to the Integer and raises an exception.
        If Fu_le_Meuini("notafiscal", "SerieNfe", 10).Trim <> "" Then
            serieX = Fu_le_Meuini("notafiscal", "SerieNfe", 10).Trim
        Else
            serieX = 1
        End If

        IndPres = Trim(Fu_le_Meuini("notafiscal", "IndPres", 3))

        ' A blank IndPres setting defaults to "1". IndIntermed is assigned only for the presence
        ' codes 2, 3, 4 and 9, defaulting to "0"; for any other code it keeps its earlier value.
        ' The emitted indIntermed key below depends on ComboIntermediário, not on IndIntermed.
        If Trim(IndPres) = "" Then IndPres = "1"

        If IndPres = "2" Or IndPres = "3" Or IndPres = "4" Or IndPres = "9" Then

            If Fu_le_Meuini("notafiscal", "intermediador", 3).Trim <> "" Then
                IndIntermed = Fu_le_Meuini("notafiscal", "intermediador", 3).Trim
            Else
                IndIntermed = "0"
            End If
        End If

        Dim ws_Ieb As Boolean

        ' The condition is a constant True, so this block always runs. It only scopes the locals
        ' declared inside it.
        If True Then

            Dim ws_InscrEstadual As String

            ' IEST for the issuer is taken from the record of the recipient address's state, so it
            ' changes with the customer's state.
            ws_InscrEstadual = Estado.IEST.Trim

            ws_Ieb = UCase(Trim(Fu_le_Meuini("notafiscal", "Homologacao", 3))) = "S"

            ' IdDest is "1" when the recipient state equals the issuer state on the form and "2"
            ' otherwise. For example, SP to SP gives "1" and SP to MG gives "2".
            If Trim(TelefonesX.Estado) = Trim(EmitenteEstado.Text) Then
                IdDest = "1"
            Else
                IdDest = "2"
            End If

            ' A nature description containing IMPORTAÇÃO or EXPORTAÇÃO forces "3" whatever the
            ' states are. Every IdDest = "3" branch below (idEstrangeiro, fixed foreign address,
            ' CST 41/CSOSN 300, uTrib KG, [Exporta]) depends on this text match.
            If Natureza.Descrição.ToUpper.Contains("IMPORTAÇÃO") Or Natureza.Descrição.ToUpper.Contains("EXPORTAÇÃO") Then
                IdDest = "3"
            End If

            ' A person customer (Pessoa "F") is always a final consumer. A company is one only
            ' when CheckConsumidorFinal is ticked. Model 65 overrides both cases to "1" just
            ' below.
            If ClienteModelY.Pessoa = "F" Then
                IndFinal = "1"
            Else

                If CheckConsumidorFinal.Checked = True Then
                    IndFinal = "1"
                Else
                    IndFinal = "0"
                End If
            End If

            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                IndFinal = "1"
            End If

            Dim ws_Entrada As String

            ' An invoice tipo of "S" yields "1"; anything else, blank included, yields "0". The
            ' same test is repeated for tpNota further down.
            If UCase(Trim(ClienteModelX.tipo)) = "S" Then
                ws_Entrada = "1"
            Else
                ws_Entrada = "0"
            End If

            ' IndIEDest is "9" when the registration is ISENTO/ISENTA or blank, or the customer is
            ' a person. The exception is a SerieNfe of "920", which gives "1". Any other
            ' registration gives "1", and model 65 then forces "9".
            If UCase(ClienteModelY.Rg_inscr) = "ISENTO" Or UCase(ClienteModelY.Rg_inscr) = "ISENTA" Or Trim(ClienteModelY.Rg_inscr = "" Or ClienteModelY.Pessoa = "F") Then

                If Fu_le_Meuini("notafiscal", "serieNfe", 10).Trim = "920" Then
                    IndIEDest = "1"
                Else
                    IndIEDest = "9"
                End If

            Else
                IndIEDest = "1"
            End If

            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                IndIEDest = "9"
            End If

            ' All three conditions must hold. For example, an interstate sale (IdDest 2) to a
            ' final consumer (IndFinal 1) with no state registration (IndIEDest 9) turns
            ' GerarPartilha on. The same sale inside the state leaves it off, and no [ICMSUFDest]
            ' sections are written from the normal partilha path.
            If IndIEDest = "9" And IdDest = "2" And IndFinal = "1" Then
                GerarPartilha = True
            Else
                GerarPartilha = False
            End If

            ' PIS and COFINS rates are taken only when Produtos/pis is set; otherwise both become
            ' zero. The per-item PIS/COFINS sections test the same key again.
            If Trim(Fu_le_Meuini("Produtos", "pis", 10)) <> "" Then
                PercPis = Trim(Fu_le_Meuini("Produtos", "pis", 10))
                PercCofins = Trim(Fu_le_Meuini("Produtos", "cofins", 10))
            Else
                PercPis = 0
                PercCofins = 0
            End If

            ' The RPA percentage is copied onto NotaFiscalEletronica.ws_percRpa as raw text
            ' whenever it is not blank.
            If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then
                NotaFiscalEletronica.ws_percRpa = Fu_le_Meuini("NotaFiscal", "RPA", 5)
            End If

            Dim Layout As String

            ' The layout version written to [infNFe] comes from the layout key. A second switch in
            ' the same section forces "3.10", but only when a layout key exists. With no layout
            ' key the default is "4.00".
            If Trim(Fu_le_Meuini("notafiscal", "layout", 10)) <> "" Then

                Layout = Trim(Fu_le_Meuini("notafiscal", "layout", 10))

                If Trim(Fu_le_Meuini("notafiscal", "ACBR3.10", 20)) = "S" Then
                    Layout = "3.10"
                End If

            Else
                Layout = "4.00"
            End If

            Dim Versao As String

            ' The key is tested as "Versao" and read as "versao". The value ends up in verProc,
            ' defaulting to "2.0".
            If Trim(Fu_le_Meuini("notafiscal", "Versao", 10)) <> "" Then
                Versao = Trim(Fu_le_Meuini("notafiscal", "versao", 10))
            Else
                Versao = "2.0"
            End If

            Dim ws_tpNF As Integer
            'Tipo Emissão= "1=Emissão Normal(Normal)"
            '2=Contingencia FS(Formulario de segurança)
            'Tipo de contingencia Offline = "0= Sem Contingencia"
            '1= Formulario de segurança
            '2= SVC-CE(Sefaz Virtual do Ceara)
            '3= SVC-SP(Sefaz Virtual de São Paulo)
            '4= Epec-NFe(Evento Previo de Emissão em Contingência)
            '5= SCAN(Sefaz Cear Autorização Nacional)
            '6= SVC-AL(Sefaz Virtual do Alagoas)

            Dim ws_tpEmis As Integer

            ' Emission type is fixed at 1 (normal); no contingency mode is selected here.
            ws_tpEmis = 1

            Dim ws_icms As Integer
            Dim ws_Duplicatas As String

            Dim ws_nat As String
            Dim PercRateioFrete As Decimal
            Dim Ws_TotalProdutos As Decimal
            Dim ws_percDesconto As Decimal
            Dim ws_mensagens_nat As String
            Dim ws_icms_min As Decimal
            Dim ws_totnfe As Decimal

            PercRateioFrete = 0
            Ws_TotalProdutos = 0

            ' ws_percDesconto holds the invoice's Desconto amount, and ws_totnfe subtracts it as
            ' money.
            ws_percDesconto = ClienteModelX.Desconto
            ' This header value is only a starting point. Inside the loop ws_nat is replaced by
            ' each item's CFOP before the CFOP key is written.
            ws_nat = Mid(RetornaNúmero(ClienteModelX.Natureza), 1, 4)
            ws_mensagens_nat = SubstituiAcentos(Natureza.Descrição)
            ws_icms_min = Estado.Icms

            ' Example: products 1000 + IPI 50 + ST 30 + freight 20 − discount 10 gives 1090. The
            ' value is used only in the ws_VlrRateioFrete sum at the end.
            ws_totnfe = Format(ClienteModelX.TotalProdutos + ClienteModelX.ValorIpi + ClienteModelX.IcmSubst + ClienteModelX.Frete - ws_percDesconto, "")

            Dim ContatoX As String

            If Telefone Is Nothing Then
                ContatoX = ""
            Else
                ' The recipient phone is run through RetornaNúmero. A customer with no phone
                ' record gets an empty fone key.
                ContatoX = RetornaNúmero(Telefone.Telefone)
            End If

            ' indPag is decided by the last title alone, because each pass overwrites
            ' ws_Duplicatas. For example, with two titles where the first is due later and the
            ' last is due on its issue date, the result is 0. No titles also gives 0.
            If FinanceiroModelX Is Nothing Then
                ws_Duplicatas = 0
            Else
                ws_Duplicatas = 1

                For J As Integer = 0 To FinanceiroModelX.Count - 1

                    If FinanceiroModelX(J).Vencimento = FinanceiroModelX(J).Emissao Then
                        ws_Duplicatas = 0
                    Else
                        ws_Duplicatas = 1
                    End If

                Next

            End If

            Dim ws_Cod_Municip As String
            Dim ws_UF_Municip As String

            If Not IsDBNull(Trim(EmitenteIBGE.Text)) Then
                ws_Cod_Municip = Trim(EmitenteIBGE.Text)
                ws_UF_Municip = Mid(EmitenteIBGE.Text, 1, 2)
            End If

            ' Emissão is read as dd/mm/yyyy: characters 7–10 give the year, 4–5 the month and 1–2
            ' the day. These are rebuilt as yyyy-mm-dd followed by the current time and a fixed
            ' -0300 offset.
            ws_DataEmissão = Mid(ClienteModelX.Emissão, 7, 4) & "-" & Mid(ClienteModelX.Emissão, 4, 2) & "-" & Mid(ClienteModelX.Emissão, 1, 2) & "T" & TimeOfDay & "-0300"

            ' With DataSaida "S", an unchecked DataSaída falls back to the emission date. Without
            ' it, an unchecked box leaves ws_DataSaída empty. A checked box uses the invoice's
            ' Saída date in both cases.
            If Trim(Fu_le_Meuini("NotaFiscal", "DataSaida", 10)) = "S" Then
                If DataSaída.Checked = True Then
                    ws_DataSaída = Mid(ClienteModelX.Saída, 7, 4) & "-" & Mid(ClienteModelX.Saída, 4, 2) & "-" & Mid(ClienteModelX.Saída, 1, 2) & "T" & TimeOfDay & "-0300"
                Else
                    ws_DataSaída = Mid(ClienteModelX.Emissão, 7, 4) & "-" & Mid(ClienteModelX.Emissão, 4, 2) & "-" & Mid(ClienteModelX.Emissão, 1, 2) & "T" & TimeOfDay & "-0300"
                End If
            Else
                If DataSaída.Checked = True Then
                    ws_DataSaída = Mid(ClienteModelX.Saída, 7, 4) & "-" & Mid(ClienteModelX.Saída, 4, 2) & "-" & Mid(ClienteModelX.Saída, 1, 2) & "T" & TimeOfDay & "-0300"
                Else
                    ws_DataSaída = ""
                End If
            End If

            ' ws_linha is assigned here rather than appended, which discards text left by any
            ' earlier run. Every later line appends, so sections appear in the order they are
            ' written below.
            ws_linha = "[infNFe]" & vbCrLf
            ws_linha = ws_linha & "versao =" & Layout & vbCrLf

            ws_linha = ws_linha & vbCrLf

            ws_linha = ws_linha & "[Identificacao]" & vbCrLf
            ws_linha = ws_linha & "natOp=" & Natureza.Descrição & vbCrLf
            ws_linha = ws_linha & "indPag=" & ws_Duplicatas & vbCrLf
            ws_linha = ws_linha & "Mod=" & Mid(ComboModelo.Text, 1, 2) & vbCrLf
            ' Characters 3–8 of the note number form the number. Val drops leading zeros for nNF,
            ' while cNF keeps them behind a fixed "99". For example, "01000123" gives nNF=123 and
            ' cNF=99000123.
            ws_linha = ws_linha & "nNF=" & Val(Mid(NúmeroDaNota, 3, 6)) & vbCrLf
            ws_linha = ws_linha & "cNF=99" & Mid(NúmeroDaNota, 3, 6) & vbCrLf
            ws_linha = ws_linha & "serie=" & serieX & vbCrLf

            ' Model 65 stamps both emission keys with the current date and time. Other models use
            ' the stored emission date followed by the current time shifted back two hours.
            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                ws_linha = ws_linha & "Emissao=" & Now() & vbCrLf
                ws_linha = ws_linha & "dhEmi=" & Now() & vbCrLf
            Else
                ws_linha = ws_linha & "Emissao=" & ClienteModelX.Emissão & vbCrLf
                ws_linha = ws_linha & "dhEmi=" & ClienteModelX.Emissão & " " & Format(Now.AddHours(-2), "HH:mm:ss") & vbCrLf
            End If

            ' The exit time is always today. It is shifted back two hours only when both Horasaida
            ' and AtrasarDuasHorasNaSaida are "S"; otherwise the plain time of day is used.
            If Fu_le_Meuini("NotaFiscal", "Horasaida", 3) = "S" Then

                If Fu_le_Meuini("NotaFiscal", "AtrasarDuasHorasNaSaida", 3).Trim.ToUpper = "S" Then
                    ws_linha = ws_linha & "Saida=" & Today() & " " & Format(Now.AddHours(-2), "HH:mm:ss") & vbCrLf
                Else
                    ws_linha = ws_linha & "Saida=" & Today() & " " & TimeOfDay & vbCrLf
                End If

            Else
                ws_linha = ws_linha & "Saida=" & Today() & " " & TimeOfDay & vbCrLf

            End If

            ws_linha = ws_linha & "tpNF=" & ws_Entrada & vbCrLf
            ws_linha = ws_linha & "idDest=" & IdDest & vbCrLf
            ws_linha = ws_linha & "tpEmis=" & ws_tpEmis & vbCrLf
            ws_linha = ws_linha & "finNFe=" & FinalidadeX & vbCrLf

            ws_linha = ws_linha & "indFinal=" & IndFinal & vbCrLf

            ' Model 65 gets fixed print type 4, presence 1 and freight mode 9, and the configured
            ' IndPres and TipoImpressão are ignored. Other models take tpImp from the first
            ' character of TipoImpressão.
            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                ws_linha = ws_linha & "TpEmis=1" & vbCrLf
                ws_linha = ws_linha & "tpImp=4" & vbCrLf
                ws_linha = ws_linha & "indPres=1" & vbCrLf
                ws_linha = ws_linha & "modFrete=9" & vbCrLf
            Else
                ws_linha = ws_linha & "indPres=" & IndPres & vbCrLf
                ws_linha = ws_linha & "tpImp=" & Mid(TipoImpressão.Text, 1, 1) & vbCrLf
            End If

            ws_linha = ws_linha & "procEmi=0" & vbCrLf
            ws_linha = ws_linha & "verProc=" & Versao & vbCrLf

            ws_linha = ws_linha & "dhCont=0" & vbCrLf
            ws_linha = ws_linha & "xJust=" & vbCrLf

            ' Homologacao = "S" selects environment 2; any other value selects 1.
            If UCase(Trim(Fu_le_Meuini("notafiscal", "Homologacao", 3))) = "S" Then
                ws_linha = ws_linha & "tpAmb=2" & vbCrLf
            Else
                ws_linha = ws_linha & "tpAmb=1" & vbCrLf
            End If

            If UCase(Trim(ClienteModelX.tipo)) = "S" Then
                ws_linha = ws_linha & "tpNota=1" & vbCrLf
            Else
                ws_linha = ws_linha & "tpNota=0" & vbCrLf
            End If

            ' The credit and debit note type keys are written only when the invoice carries a
            ' non-blank value.
            If ClienteModelX.TpNFCredito.Trim <> "" Then
                ws_linha = ws_linha & "tpNFCredito=" & ClienteModelX.TpNFCredito.Trim & vbCrLf
            End If

            If ClienteModelX.TpNFDebito.Trim <> "" Then
                ws_linha = ws_linha & "tpNFDebito=" & ClienteModelX.TpNFDebito.Trim & vbCrLf
            End If

            ' indIntermed is 1 whenever an intermediary is chosen in the combo and empty
            ' otherwise. The matching [infIntermed] section near the end uses the same test.
            If ComboIntermediário.Text.Trim <> "" Then
                ws_linha = ws_linha & "indIntermed=1" & vbCrLf
            Else
                ws_linha = ws_linha & "indIntermed=" & vbCrLf
            End If

            ws_linha = ws_linha & " " & vbCrLf

            If AutorizarModelX.Count > 0 Then

                For X As Integer = 0 To AutorizarModelX.Count - 1

                    ' Only keys of at least 8 characters produce a section. The section number
                    ' comes from the list position, so a skipped entry leaves a gap, e.g. NFRef001
                    ' then NFRef003. A "SAT" type is written as NFe.
                    If Len(AutorizarModelX(X).chave) >= 8 Then
                        ws_linha = ws_linha & "[NFRef" & Format(X + 1, "000") & "]" & vbCrLf
                        If AutorizarModelX(X).Tipo.ToUpper = "SAT" Then
                            ws_linha = ws_linha & "Tipo=NFe" & vbCrLf
                        Else
                            ws_linha = ws_linha & "Tipo=" & AutorizarModelX(X).Tipo & vbCrLf
                        End If
                        ws_linha = ws_linha & "refNFe=" & AutorizarModelX(X).chave & vbCrLf
                        ws_linha = ws_linha & "cUF=" & AutorizarModelX(X).Estado & vbCrLf
                        ' For a dd/mm/yyyy Emissão, characters 9–10 are the last two digits of the
                        ' year and 4–5 the month, which gives a YYMM value.
                        ws_linha = ws_linha & "AAMM=" & Mid(AutorizarModelX(X).Emissão, 9, 2) & Mid(AutorizarModelX(X).Emissão, 4, 2) & vbCrLf
                        ' The referenced CNPJ is stripped by EliminaPontoseBarras and cut to 14
                        ' characters. The same value is written as both CNPJ and CNPJCPF, with
                        ' model 01 and series 1 fixed.
                        ws_linha = ws_linha & "CNPJ=" & Mid(EliminaPontoseBarras(AutorizarModelX(X).CNPJ), 1, 14) & vbCrLf
                        ws_linha = ws_linha & "Mod=01" & vbCrLf
                        ws_linha = ws_linha & "Serie=1" & vbCrLf
                        ' nNF for the reference is the 8 characters starting at position 36 of the
                        ' referenced key.
                        ws_linha = ws_linha & "nNF=" & Mid(AutorizarModelX(X).chave, 36, 8) & vbCrLf
                        ws_linha = ws_linha & "CNPJCPF=" & Mid(EliminaPontoseBarras(AutorizarModelX(X).CNPJ), 1, 14) & vbCrLf
                        ws_linha = ws_linha & "IE=" & vbCrLf
                        ws_linha = ws_linha & "refCTe=" & vbCrLf
                        ws_linha = ws_linha & "ModECF=" & vbCrLf
                        ws_linha = ws_linha & "nECF=" & vbCrLf
                        ws_linha = ws_linha & "nCOO=" & vbCrLf
                    End If
                Next

            End If

            ws_linha = ws_linha & "[emitente] " & vbCrLf

            ' The issuer section is filled from the form's Emitente controls and the Empresas
            ' record, not from the invoice.
            ws_linha = ws_linha & "CNPJCPF=" & EmitenteCNPJ.Text.Trim & vbCrLf
            ws_linha = ws_linha & "IE =" & EmitenteIE.Text.Trim & vbCrLf
            ws_linha = ws_linha & "IEST =" & ws_InscrEstadual & vbCrLf
            ws_linha = ws_linha & "IM=" & vbCrLf
            ws_linha = ws_linha & "CNAE =" & vbCrLf
            ' The company name is cut to 60 characters. CRT carries Empresas.Regime, the same
            ' value that later chooses between CST and CSOSN in each ICMS section.
            ws_linha = ws_linha & "xNome=" & Mid(EmitenteRazão.Text, 1, 60) & vbCrLf
            ws_linha = ws_linha & "xFant=" & Empresas.Fantasia & vbCrLf
            ws_linha = ws_linha & "CRT=" & Empresas.Regime & vbCrLf
            ws_linha = ws_linha & "xLgr=" & SubstituiAcentos(EmitenteEndereço.Text) & vbCrLf
            ws_linha = ws_linha & "nro=" & Trim(EmitenteNúmero.Text) & vbCrLf
            ws_linha = ws_linha & "xCpl =" & EmitenteComplemento.Text & vbCrLf
            ws_linha = ws_linha & "xBairro=" & SubstituiAcentos(EmitenteBairro.Text) & vbCrLf
            ws_linha = ws_linha & "cMun=" & EmitenteIBGE.Text & vbCrLf
            ws_linha = ws_linha & "xMun=" & SubstituiAcentos(EmitenteCidade.Text) & vbCrLf
            ws_linha = ws_linha & "UF =" & EmitenteEstado.Text & vbCrLf
            ws_linha = ws_linha & "CEP =" & EmitenteCep.Text & vbCrLf
            ws_linha = ws_linha & "cPais = 1058" & vbCrLf
            ws_linha = ws_linha & "xPais = BRASIL" & vbCrLf
            ws_linha = ws_linha & "cMunFG=" & EmitenteIBGE.Text & vbCrLf
            ' cUF is the first two digits of the issuer's IBGE municipality code, which is also
            ' written as cMunFG.
            ws_linha = ws_linha & "cUF=" & Mid(EmitenteIBGE.Text, 1, 2) & vbCrLf
            ws_linha = ws_linha & "fone =" & EliminaPontoseBarras(EmitenteFone.Text) & vbCrLf

            ws_linha = ws_linha & vbCrLf

            ws_linha = ws_linha & "[destinatario]" & vbCrLf

            ' For exports the document number goes to idEstrangeiro and CNPJCPF stays empty;
            ' otherwise the reverse. Either value is stripped and cut to 14 characters.
            If IdDest = "3" Then
                ws_linha = ws_linha & "idEstrangeiro =" & Mid(EliminaPontoseBarras(Trim(DestinatárioNumDoc.Text)), 1, 14) & vbCrLf
                ws_linha = ws_linha & "CNPJCPF=" & "" & vbCrLf
            Else
                ws_linha = ws_linha & "idEstrangeiro =" & vbCrLf
                ws_linha = ws_linha & "CNPJCPF=" & Mid(EliminaPontoseBarras(Trim(DestinatárioNumDoc.Text)), 1, 14) & vbCrLf
            End If

            ws_linha = ws_linha & "xNome=" & Mid(SubstituiAcentos(Nomecli.Text), 1, 60) & vbCrLf

            ' Model 65 always sends IndIEDest=9 with an empty IE. Other models write an IE only
            ' when the document text is longer than 12 characters and the IE field is neither
            ' exempt nor blank.
            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                ws_linha = ws_linha & "IndIEDest=9" & vbCrLf
                ws_linha = ws_linha & "IE =" & vbCrLf

            Else
                ws_linha = ws_linha & "IndIEDest=" & IndIEDest & vbCrLf
                If Len(DestinatárioNumDoc.Text) > 12 Then
                    If (UCase(DestinatárioIE.Text) = "ISENTO") Or (UCase(DestinatárioIE.Text) = "ISENTA") Or (Trim(DestinatárioIE.Text) = "") Then
                        ws_linha = ws_linha & "IE =" & vbCrLf
                    Else
                        ws_linha = ws_linha & "IE =" & EliminaPontoseBarras(Trim(DestinatárioIE.Text)) & vbCrLf
                    End If
                Else
                    ws_linha = ws_linha & "IE =" & vbCrLf
                End If

            End If

            ' SUFRAMA is cut to 9 characters. Street, complement, district and city are
            ' accent-stripped through SubstituiAcentos and cut to 60 characters.
            ws_linha = ws_linha & "ISUF=" & Trim(Mid(DestinatárioSuframa.Text, 1, 9)) & vbCrLf
            ws_linha = ws_linha & "Email=" & Trim(DestinatárioEmail.Text) & vbCrLf
            ws_linha = ws_linha & "xLgr=" & Mid(Trim(SubstituiAcentos(DestinatárioRua.Text)) & " ", 1, 60) & vbCrLf
            ' A blank house number is written as "S/N".
            ws_linha = ws_linha & "nro=" & IIf(Trim(DestinatárioNúmero.Text) = "", "S/N", Trim(DestinatárioNúmero.Text)) & vbCrLf
            ws_linha = ws_linha & "xCpl =" & Mid(Trim(SubstituiAcentos(DestinatárioComplemento.Text) & " "), 1, 60) & vbCrLf
            ws_linha = ws_linha & "xBairro=" & Mid(Trim(SubstituiAcentos(DestinatárioBairro.Text)), 1, 60) & vbCrLf

            ' Foreign recipients get a fixed municipality (9999999, EXTERIOR, UF EX, CEP zeros).
            ' The address record's CodMunicípio and Complemento are sent as the country code and
            ' country name.
            If IdDest = "3" Then
                ws_linha = ws_linha & "cMun =9999999" & vbCrLf
                ws_linha = ws_linha & "xMun=EXTERIOR" & vbCrLf
                ws_linha = ws_linha & "UF=EX" & vbCrLf
                ws_linha = ws_linha & "CEP =00000000" & vbCrLf
                ws_linha = ws_linha & "cPais = " & TelefonesX.CodMunicípio & vbCrLf
                ws_linha = ws_linha & "xPais = " & TelefonesX.Complemento & vbCrLf
            Else
                ws_linha = ws_linha & "cMun =" & Trim(DestinatárioIBGE.Text) & vbCrLf
                ws_linha = ws_linha & "xMun=" & Mid(Trim(SubstituiAcentos(DestinatárioCidade.Text)), 1, 60) & vbCrLf
                ws_linha = ws_linha & "UF=" & UCase(Trim(DestinatárioEstado.Text)) & vbCrLf
                ' Brazilian recipients get the CEP through RetornaNúmero and fixed country
                ' 1058/BRASIL.
                ws_linha = ws_linha & "CEP =" & RetornaNúmero(Trim(DestinatárioCep.Text)) & vbCrLf
                ws_linha = ws_linha & "cPais = 1058" & vbCrLf
                ws_linha = ws_linha & "xPais = BRASIL" & vbCrLf
            End If

            ws_linha = ws_linha & "fone =" & ContatoX & vbCrLf

            ws_linha = ws_linha & vbCrLf

            ' The [entrega] section is written only when the main address is not already the
            ' delivery one and a delivery street has been filled in on the form.
            If Fu_le_Meuini("NotaFiscal", "EnderecoEntrega", 3).Trim.ToUpper <> "S" Then

                If Trim(DestinatárioRuaEntrega.Text) <> "" Then
                    ws_linha = ws_linha & "[entrega]" & vbCrLf
                    ws_linha = ws_linha & "CNPJCPF=" & (Mid(EliminaPontoseBarras(Trim(DestinatárioNumDoc.Text)), 1, 14)) & vbCrLf
                    ws_linha = ws_linha & "xLgr=" & SubstituiAcentos(DestinatárioRuaEntrega.Text) & vbCrLf
                    ws_linha = ws_linha & "nro=" & DestinatárioNúmeroEntrega.Text & vbCrLf
                    ws_linha = ws_linha & "xCpl =" & SubstituiAcentos(DestinatárioComplementoEntrega.Text) & vbCrLf
                    ws_linha = ws_linha & "xBairro=" & SubstituiAcentos(DestinatárioBairroEntrega.Text) & vbCrLf
                    ws_linha = ws_linha & "cMun =" & DestinatárioIBGEEntrega.Text & vbCrLf
                    ws_linha = ws_linha & "xMun=" & SubstituiAcentos(DestinatárioCidadeEntrega.Text) & vbCrLf
                    ws_linha = ws_linha & "UF =" & DestinatárioEstadoEntrega.Text & vbCrLf
                    ws_linha = ws_linha & vbCrLf
                End If

            End If

            ' A single authorized CNPJ (up to 300 characters read) is written as [autXML001].
            If Fu_le_Meuini("NotaFiscal", "CNPJAutorizado", 300).Trim <> "" Then
                ws_linha = ws_linha & vbCrLf
                ws_linha = ws_linha & "[autXML001]" & vbCrLf
                ws_linha = ws_linha & "CNPJCPF =" & Fu_le_Meuini("NotaFiscal", "CNPJAutorizado", 300).Trim & vbCrLf
                ws_linha = ws_linha & vbCrLf
            End If

            Dim ws_SomaIrpf As Decimal
            Dim NumItem As Integer
            Dim ws_TotalRPA As Decimal
            Dim ws_tValor As Decimal
            Dim ws_totbase_icms As Decimal
            Dim ws_TotalPis As Decimal
            Dim ws_TotalCofins As Decimal
            Dim ws_bcalcRPA As Decimal
            Dim Rpa As Decimal
            Dim ValorRep As Decimal

            ws_SomaIrpf = 0
            NumItem = 0
            ws_TotalRPA = 0
            ws_tValor = 0
            ws_totbase_icms = 0
            ws_TotalPis = 0
            ws_TotalCofins = 0
            ws_bcalcRPA = 0
            ws_SomaIrpf = 0
            Rpa = 0
            ws_TotalRPA = 0

            ' The calling thread pauses two seconds, then the items are read again. The loop works
            ' on this fresh list, and a Nothing result ends the export even though text has
            ' already been built.
            Threading.Thread.Sleep(2000)

            ws_ObsIcmsRed = ""

            ItensNotaModelX = ItensNotaY.ConsultarItensNota(NúmeroDaNota)

            If ItensNotaModelX Is Nothing Then
                MsgBox("Erro Durante Leitura dos Itens da Nota.", MsgBoxStyle.OkOnly, )
                Exit Function
            End If

            CalcularPartilhaComplementar = False

            ' The complementary partilha runs only for natures flagged CalcularPartilhaICMS whose
            ' description contains COMPLEMENTO, and only when the user answers Yes. It adds an
            ' [ICMSUFDest] section per item and changes the invoice's totals.
            If Natureza.CalcularPartilhaICMS = True And Natureza.Descrição.ToUpper.Contains("COMPLEMENTO") Then
                If MsgBox("Criar partilha de ICMS ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    CalcularPartilhaComplementar = True
                End If
            End If

            ' The IBS totals held outside this method are reset before the item loop.
            vIBSUFTotal = 0
            vIBSMunTotal = 0

            Dim ws_Desconto As Decimal
            Dim PercRateioDespesas As Decimal
            Dim ws_percRpa As Decimal
            Dim ws_csticms As String
            Dim ws_origem As String
            Dim ws_cstPis As String
            Dim ws_cstCofins As String
            Dim RetornoRPA As String
            Dim ValorRepasseRPA As Decimal
            Dim ValorRepasseTotal As Decimal

            ' Every item produces its own group of sections numbered from its list position plus
            ' one, e.g. index 0 becomes Produto001, ICMS001, IPI001.
            For vIBS As Integer = 0 To ItensNotaModelX.Count - 1

                ' Items with the CFOP text "x5902" skip the counter, the totals, the product
                ' lookup and the CST setup, but still reach the section writing below. That
                ' writing uses whatever ProdutoModelX and ws_csticms the previous item left.
                If Trim(ItensNotaModelX(vIBS).cfop) <> "x5902" Then

                    NumItem += 1

                    ' An item coded "99999" appends to Obs the description and total of every item
                    ' from index 1 onward, each formatted with grouping and two decimals in the
                    ' current culture.
                    If Trim(ItensNotaModelX(vIBS).Código) = "99999" Then
                        For vServ As Integer = 1 To ItensNotaModelX.Count - 1
                            Obs = Obs & " - " & Trim(ItensNotaModelX(vServ).Descrição) & " R$ " & Format(ItensNotaModelX(vServ).Total, "###,##0.00") & ", "
                        Next
                    End If

                    ' Freight, discount and other expenses are already apportioned per item on the
                    ' stored rows. They are written as the item's vFrete, vDesc and vOutro.
                    PercRateioFrete = ItensNotaModelX(vIBS).rateioFrete
                    ws_Desconto = ItensNotaModelX(vIBS).desconto
                    PercRateioDespesas = ItensNotaModelX(vIBS).RateioDespesas

                    If ItensNotaModelX(vIBS).Qtde > 0 Then

                        If IsDBNull(ItensNotaModelX(vIBS).ValorIcmsSubst) Then ItensNotaModelX(vIBS).ValorIcmsSubst = 0

                        ' Each quantity × unit price is rounded to two decimals by formatting and
                        ' converting back, so sums of rounded values are kept. For example, 3 ×
                        ' 1.3333 gives 4.00 rather than 3.9999.
                        Ws_TotalProdutos = Ws_TotalProdutos + CDbl(Format(ItensNotaModelX(vIBS).Qtde * ItensNotaModelX(vIBS).Unitário, "###,##0.00")) + CDbl(Format(ItensNotaModelX(vIBS).ValorIcmsSubst, "###,##0.00"))
                        ValorRep = ValorRep + CDbl(Format(ItensNotaModelX(vIBS).Qtde * ItensNotaModelX(vIBS).Unitário + ItensNotaModelX(vIBS).ValIpi + ItensNotaModelX(vIBS).ValorIcmsSubst, "###,##0.00"))

                    End If

                    ' A missing product or a product without NCM ends the whole export. The text
                    ' built so far is left in ws_linha and not handed to LogSefaz.log.
                    ProdutoModelX = ProdutoY.ConsultarProdutoPorCódigo(ItensNotaModelX(vIBS).Código)

                    If ProdutoModelX Is Nothing Then

                        MsgBox("Produto Não Encontrado: " & ItensNotaModelX(vIBS).Código & " " & Err.Description & ", Operação Cancelada.", MsgBoxStyle.OkOnly, )
                        Exit Function

                    ElseIf Trim(ProdutoModelX.NCM) = "" Then
                        MsgBox("Produto Não Possui NCM Cadastrado: " & ItensNotaModelX(vIBS).Código & " , Operação Cancelada.", MsgBoxStyle.OkOnly, )
                        Exit Function

                    End If

                    ws_tpNF = 1
                    ws_icms = 1

                    ' ws_csticms keeps the full tax situation code. Its first character becomes
                    ' orig in the ICMS section, and the item's CFOP replaces ws_nat.
                    ws_csticms = ItensNotaModelX(vIBS).Sittributária
                    ws_nat = ItensNotaModelX(vIBS).cfop

                    ws_origem = "1"

                    ' The PIS/COFINS flags are "S" only when Produtos/pis is set, and they gate
                    ' the [PISnnn]/[COFINSnnn] sections below.
                    If Trim(Fu_le_Meuini("Produtos", "pis", 10)) <> "" Then
                        ws_cstPis = "S"
                        ws_cstCofins = "S"
                    Else
                        ws_cstPis = "N"
                        ws_cstCofins = "N"
                    End If

                    If UCase(Fu_le_Meuini("Produtos", "Servico", 3)) = "S" Then
                        ws_nat = ItensNotaModelX(vIBS).cfop
                    End If

                End If

                Dim estoque_referenciaX As String

                ' cProd is the product's reference when ImprimirReferencia is "S" and a reference
                ' exists; otherwise it is the stock code. ImprimirBarrasNoProduto = "S" later
                ' replaces either one with the barcode.
                If UCase(Fu_le_Meuini("NotaFiscal", "ImprimirReferencia", 3)) = "S" Then
                    If Trim(ProdutoModelX.estoque_referência) <> "" Then
                        estoque_referenciaX = Trim(ProdutoModelX.estoque_referência)
                    Else
                        estoque_referenciaX = Trim(ProdutoModelX.estoque_codigo)
                    End If
                Else
                    estoque_referenciaX = Trim(ProdutoModelX.estoque_codigo)
                End If

                ' If the customer has its own code for this product, " - code" is appended to the
                ' item description. CodBarrasNaDescricao = "S" also appends the barcode.
                CodigoClienteX = CodigoClienteY.ConsultarPorCodCliCodPro(ClienteModelX.Cliente, ProdutoModelX.estoque_codigo)

                Dim DescCodCliente As String

                If CodigoClienteX Is Nothing Then
                    DescCodCliente = ""
                Else
                    DescCodCliente = " - " & Trim(CodigoClienteX.CodOriginal)
                End If

                If UCase(Fu_le_Meuini("NotaFiscal", "CodBarrasNaDescricao", 3)) = "S" Then
                    DescCodCliente = DescCodCliente & " - " & ProdutoModelX.estoque_CodBarras
                End If

                Dim receita As String

                ' With ImprimirBarras "N" no barcode is sent: model 65 gets an empty cEAN and
                ' other models get "SEM GTIN". Barcodes starting with 788 or 200 are still forced
                ' to "SEM GTIN" afterwards.
                If UCase(Fu_le_Meuini("NotaFiscal", "ImprimirBarras", 3)) = "N" Then
                    If Mid(ComboModelo.Text, 1, 2) = "65" Then
                        receita = ""
                    Else
                        receita = "SEM GTIN"
                    End If
                    Select Case Mid(ProdutoModelX.estoque_CodBarras, 1, 3)
                        Case "788"
                            receita = "SEM GTIN"
                        Case "200"
                            receita = "SEM GTIN"
                        Case Else
                            Exit Select
                    End Select
                Else
                    receita = Trim(ProdutoModelX.estoque_CodBarras) & " "

                    ' In every other case a barcode is sent only when it is numeric, at least 12
                    ' characters long and accepted by Ean13; anything else becomes "SEM GTIN". The
                    ' 788/200 prefix rule then overrides even a valid code.
                    If IsNumeric(ProdutoModelX.estoque_CodBarras) Then

                        If Len(ProdutoModelX.estoque_CodBarras) >= 12 Then
                            If Ean13(ProdutoModelX.estoque_CodBarras.Trim) Then
                                receita = Trim(ProdutoModelX.estoque_CodBarras)
                            Else
                                receita = "SEM GTIN"
                            End If
                        Else
                            receita = "SEM GTIN"
                        End If
                    Else
                        receita = "SEM GTIN"
                    End If

                    Select Case Mid(ProdutoModelX.estoque_CodBarras, 1, 3)
                        Case "788"
                            receita = "SEM GTIN"
                        Case "200"
                            receita = "SEM GTIN"
                        Case Else
                            Exit Select
                    End Select

                End If

                If UCase(Fu_le_Meuini("NotaFiscal", "ImprimirBarrasNoProduto", 3)) = "S" Then
                    estoque_referenciaX = ProdutoModelX.estoque_CodBarras
                End If

                If UCase(Trim(Fu_le_Meuini("NotaFiscal", "cest", 3))) = "N" Then
                    ProdutoModelX.CEST = ""
                End If

                ws_linha = ws_linha & "[Produto" & Format(vIBS + 1, "000") & "]" & vbCrLf

                ws_linha = ws_linha & "cProd=" & estoque_referenciaX & vbCrLf

                ' The same value goes to cEAN and cEANTrib, so the commercial and taxable units
                ' share one GTIN.
                ws_linha = ws_linha & "cEAN=" & receita & vbCrLf
                ws_linha = ws_linha & "cEANTrib=" & receita & vbCrLf
                ' The item description is accent-stripped through SubstituiAcentos and trimmed,
                ' then followed by the customer-code and barcode suffixes built above.
                ws_linha = ws_linha & "xProd=" & Trim(SubstituiAcentos(ItensNotaModelX(vIBS).Descrição)) & DescCodCliente & vbCrLf

                ws_linha = ws_linha & "NCM =" & ProdutoModelX.NCM & vbCrLf

                ' CEST is taken from the stored item row, not from the product record.
                ws_linha = ws_linha & "CEST =" & ItensNotaModelX(vIBS).CEST & vbCrLf
                ws_linha = ws_linha & "EXTIPI=" & vbCrLf
                ws_linha = ws_linha & "CFOP=" & ws_nat & vbCrLf
                ws_linha = ws_linha & "uCom = " & Trim(ProdutoModelX.estoque_unidade) & vbCrLf
                ' Quantities are formatted with four decimals and unit values with the Decimais
                ' pattern, and both pass through TrocaPontoVirgula before writing.
                ws_linha = ws_linha & "qCom=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Qtde, "0.0000")) & vbCrLf
                ws_linha = ws_linha & "vUnCom=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Unitário, Decimais)) & vbCrLf
                ws_linha = ws_linha & "vProd=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Total, Decimais)) & vbCrLf

                ' Exports always declare the taxable unit as KG. qTrib still repeats the
                ' commercial quantity.
                If IdDest = "3" Then
                    ws_linha = ws_linha & "uTrib =KG" & vbCrLf
                Else
                    ws_linha = ws_linha & "uTrib =" & Trim(ProdutoModelX.estoque_unidade) & vbCrLf
                End If

                ws_linha = ws_linha & "qTrib=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Qtde, "0.0000")) & vbCrLf
                ws_linha = ws_linha & "vUnTrib=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Unitário, Decimais)) & vbCrLf
                ' Discount, freight and other expenses are concatenated as raw Decimal values, so
                ' their text follows the current culture's default number format rather than a
                ' fixed pattern.
                ws_linha = ws_linha & "vDesc=" & ws_Desconto & vbCrLf
                ws_linha = ws_linha & "vFrete=" & PercRateioFrete & vbCrLf
                ws_linha = ws_linha & "vSeguro=" & 0 & vbCrLf

                ws_linha = ws_linha & "vSeg=" & 0 & vbCrLf

                ws_linha = ws_linha & "vOutro=" & PercRateioDespesas & vbCrLf
                ws_linha = ws_linha & "indTot=1" & vbCrLf
                ws_linha = ws_linha & "xPed=" & ItensNotaModelX(vIBS).PedidoCompra & vbCrLf
                ws_linha = ws_linha & "nitemPed=" & ItensNotaModelX(vIBS).ItemCompra & vbCrLf
                ws_linha = ws_linha & "nFCI=" & vbCrLf

                ws_linha = ws_linha & "nRECOPI=" & vbCrLf

                ws_linha = ws_linha & "pDevol=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).pIPIDevolvido, "0.0000")) & vbCrLf
                ws_linha = ws_linha & "vIPIDevol=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vIPIDevolvido, "0.0000")) & vbCrLf

                ' The two switches are independent. When both are "S" the product section gets two
                ' infAdProd lines, the complement first and the memo second.
                If Fu_le_Meuini("NotaFiscal", "ImprimirComplementoProduto", 3).ToUpper = "S" Then
                    ws_linha = ws_linha & "infAdProd=" & Trim(SubstituiAcentos(ProdutoModelX.estoque_descrição2.Trim)) & vbCrLf
                End If

                If Fu_le_Meuini("NotaFiscal", "ImprimirObsProduto", 3).ToUpper = "S" Then
                    ws_linha = ws_linha & "infAdProd=" & Trim(SubstituiAcentos(ProdutoModelX.estoque_memo.Trim)) & vbCrLf
                End If

                ' CBENEF is written only when characters 2–3 of the tax situation are "41" and the
                ' product has a benefit code. For example, "041" qualifies.
                If Mid(ItensNotaModelX(vIBS).Sittributária, 2, 2) = "41" And ProdutoModelX.CBenef <> "" Then
                    ws_linha = ws_linha & "CBENEF=" & ProdutoModelX.CBenef.Trim & vbCrLf
                End If

                Dim ConsumidorFinal As Boolean = CheckConsumidorFinal.Checked And ClienteModelX.Estado <> Empresas.Estado.Trim

                ws_tValor = CDbl(ws_tValor + (ItensNotaModelX(vIBS).Qtde * ItensNotaModelX(vIBS).Unitário)) + CDbl(Format(ItensNotaModelX(vIBS).ValorIcmsSubst, "###,##0.00"))

                ' ws_origem is set to "1" for every item processed above, so this base stays zero
                ' and the totals later subtract nothing for it.
                If Trim(ws_origem) = "0" Then
                    ws_totbase_icms = ws_totbase_icms + (ItensNotaModelX(vIBS).Qtde * ItensNotaModelX(vIBS).Unitário)
                End If

                If Trim(ProdutoModelX.Combustível) <> "" Then
                    ws_linha = ws_linha & "Combustivel=" & ProdutoModelX.Combustível & vbCrLf
                End If

                ws_linha = ws_linha & "vTotTrib=" & TrocaPontoVirgula(Trim(Format(ItensNotaModelX(vIBS).Imposto, "0.00"))) & vbCrLf

                ws_linha = ws_linha & vbCrLf

                ' The RPA percentage is reloaded for each item and rounded to two decimals. When
                ' the key is blank, ws_percRpa keeps its previous value, which starts at zero.
                If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then
                    ws_percRpa = FormatNumber(Fu_le_Meuini("NotaFiscal", "RPA", 5), 2)
                End If

                ' The case is chosen from characters 2–4 of the tax situation, e.g. "0101" gives
                ' "101". Only 101, 201, 202 and 203 change any running total here.
                Select Case Mid(ItensNotaModelX(vIBS).Sittributária, 2, 3)

                    Case "101"

                        If ChekPermitirICMS.Checked = True Then

                            If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then

                                ' Example: total 1000, apportioned freight 50 and RPA 2 % give a
                                ' credit of 21.00. It is added to ws_TotalRPA, and 1050 is added
                                ' to the credit base.
                                Rpa = FormatNumber((ItensNotaModelX(vIBS).Total + PercRateioFrete) * ws_percRpa / 100, 2)
                                ws_TotalRPA = ws_TotalRPA + Rpa
                                ws_bcalcRPA = ws_bcalcRPA + ItensNotaModelX(vIBS).Total + PercRateioFrete
                            Else
                                ' With the box ticked and no RPA configured, a message is shown
                                ' for this item and the loop continues without a credit.
                                MsgBox("Percentual de Aproveitamento de ICMS Inválido, Verificar RPA.", MsgBoxStyle.Critical, )
                            End If

                        End If

                    Case "102"

                    Case "201"
                        If ChekPermitirICMS.Checked = False Then
                            ' Case 201 computes the same credit only when the box is not ticked.
                            ' It also adds the item's ST value to ws_tValor.
                            Rpa = FormatNumber((ItensNotaModelX(vIBS).Total + PercRateioFrete) * ws_percRpa / 100, 2)
                            ws_TotalRPA = ws_TotalRPA + Rpa
                            ws_bcalcRPA = ws_bcalcRPA + ItensNotaModelX(vIBS).Total + PercRateioFrete
                            ws_tValor = FormatNumber(ws_tValor + ItensNotaModelX(vIBS).ValorIcmsSubst, 2)
                        End If

                    Case "202"

                        ' Case 202 adds the ST value and case 203 adds the ST base into
                        ' ws_SomaIrpf. That sum later produces the "Op.Propria" message in Obs.
                        ws_SomaIrpf = ws_SomaIrpf + ItensNotaModelX(vIBS).ValorIcmsSubst

                    Case "203"

                        ws_SomaIrpf = ws_SomaIrpf + ItensNotaModelX(vIBS).BaseIcmsSubst
                        ws_tValor = FormatNumber(ws_tValor + ItensNotaModelX(vIBS).ValorIcmsSubst, 2)

                    Case "500"

                    Case "900"

                    Case Else

                End Select

                ' Fuel products get an extra [Combustivelnnn] section. Its consumption state is
                ' the recipient address's state, and its temperature quantity is the raw item
                ' quantity.
                If Trim(ProdutoModelX.Combustível) <> "" Then
                    ws_linha = ws_linha & "[Combustivel" & Format(vIBS + 1, "000") & "]" & vbCrLf
                    ws_linha = ws_linha & "cProdANP =" & ProdutoModelX.Combustível & vbCrLf
                    ws_linha = ws_linha & "pMixGN =" & vbCrLf
                    ws_linha = ws_linha & "CODIF =" & vbCrLf
                    ws_linha = ws_linha & "qTemp =" & ItensNotaModelX(vIBS).Qtde & vbCrLf
                    ws_linha = ws_linha & "UFCons =" & TelefonesX.Estado & vbCrLf
                    ws_linha = ws_linha & "descANP=" & ProdutoModelX.DescANP & vbCrLf
                    ws_linha = ws_linha & "pGLP=" & vbCrLf
                    ws_linha = ws_linha & "pGNn=" & vbCrLf
                    ws_linha = ws_linha & "pGNi=" & vbCrLf
                    ws_linha = ws_linha & "vPart=" & vbCrLf
                End If

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[ICMS" & Format(vIBS + 1, "000") & "]" & vbCrLf

                ws_linha = ws_linha & "orig =" & Mid(ws_csticms, 1, 1) & vbCrLf

                ' Regimes "3" and "2" send a two-character CST (characters 2–3), e.g. "000" gives
                ' CST 00. Any other regime sends a three-character CSOSN (characters 2–4). Exports
                ' are fixed at CST 41 or CSOSN 300.
                If Empresas.Regime = "3" Then
                    'TRATAMENTO PARA REGIME NORMAL
                    If IdDest = "3" Then
                        ws_linha = ws_linha & "CST=41" & vbCrLf
                    Else
                        ws_linha = ws_linha & "CST=" & Mid(ItensNotaModelX(vIBS).Sittributária, 2, 2) & vbCrLf
                    End If

                ElseIf Empresas.Regime = "2" Then
                    If IdDest = "3" Then
                        ws_linha = ws_linha & "CST=41" & vbCrLf
                    Else
                        ws_linha = ws_linha & "CST=" & Mid(ItensNotaModelX(vIBS).Sittributária, 2, 2) & vbCrLf
                    End If

                Else
                    'TRATAMENTO PARA REGIME SIMPLES
                    If IdDest = "3" Then
                        ws_linha = ws_linha & "CSOSN =300" & vbCrLf
                    Else
                        ws_linha = ws_linha & "CSOSN =" & Mid(ItensNotaModelX(vIBS).Sittributária, 2, 3) & vbCrLf
                    End If

                End If

                ' The ICMS base mode is fixed at 3.
                ws_linha = ws_linha & "modBC=3" & vbCrLf

                ws_linha = ws_linha & "pRedBC=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).PercRedBaseIcms, "0.00")) & vbCrLf

                ' Any item with a reduced base, sold to a customer not registered as ISENTO, sets
                ' the reduction message text. The text is assigned, not appended, so it appears
                ' once in infCpl however many items qualify.
                If ItensNotaModelX(vIBS).PercRedBaseIcms > 0 Then
                    If ClienteModelY.Rg_inscr.ToUpper.Trim <> "ISENTO" Then
                        ws_ObsIcmsRed = Trim(Fu_le_Meuini("NotaFiscal", "MensagIcmsReduzido", 200))
                    End If
                End If

                ' Base, rate and value are written only when the item has ICMS. Otherwise all
                ' three are zero, even if a base is stored.
                If ItensNotaModelX(vIBS).ValIcms > 0 Then
                    ws_linha = ws_linha & "vBC=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).BaseIcms, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "pICMS=" & FormatNumber(ItensNotaModelX(vIBS).PercIcms, 2) & vbCrLf
                    ws_linha = ws_linha & "vICMS=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).ValIcms, "0.00")) & vbCrLf
                Else
                    ws_linha = ws_linha & "vBC=" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "pICMS=" & FormatNumber(0, 2) & vbCrLf
                    ws_linha = ws_linha & "vICMS=" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                End If

                ' ST base mode is 4 when the item has an ST value and 6 otherwise. The ST rate is
                ' the state's internal rate only when there is an ST value.
                If ItensNotaModelX(vIBS).ValorIcmsSubst > 0 Then
                    ws_linha = ws_linha & "modBCST=4" & vbCrLf
                Else
                    ws_linha = ws_linha & "modBCST=6" & vbCrLf
                End If

                ws_linha = ws_linha & "pMVAST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).MargemIcmsSubst, "0.00")) & vbCrLf

                ws_linha = ws_linha & "pRedBCST=" & vbCrLf

                ws_linha = ws_linha & "vBCST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).BaseIcmsSubst, "0.00")) & vbCrLf

                If ItensNotaModelX(vIBS).ValorIcmsSubst > 0 Then
                    ws_linha = ws_linha & "pICMSST=" & TrocaPontoVirgula(Format(Estado.AliqInterna, "0.00")) & vbCrLf
                Else
                    ws_linha = ws_linha & "pICMSST=0.00" & vbCrLf
                End If

                ws_linha = ws_linha & "vICMSST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).ValorIcmsSubst, "0.00")) & vbCrLf

                ws_linha = ws_linha & "UFST=" & vbCrLf
                ws_linha = ws_linha & "pBCOp=" & vbCrLf
                ws_linha = ws_linha & "pST=" & vbCrLf
                ws_linha = ws_linha & "vICMSSubstituto=" & vbCrLf
                ws_linha = ws_linha & "motDesICMS=" & vbCrLf

                ws_linha = ws_linha & "vBCSTRet=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCFCPSTRet, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vBCFCPST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCFCPST, "0.00")) & vbCrLf
                ws_linha = ws_linha & "pFCPST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).pFCPST, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vFCPST=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vFCPST, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vBCFCPSTRet=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCFCPSTRet, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vFCPSTRet=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vFCPSTRet, "0.00")) & vbCrLf

                ' Regime "3" leaves the Simples credit keys empty. Other regimes fill them only
                ' for CSOSN 101, using ws_percRpa and Rpa. Rpa is not reset between items, so it
                ' holds the last credit computed in cases 101 or 201.
                If Empresas.Regime = "3" Then
                    ws_linha = ws_linha & "pCredSN=" & vbCrLf
                    ws_linha = ws_linha & "vCredICMSSN=" & vbCrLf
                Else
                    If Mid(ItensNotaModelX(vIBS).Sittributária, 2, 3) = "101" Then
                        ws_linha = ws_linha & "pCredSN=" & ws_percRpa & vbCrLf
                        ws_linha = ws_linha & "vCredICMSSN=" & Rpa & vbCrLf
                    Else
                        ws_linha = ws_linha & "pCredSN=" & vbCrLf
                        ws_linha = ws_linha & "vCredICMSSN=" & vbCrLf
                    End If

                End If

                ws_linha = ws_linha & "vBCSTDest=" & vbCrLf
                ws_linha = ws_linha & "vICMSSTDest=" & vbCrLf

                ws_linha = ws_linha & "vICMSDeson=" & vbCrLf
                ws_linha = ws_linha & "vICMSOp=" & vbCrLf
                ws_linha = ws_linha & vbCrLf

                ' When the issuer's company state is RJ and the sale stays in that state, the
                ' item's FCP rate (from the state record) and value are written inside the ICMS
                ' section.
                If Empresas.Estado.Trim.ToUpper = "RJ" Then
                    If TelefonesX.Estado = Empresas.Estado.Trim Then
                        ws_linha = ws_linha & "pFCP=" & FormatNumber(Estado.FCP, 2) & vbCrLf
                        ws_linha = ws_linha & "vFCP=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vFCPUFDest, "0.00")) & vbCrLf
                    End If
                End If

                ' Partilha sections need a nature flagged for it, an interstate address and a
                ' non-export sale. Each of the two branches below also needs GerarPartilha.
                If Natureza.CalcularPartilhaICMS = True And TelefonesX.Estado <> Empresas.Estado.Trim And IdDest <> "3" Then

                    ' With ZerarCest "S" the section keeps the rates but zeros every base and
                    ' value.
                    If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ZerarCest", 20))) = "S" Then
                        If GerarPartilha = True Then
                            ws_linha = ws_linha & "[ICMSUFDest" & Format(vIBS + 1, "000") & "]" & vbCrLf

                            ws_linha = ws_linha & "vBCUFDest=0" & vbCrLf
                            ws_linha = ws_linha & "pFCPUFDest=0" & vbCrLf
                            ws_linha = ws_linha & "vFCPUFDest=0" & vbCrLf
                            'Aliquota interna do estado destinatario do produto
                            ws_linha = ws_linha & "pICMSUFDest=" & Estado.AliqInterna & vbCrLf
                            'Aliquota interestadual das operações.
                            ws_linha = ws_linha & "pICMSInter=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).PercIcms, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "pICMSInterPart=100" & vbCrLf

                            ws_linha = ws_linha & "vICMSUFDest=0" & vbCrLf
                            ws_linha = ws_linha & "vICMSUFRemet=0" & vbCrLf
                            ws_linha = ws_linha & "vICMSDif=0" & vbCrLf
                        End If
                    Else
                        If GerarPartilha = True Then
                            ws_linha = ws_linha & "[ICMSUFDest" & Format(vIBS + 1, "000") & "]" & vbCrLf

                            ' An exempt "041" item with a zero rate is given the state's ICMS rate
                            ' on the item object itself, so pICMSInter shows a rate.
                            If ItensNotaModelX(vIBS).PercIcms = 0 And ItensNotaModelX(vIBS).Sittributária = "041" Then
                                ItensNotaModelX(vIBS).PercIcms = Estado.Icms
                            End If

                            ws_linha = ws_linha & "vBCUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCUFDest, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "vBCFCPUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCUFDest, "0.00")) & vbCrLf

                            ' The FCP rate comes from the invoice header. It is written only when
                            ' the item has an FCP value, and the base is repeated as vBCFCPUFDest.
                            If ItensNotaModelX(vIBS).vFCPUFDest > 0 Then
                                ws_linha = ws_linha & "pFCPUFDest=" & TrocaPontoVirgula(Format(ClienteModelX.pFCPUFDest, "0.00")) & vbCrLf
                                ws_linha = ws_linha & "vFCPUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vFCPUFDest, "0.00")) & vbCrLf
                            Else
                                ws_linha = ws_linha & "pFCPUFDest=0" & vbCrLf
                                ws_linha = ws_linha & "vFCPUFDest=0" & vbCrLf
                            End If

                            'Aliquota interna do estado destinatario do produto
                            ws_linha = ws_linha & "pICMSUFDest=" & Estado.AliqInterna & vbCrLf

                            'Aliquota interestadual das operações.
                            ws_linha = ws_linha & "pICMSInter=" & FormatNumber(ItensNotaModelX(vIBS).PercIcms, 2) & vbCrLf

                            ws_linha = ws_linha & "pICMSInterPart=100" & vbCrLf

                            ws_linha = ws_linha & "vICMSUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vICMSUFDest, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "vICMSUFRemet=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vICMSUFRemet, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "vICMSDif=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).DifICMS, "0.00")) & vbCrLf

                        End If

                    End If

                End If

                'NÃO CALCULAR PARTILHA, POREM SOMAR A NOTA PRINCIPAL PARA ENVIAR NA FATURA OS VALORES TOTAIS.
                If CalcularPartilhaComplementar = True Then
                    ' This section is written independently of the partilha branch above. Its
                    ' vICMSUFDest is always 0, while the remittance value and the difference are
                    ' still sent.
                    ws_linha = ws_linha & "[ICMSUFDest" & Format(vIBS + 1, "000") & "]" & vbCrLf
                    ws_linha = ws_linha & "vBCUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCUFDest, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "vBCFCPUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vBCUFDest, "0.00")) & vbCrLf

                    If ItensNotaModelX(vIBS).vFCPUFDest > 0 Then
                        ws_linha = ws_linha & "pFCPUFDest=" & TrocaPontoVirgula(Format(ClienteModelX.pFCPUFDest, "0.00")) & vbCrLf
                        ws_linha = ws_linha & "vFCPUFDest=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vFCPUFDest, "0.00")) & vbCrLf

                    Else
                        ws_linha = ws_linha & "pFCPUFDest=0" & vbCrLf
                        ws_linha = ws_linha & "vFCPUFDest=0" & vbCrLf
                    End If

                    ' The item's FCP and destination base are added onto the invoice object. The
                    ' [total] section and the partilha Obs message read those fields later, so
                    ' their values grow with each item processed here.
                    ClienteModelX.vFCPUFDest = ClienteModelX.vFCPUFDest + ItensNotaModelX(vIBS).vFCPUFDest
                    ClienteModelX.BaseIcms = ClienteModelX.BaseIcms + ItensNotaModelX(vIBS).vBCUFDest

                    ws_linha = ws_linha & "pICMSUFDest=" & Estado.AliqInterna & vbCrLf

                    ws_linha = ws_linha & "pICMSInter=" & FormatNumber(ItensNotaModelX(vIBS).PercIcms, 2) & vbCrLf
                    ws_linha = ws_linha & "pICMSInterPart=100" & vbCrLf

                    ws_linha = ws_linha & "vICMSUFDest=0" & vbCrLf
                    ws_linha = ws_linha & "vICMSUFRemet=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).vICMSUFRemet, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "vICMSDif=" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).DifICMS, "0.00")) & vbCrLf
                End If

                ws_linha = ws_linha & vbCrLf

                ' The IPI section is written unless ImprimirIPI is "N". Its enquadramento code is
                ' fixed at 999, and the values come from the item row.
                If Fu_le_Meuini("NotaFiscal", "ImprimirIPI", 3).Trim.ToUpper <> "N" Then
                    ws_linha = ws_linha & "[IPI" & Format(vIBS + 1, "000") & "]" & vbCrLf
                    ws_linha = ws_linha & "CST = " & ItensNotaModelX(vIBS).SitTribIpi & vbCrLf
                    ws_linha = ws_linha & "clEnq =" & vbCrLf
                    ws_linha = ws_linha & "CNPJProd =" & vbCrLf
                    ws_linha = ws_linha & "cSelo =" & vbCrLf
                    ws_linha = ws_linha & "qSelo =" & vbCrLf
                    ws_linha = ws_linha & "cEnq =999" & vbCrLf
                    ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).BaseIpi, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "qUnid =" & vbCrLf
                    ws_linha = ws_linha & "vUnid =" & vbCrLf
                    ws_linha = ws_linha & "pIPI =" & FormatNumber(ItensNotaModelX(vIBS).PerIpi, 2) & vbCrLf
                    ws_linha = ws_linha & "vIPI = " & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).ValIpi, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                End If

                If Trim(Fu_le_Meuini("Produtos", "pis", 10)) <> "" Then

                    Dim ws_percPis As String
                    Dim ws_vPisProd As Decimal

                    If ws_cstPis = "S" Then
                        ' The rate is read from NotaFiscal/pis, which is a different key from the
                        ' Produtos/pis switch above. When it is blank a warning is shown and no
                        ' PIS section is written for the item.
                        ws_percPis = Trim(Fu_le_Meuini("NotaFiscal", "pis", 10))
                        If ws_percPis.Trim = "" Then
                            MsgBox("Verificar aliquota de PIS/Cofins.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                            ws_percPis = 0
                        Else
                            ws_vPisProd = FormatNumber(ItensNotaModelX(vIBS).Total * ws_percPis / 100, 2)
                            ' The PIS total sent in [total] is the sum of the stored ValPis
                            ' values, not of the rate computed on the line above.
                            ws_TotalPis = ws_TotalPis + ItensNotaModelX(vIBS).ValPis

                            ws_linha = ws_linha & "[PIS" & Format(vIBS + 1, "000") & "]" & vbCrLf
                            ws_linha = ws_linha & "CST =" & ItensNotaModelX(vIBS).CSTPis & vbCrLf

                            If ItensNotaModelX(vIBS).ValPis > 0 Then

                                ' The PIS base always subtracts the item discount.
                                ' CobrarFreteNoPis adds the freight and RetirarIcmsPisCofins
                                ' subtracts the ICMS. Example, with total 1000, freight 50,
                                ' discount 20 and ICMS 120: both switches on gives 910, only
                                ' freight gives 1030, only ICMS removal gives 860, and neither
                                ' gives 980.
                                If Fu_le_Meuini("NotaFiscal", "RetirarIcmsPisCofins", 3).Trim.ToUpper = "S" Then
                                    If Fu_le_Meuini("NotaFiscal", "CobrarFreteNoPis", 3).Trim.ToUpper = "S" Then
                                        'redução de pis/cofins do valor do icms (solicitação da contabilidade)
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format((ItensNotaModelX(vIBS).Total + ItensNotaModelX(vIBS).rateioFrete - ItensNotaModelX(vIBS).desconto) - ItensNotaModelX(vIBS).ValIcms, "0.00")) & vbCrLf
                                    Else
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format((ItensNotaModelX(vIBS).Total - ItensNotaModelX(vIBS).desconto) - ItensNotaModelX(vIBS).ValIcms, "0.00")) & vbCrLf
                                    End If
                                Else
                                    If Fu_le_Meuini("NotaFiscal", "CobrarFreteNoPis", 3).Trim.ToUpper = "S" Then
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Total + ItensNotaModelX(vIBS).rateioFrete - ItensNotaModelX(vIBS).desconto, "0.00")) & vbCrLf
                                    Else
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Total - ItensNotaModelX(vIBS).desconto, "0.00")) & vbCrLf
                                    End If
                                End If

                                ' pPIS is written as the configured text without reformatting.
                                ' vPIS uses two decimals through TrocaPontoVirgula.
                                ws_linha = ws_linha & "pPIS =" & ws_percPis & vbCrLf
                                ws_linha = ws_linha & "qBCProd =" & vbCrLf
                                ws_linha = ws_linha & "vAliqProd =" & vbCrLf
                                ws_linha = ws_linha & "vPIS =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).ValPis, "0.00")) & vbCrLf
                            Else
                                ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                                ws_linha = ws_linha & "pPIS =" & FormatNumber(0, 2) & vbCrLf
                                ws_linha = ws_linha & "qBCProd =" & vbCrLf
                                ws_linha = ws_linha & "vAliqProd =" & vbCrLf
                                ws_linha = ws_linha & "vPIS =" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                            End If
                        End If

                        ws_linha = ws_linha & vbCrLf

                    Else
                        ws_percPis = 0
                        ws_TotalPis = 0

                    End If

                    Dim ws_percCofins As String
                    Dim ws_VCOFINSProd As Decimal

                    ' COFINS follows the same steps as PIS, with the rate from NotaFiscal/cofins
                    ' and totals summed from ValCofins. Here the rate and value are written
                    ' through FormatNumber rather than TrocaPontoVirgula.
                    If ws_cstCofins = "S" Then

                        ws_percCofins = Trim(Fu_le_Meuini("NotaFiscal", "cofins", 10))
                        If ws_percCofins.Trim = "" Then
                            MsgBox("Verificar aliquota de PIS/Cofins.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                            ws_percCofins = 0
                        Else
                            ws_VCOFINSProd = FormatNumber(ItensNotaModelX(vIBS).Total * ws_percCofins / 100, 2)
                            ws_TotalCofins = ws_TotalCofins + ItensNotaModelX(vIBS).ValCofins

                            ws_linha = ws_linha & "[COFINS" & Format(vIBS + 1, "000") & "]" & vbCrLf
                            ws_linha = ws_linha & "CST =" & ItensNotaModelX(vIBS).CSTCofins & vbCrLf

                            If ItensNotaModelX(vIBS).ValCofins > 0 Then

                                If Fu_le_Meuini("NotaFiscal", "RetirarIcmsPisCofins", 3).Trim.ToUpper = "S" Then
                                    If Fu_le_Meuini("NotaFiscal", "CobrarFreteNoPis", 3).Trim.ToUpper = "S" Then
                                        'REDUÇÃO DE PIS E COFINS DO VALOR DO ICMS (solicitação da contabilidade)
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format((ItensNotaModelX(vIBS).Total + ItensNotaModelX(vIBS).rateioFrete - ItensNotaModelX(vIBS).desconto) - ItensNotaModelX(vIBS).ValIcms, "0.00")) & vbCrLf
                                    Else
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format((ItensNotaModelX(vIBS).Total - ItensNotaModelX(vIBS).desconto) - ItensNotaModelX(vIBS).ValIcms, "0.00")) & vbCrLf
                                    End If
                                Else
                                    If Fu_le_Meuini("NotaFiscal", "CobrarFreteNoPis", 3).Trim.ToUpper = "S" Then
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Total + ItensNotaModelX(vIBS).rateioFrete - ItensNotaModelX(vIBS).desconto, "0.00")) & vbCrLf
                                    Else
                                        ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(ItensNotaModelX(vIBS).Total - ItensNotaModelX(vIBS).desconto, "0.00")) & vbCrLf
                                    End If
                                End If

                                ws_linha = ws_linha & "pCOFINS =" & FormatNumber(ws_percCofins, 2) & vbCrLf
                                ws_linha = ws_linha & "qBCProd =" & vbCrLf
                                ws_linha = ws_linha & "vAliqProd =" & vbCrLf
                                ws_linha = ws_linha & "vCOFINS =" & FormatNumber(ItensNotaModelX(vIBS).ValCofins, 2) & vbCrLf
                            Else
                                ws_linha = ws_linha & "vBC =" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                                ws_linha = ws_linha & "pCOFINS =" & FormatNumber(0, 2) & vbCrLf
                                ws_linha = ws_linha & "qBCProd =" & vbCrLf
                                ws_linha = ws_linha & "vAliqProd =" & vbCrLf
                                ws_linha = ws_linha & "vCOFINS =" & FormatNumber(0, 2) & vbCrLf
                            End If
                        End If

                        ws_linha = ws_linha & vbCrLf

                    Else
                        ws_percCofins = 0
                        ws_TotalCofins = 0
                    End If

                End If

                ValorRepasseRPA = 0

                ' This part runs only when RetornoRPA holds text. It appends pipe-delimited H, I,
                ' M, N, Q and S lines instead of INI sections.
                If Trim(RetornoRPA) <> "" Then

                    ' The user types a unit value, which is multiplied by the item quantity. An
                    ' empty or non-numeric answer cannot be converted to Decimal and raises an
                    ' exception.
                    ValorRepasseRPA = InputBox("Informe Valor Ref  Nota Fiscal de Retorno: ", , )

                    ValorRepasseTotal = ValorRepasseRPA * ItensNotaModelX(vIBS).Qtde
                    NumItem = NumItem + 1

                    ws_linha = ws_linha & "H|" & NumItem & "|" & vbCrLf

                    'XPED;NITEM;QTD XPED;VALREF;VALTOTALPROD;QTDCONV;UMCONV;UCOM
                    ws_linha = ws_linha & "I|" & estoque_referenciaX & "||" & Trim(SubstituiAcentos(ItensNotaModelX(vIBS).Descrição)) & DescCodCliente & "|" & ClassificaçãoFiscalModelX.Descricao & "|||" & RetornoRPA & "|" & Trim(ProdutoModelX.estoque_unidade) & "|" & TrocaPontoVirgula(FormatNumber(ItensNotaModelX(vIBS).Qtde, 4)) & "|" & TrocaPontoVirgula(FormatNumber(ValorRepasseRPA, 4)) & "|" & TrocaPontoVirgula(FormatNumber(ValorRepasseTotal, 2)) & "||" & Trim(ProdutoModelX.estoque_unidade) & "|" & TrocaPontoVirgula(FormatNumber(ItensNotaModelX(vIBS).Qtde, 4)) & "|" & TrocaPontoVirgula(FormatNumber(ValorRepasseRPA, 4)) & "|||" & vbCrLf

                    ws_linha = ws_linha & "M" & vbCrLf

                    ws_linha = ws_linha & "N" & vbCrLf

                    'N02|Origem|SitTers|ModBCIcms|BaseIcms|percIcms|valorIcms
                    ws_linha = ws_linha & "N02|" & Mid(ItensNotaModelX(vIBS).SitTrib, 1, 1) & "|" & Mid(ItensNotaModelX(vIBS).SitTrib, 2, 2) & "|3|" & TrocaPontoVirgula(FormatNumber(ItensNotaModelX(vIBS).BaseIcms, 2)) & "|" & TrocaPontoVirgula(FormatNumber(ItensNotaModelX(vIBS).PercIcms, 2)) & "|" & TrocaPontoVirgula(TrocaPontoVirgula(FormatNumber(ItensNotaModelX(vIBS).ValIcms, 2))) & vbCrLf

                    ws_linha = ws_linha & "Q" & vbCrLf
                    ws_linha = ws_linha & "Q05|99|0.00|" & vbCrLf
                    ws_linha = ws_linha & "Q07|0.00|0.00|" & vbCrLf
                    ws_linha = ws_linha & "S" & vbCrLf
                    ws_linha = ws_linha & "S05|99|0.00" & vbCrLf
                    ws_linha = ws_linha & "S07|0.00|0.00" & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                End If

                ' IBS/CBS sections need both the ReformaTributaria switch and CalcularIBSCBS. All
                ' rates and values come precomputed on the item row.
                If Fu_le_Meuini("Produtos", "ReformaTributaria", 3).Trim.ToUpper = "S" And CalcularIBSCBS Then

                    ws_linha = ws_linha & "[IBSCBS" & Format(vIBS + 1, "000") & "]" & vbCrLf

                    ws_linha = ws_linha & "CST=" & ItensNotaModelX(vIBS).IBSCBS_CST & vbCrLf

                    ws_linha = ws_linha & "cClassTrib =" & ItensNotaModelX(vIBS).IBSCBS_cClassTrib & vbCrLf

                    ws_linha = ws_linha & vbCrLf

                    ws_linha = ws_linha & "[gIBSCBS" & Format(vIBS + 1, "000") & "]" & vbCrLf

                    ' The IBS/CBS base is the item total. The vIBS written in this group is the
                    ' state portion only; the municipal portion goes in its own group below.
                    ws_linha = ws_linha & "vBC=" & FormatNumber(ItensNotaModelX(vIBS).Total, 2) & vbCrLf

                    ws_linha = ws_linha & "vIBS=" & FormatNumber(ItensNotaModelX(vIBS).IBSUF_vIBSUF, 2) & vbCrLf

                    ws_linha = ws_linha & vbCrLf

                    ws_linha = ws_linha & "[gIBSUF" & Format(vIBS + 1, "000") & "]" & vbCrLf

                    ws_linha = ws_linha & "pIBSUF=" & FormatNumber(ItensNotaModelX(vIBS).IBSUF_pIBSUF, 2) & vbCrLf
                    ws_linha = ws_linha & "vIBSUF=" & FormatNumber(ItensNotaModelX(vIBS).IBSUF_vIBSUF, 2) & vbCrLf
                    ws_linha = ws_linha & "pDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDevTrib=0" & vbCrLf
                    ws_linha = ws_linha & "pRedAliq=0" & vbCrLf
                    ws_linha = ws_linha & "pAliqEfet=0" & vbCrLf

                    ws_linha = ws_linha & vbCrLf

                    ws_linha = ws_linha & "[gIBSMun" & Format(vIBS + 1, "000") & "]" & vbCrLf

                    ws_linha = ws_linha & "pIBSMun=" & FormatNumber(ItensNotaModelX(vIBS).IBSMun_pIBSMun, 2) & vbCrLf
                    ws_linha = ws_linha & "vIBSMun=" & FormatNumber(ItensNotaModelX(vIBS).IBSMun_vIBSMun, 2) & vbCrLf

                    ws_linha = ws_linha & "pDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDevTrib=0" & vbCrLf
                    ws_linha = ws_linha & "pRedAliq=0" & vbCrLf
                    ws_linha = ws_linha & "pAliqEfet=0" & vbCrLf

                    ws_linha = ws_linha & vbCrLf

                    ws_linha = ws_linha & "[gCBS" & Format(vIBS + 1, "000") & "]" & vbCrLf

                    ws_linha = ws_linha & "pCBS=" & FormatNumber(ItensNotaModelX(vIBS).CBS_pCBS, 2) & vbCrLf
                    ws_linha = ws_linha & "vCBS=" & FormatNumber(ItensNotaModelX(vIBS).CBS_vCBS, 2) & vbCrLf
                    ws_linha = ws_linha & "pDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDif=0" & vbCrLf
                    ws_linha = ws_linha & "vDevTrib=0" & vbCrLf
                    ws_linha = ws_linha & "pRedAliq=0" & vbCrLf
                    ws_linha = ws_linha & "pAliqEfet=0" & vbCrLf

                    ws_linha = ws_linha & vbCrLf

                End If

            Next vIBS

            ' The IBS/CBS totals are read from the invoice header rather than summed from the
            ' items written above. The selective tax total is fixed at zero.
            If Fu_le_Meuini("Produtos", "ReformaTributaria", 3).Trim.ToUpper = "S" And CalcularIBSCBS Then

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[ISTot]" & vbCrLf
                ws_linha = ws_linha & "vIS=0" & vbCrLf

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[IBSCBSTot]" & vbCrLf
                ws_linha = ws_linha & "vBCIBSCBS=" & FormatNumber(ClienteModelX.IBSCBS_vBCIBSCBS, 2) & vbCrLf

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[gIBS]" & vbCrLf

                ws_linha = ws_linha & "vIBS=" & FormatNumber(ClienteModelX.IBS_vIBS, 2) & vbCrLf
                ws_linha = ws_linha & "vCredPres=0" & vbCrLf
                ws_linha = ws_linha & "vCredPresCondSus=0" & vbCrLf

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[gIBSUFTot]" & vbCrLf
                ws_linha = ws_linha & "vDif=0" & vbCrLf
                ws_linha = ws_linha & "vDevTrib=0" & vbCrLf

                ws_linha = ws_linha & "vIBSUF=" & FormatNumber(ClienteModelX.IBSUFTot_vIBSUF, 2) & vbCrLf

                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[gIBSMunTot]" & vbCrLf

                ws_linha = ws_linha & "vDif=0" & vbCrLf
                ws_linha = ws_linha & "vDevTrib=0" & vbCrLf

                ws_linha = ws_linha & "vIBSMun=" & FormatNumber(ClienteModelX.IBSMunTot_vIBSMun, 2) & vbCrLf
                ws_linha = ws_linha & vbCrLf

                ws_linha = ws_linha & "[gCBSTot]" & vbCrLf
                ws_linha = ws_linha & "vDif=0" & vbCrLf
                ws_linha = ws_linha & "vDevTrib=0" & vbCrLf

                ws_linha = ws_linha & "vCBS=" & FormatNumber(ClienteModelX.CBSTot_vCBS, 2) & vbCrLf
                ws_linha = ws_linha & "vCredPres=0" & vbCrLf

                ws_linha = ws_linha & vbCrLf

            End If

            ws_linha = ws_linha & "[total]" & vbCrLf

            ' Header ICMS base and value are sent only when the invoice has an ICMS value;
            ' otherwise both are zero.
            If ClienteModelX.ValorIcms > 0 Then
                ws_linha = ws_linha & "vBC=" & TrocaPontoVirgula(Format(ClienteModelX.BaseIcms, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vICMS =" & TrocaPontoVirgula(Format(ClienteModelX.ValorIcms, "0.00")) & vbCrLf
            Else
                ws_linha = ws_linha & "vBC=" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
                ws_linha = ws_linha & "vICMS =" & TrocaPontoVirgula(Format(0, "0.00")) & vbCrLf
            End If

            ws_linha = ws_linha & "vICMSDeson=" & Format(0, "0.00") & vbCrLf

            ws_linha = ws_linha & "vBCST=" & TrocaPontoVirgula(Format(ClienteModelX.BaseSubst, "0.00")) & vbCrLf
            ws_linha = ws_linha & "vST=" & TrocaPontoVirgula(Format(ClienteModelX.IcmSubst, "0.00")) & vbCrLf
            ' vProd is the stored product total plus ValorRepasseTotal, which stays zero unless
            ' the repasse part ran, minus ws_totbase_icms. It is written without
            ' TrocaPontoVirgula.
            ws_linha = ws_linha & "vProd=" & Format(ClienteModelX.TotalProdutos + ValorRepasseTotal - ws_totbase_icms, "0.00") & vbCrLf
            ws_linha = ws_linha & "vFrete=" & TrocaPontoVirgula(Format(ClienteModelX.Frete, "0.00")) & vbCrLf

            ws_linha = ws_linha & "vSeg=" & Format(0, "0.00") & vbCrLf

            ws_linha = ws_linha & "vDesc=" & TrocaPontoVirgula(Format(ClienteModelX.Desconto, "0.00")) & vbCrLf
            ws_linha = ws_linha & "vII=0" & vbCrLf
            ws_linha = ws_linha & "vIPI=" & TrocaPontoVirgula(Format(ClienteModelX.ValorIpi, "0.00")) & vbCrLf
            ws_linha = ws_linha & "vIPIDevol=" & TrocaPontoVirgula(Format(ClienteModelX.vIPIDevolvido, "0.00")) & vbCrLf
            ' PIS and COFINS totals are the loop sums. vNF is the stored TotalNota concatenated
            ' as-is.
            ws_linha = ws_linha & "vPIS=" & Format(ws_TotalPis, "0.00") & vbCrLf
            ws_linha = ws_linha & "vCOFINS=" & Format(ws_TotalCofins, "0.00") & vbCrLf
            ws_linha = ws_linha & "vOutro=" & Format(ClienteModelX.Despesa, "0.00") & vbCrLf
            ws_linha = ws_linha & "vFCPST=" & Format(ClienteModelX.vFCPST, "0.00") & vbCrLf
            ws_linha = ws_linha & "vFCPSTRet=" & Format(ClienteModelX.vFCPSTRet, "0.00") & vbCrLf
            ws_linha = ws_linha & "vNF=" & ClienteModelX.TotalNota & vbCrLf
            ws_linha = ws_linha & "vTotTrib=" & Trim(Format(ClienteModelX.vTotTrib, "0.00")) & vbCrLf

            ' ZerarCest "S" sends zero FCP and remittance totals. Exports send only the product
            ' and note values. Every other case adds the FCP and partilha totals, which depend on
            ' the issuer's state.
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ZerarCest", 20))) = "S" Then
                ws_linha = ws_linha & "vFCPUFDest=0" & vbCrLf
                ws_linha = ws_linha & "vICMSUFRemet=0" & vbCrLf
                ws_linha = ws_linha & "ValorProduto=" & Format(ClienteModelX.TotalProdutos + ValorRepasseTotal - ws_totbase_icms, "0.00") & vbCrLf
                ws_linha = ws_linha & "ValorNota=" & ClienteModelX.TotalNota & vbCrLf
                ws_linha = ws_linha & vbCrLf

            ElseIf IdDest = "3" Then
                ws_linha = ws_linha & "ValorProduto=" & Format(ClienteModelX.TotalProdutos + ValorRepasseTotal - ws_totbase_icms, "0.00") & vbCrLf
                ws_linha = ws_linha & "ValorNota=" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                ws_linha = ws_linha & vbCrLf
            Else

                ' For an RJ issuer only vFCP is written, and both branches write the same value.
                ' For other issuers the destination FCP base is taken from BaseSubst.
                If Empresas.Estado.Trim.ToUpper = "RJ" Then

                    If TelefonesX.Estado = Empresas.Estado.Trim Then
                        ws_linha = ws_linha & "vFCP=" & TrocaPontoVirgula(Format(ClienteModelX.vFCPUFDest, "0.00")) & vbCrLf
                    Else
                        ws_linha = ws_linha & "vFCP=" & TrocaPontoVirgula(Format(ClienteModelX.vFCPUFDest, "0.00")) & vbCrLf
                    End If

                Else
                    ws_linha = ws_linha & "vBCFCPUFDest=" & TrocaPontoVirgula(Format(ClienteModelX.BaseSubst, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "vFCPUFDest=" & TrocaPontoVirgula(Format(ClienteModelX.vFCPUFDest, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "vICMSUFDest=" & TrocaPontoVirgula(Format(ClienteModelX.vICMSUFDest, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "vICMSUFRemet=" & TrocaPontoVirgula(Format(ClienteModelX.vICMSUFRemet, "0.00")) & vbCrLf
                End If
                ws_linha = ws_linha & "ValorProduto=" & Format(ClienteModelX.TotalProdutos + ValorRepasseTotal - ws_totbase_icms, "0.00") & vbCrLf
                ws_linha = ws_linha & "ValorNota=" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                ws_linha = ws_linha & vbCrLf

            End If

            ' Model 65 sends only the freight mode 9. Other models write the carrier data from the
            ' form.
            If Mid(ComboModelo.Text, 1, 2) = "65" Then
                ws_linha = ws_linha & "[Transportador]" & vbCrLf
                ws_linha = ws_linha & "modFrete = 9" & vbCrLf
            Else
                ws_linha = ws_linha & "[Transportador]" & vbCrLf
                ' The blank test is on the invoice tipo, not on TipoFrete. A blank tipo forces
                ' mode 0, and otherwise TipoFrete is used.
                If Trim(ClienteModelX.tipo) = "" Then
                    ws_linha = ws_linha & "modFrete = 0" & vbCrLf
                Else
                    ws_linha = ws_linha & "modFrete =" & Trim(ClienteModelX.TipoFrete) & vbCrLf
                End If
                ws_linha = ws_linha & "CNPJCPF=" & Mid(EliminaPontoseBarras(TranspCNPJ.Text & " "), 1, 14) & vbCrLf
                ws_linha = ws_linha & "xNome=" & SubstituiAcentos(ComboTransportadora.Text & " ") & vbCrLf
                ws_linha = ws_linha & "IE=" & vbCrLf
                ws_linha = ws_linha & "xEnder=" & SubstituiAcentos(TranspEndereço.Text & " ") & vbCrLf
                ws_linha = ws_linha & "xMun=" & SubstituiAcentos(TranspCidade.Text & " ").Trim & vbCrLf
                ws_linha = ws_linha & "UF=" & TranspUF.Text & vbCrLf
                ws_linha = ws_linha & "cMunFG=" & vbCrLf

                ' Plate and plate state are written only when a plate is typed. The plate state is
                ' the carrier's state.
                If TranspPlaca.Text.Trim <> "" Then
                    ws_linha = ws_linha & "Placa=" & TranspPlaca.Text.ToUpper & vbCrLf
                    ws_linha = ws_linha & "UFPlaca=" & TranspUF.Text & vbCrLf
                End If

                ws_linha = ws_linha & "vServ=0" & vbCrLf
                ws_linha = ws_linha & "vBCRet=0" & vbCrLf
                ws_linha = ws_linha & "pICMSRet=0" & vbCrLf
                ws_linha = ws_linha & "vICMSRet=0" & vbCrLf
                ws_linha = ws_linha & "CFOP=" & vbCrLf
                ws_linha = ws_linha & "RNTC=" & vbCrLf
                ws_linha = ws_linha & "vagao=" & vbCrLf
                ws_linha = ws_linha & "balsa=" & vbCrLf
                ws_linha = ws_linha & vbCrLf

                Dim ws_pesob As String
                Dim ws_pesol As String

                If IsDBNull(ClienteModelX.PesoBruto) Then
                    ws_pesob = ""
                Else
                    ' Weights have their decimal point replaced by a comma. The net weight comes
                    ' from the form field and the gross weight from the invoice.
                    ws_pesob = ClienteModelX.PesoBruto.Replace(".", ",")
                End If

                If Trim(PesoLiquido.Text) = "" Then
                    ws_pesol = ""
                Else
                    ws_pesol = PesoLiquido.Text.Replace(".", ",")
                End If

                ' The form's Quantidade box is rewritten here: blank or "0" becomes empty, and
                ' anything else becomes a whole number. The change stays on screen after the
                ' export.
                If Trim(Quantidade.Text) = "" Or Quantidade.Text = "0" Then
                    Quantidade.Text = ""
                Else
                    Quantidade.Text = TrocaPontoVirgula(FormatNumber(Quantidade.Text, 0))
                End If

                ws_linha = ws_linha & vbCrLf
                ws_linha = ws_linha & "[volume001]" & vbCrLf
                ' Val reads only leading digits, so an empty quantity is written as 0.
                ws_linha = ws_linha & "qVol =" & Val(Quantidade.Text) & vbCrLf
                ws_linha = ws_linha & "esp=" & SubstituiAcentos(Trim(ClienteModelX.EspécieVolume & " ")) & vbCrLf
                ws_linha = ws_linha & "marca=" & SubstituiAcentos(Trim(ClienteModelX.MarcaVolume & " ")) & vbCrLf
                ws_linha = ws_linha & "nVol=" & Trim(ClienteModelX.NúmeroVolume) & " " & vbCrLf
                ws_linha = ws_linha & "pesoL=" & ws_pesol & vbCrLf
                ws_linha = ws_linha & "pesoB=" & ws_pesob & vbCrLf

                ws_linha = ws_linha & vbCrLf

            End If

            ' When Recriar is off, ListaPedidos must hold at least one order.
            If Recriar = True Then
                ' The invoice's own observation is used when recreating, and the first order's
                ' observation otherwise.
                Call VerificarMensagens(ClienteModelX.Obs)
            Else
                Call VerificarMensagens(ListaPedidos.Item(0).obs)
            End If

            ' ws_TotalPago adds up every title, advance payments included. The [Fatura] values and
            ' the type 99 payment read it.
            ws_TotalPago = 0

            Dim PP As Integer

            If Not FinanceiroModelX Is Nothing Then

                ' Form of payment 14 produces [Duplicata] sections, except when the condition text
                ' contains A VISTA or ATO. In that case the titles only go into Obs.
                If Mid(ComboFormaPagto.Text, 1, 2) = "14" Then

                    If (ComboCondPagto.Text.ToUpper.Contains("A VISTA") Or ComboCondPagto.Text.ToUpper.Contains("ATO")) Then
                        If Trim(Fu_le_Meuini("notafiscal", "ImprimirDuplicataObs", 3)).ToUpper = "S" Then
                            Obs = Obs & "Duplicata(s): "
                        End If

                        For PP = 0 To FinanceiroModelX.Count - 1

                            ' A title whose 9th character is "S" is treated as an advance payment
                            ' ("Sinal"). It is listed in Obs, gets no duplicata section, and still
                            ' counts toward ws_TotalPago.
                            If Mid(FinanceiroModelX(PP).NumeroTitulo, 9, 1) = "S" Then
                                Obs = Obs & " Sinal R$ " & FinanceiroModelX(PP).Valor & " "
                            Else
                                If Trim(Fu_le_Meuini("notafiscal", "ImprimirDuplicataObs", 3)).ToUpper = "S" Then
                                    Obs = Obs & FinanceiroModelX(PP).NumeroTitulo & " - " & FinanceiroModelX(PP).Vencimento & " - " & Format(FinanceiroModelX(PP).Valor, "0.00") & " / "
                                End If
                            End If

                            ws_TotalPago = ws_TotalPago + FinanceiroModelX(PP).Valor
                        Next

                    Else

                        If Trim(Fu_le_Meuini("notafiscal", "ImprimirDuplicataObs", 3)).ToUpper = "S" Then
                            Obs = Obs & "Duplicata(s): "
                        End If

                        For PP = 0 To FinanceiroModelX.Count - 1

                            If Mid(FinanceiroModelX(PP).NumeroTitulo, 9, 1) = "S" Then
                                Obs = Obs & " Sinal R$ " & FinanceiroModelX(PP).Valor & " "
                            Else
                                ' nDup follows the title's list position, so an advance payment
                                ' leaves a gap in the numbering.
                                ws_linha = ws_linha & "[Duplicata" & Format(PP + 1, "000") & "]" & vbCrLf
                                ws_linha = ws_linha & "nDup =" & Format(PP + 1, "000") & vbCrLf
                                ws_linha = ws_linha & "dVenc =" & FinanceiroModelX(PP).Vencimento & vbCrLf
                                ws_linha = ws_linha & "vDup =" & TrocaPontoVirgula(Format(FinanceiroModelX(PP).Valor, "0.00")) & vbCrLf
                                ws_linha = ws_linha & vbCrLf

                                If Trim(Fu_le_Meuini("notafiscal", "ImprimirDuplicataObs", 3)).ToUpper = "S" Then
                                    Obs = Obs & FinanceiroModelX(PP).NumeroTitulo & " - " & FinanceiroModelX(PP).Vencimento & " - " & Format(FinanceiroModelX(PP).Valor, "0.00") & " / "
                                End If

                            End If

                            ws_TotalPago = ws_TotalPago + FinanceiroModelX(PP).Valor

                        Next

                        ' If the titles do not add up to TotalNota, [Fatura] reports the titles'
                        ' sum. Example: note 1000 with titles 400 and 500 gives vLiq 900 and vOrig
                        ' 900 plus discount. Otherwise vOrig is TotalNota plus discount and vLiq
                        ' is TotalNota.
                        If ClienteModelX.TotalNota <> ws_TotalPago Then
                            ws_linha = ws_linha & "[Fatura]" & vbCrLf
                            ' After the For loop PP equals the number of titles, so three titles
                            ' give nFat 003.
                            ws_linha = ws_linha & "nFat =" & Format((PP), "000") & vbCrLf
                            ws_linha = ws_linha & "vOrig =" & TrocaPontoVirgula(Format(ws_TotalPago + ClienteModelX.Desconto, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "vDesc=" & Format(ClienteModelX.Desconto, "0.00") & vbCrLf
                            ws_linha = ws_linha & "vLiq =" & TrocaPontoVirgula(Format(ws_TotalPago, "0.00")) & vbCrLf
                        Else
                            ws_linha = ws_linha & "[Fatura]" & vbCrLf
                            ws_linha = ws_linha & "nFat =" & Format((PP), "000") & vbCrLf
                            ws_linha = ws_linha & "vOrig =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota + ClienteModelX.Desconto, "0.00")) & vbCrLf
                            ws_linha = ws_linha & "vDesc=" & Format(ClienteModelX.Desconto, "0.00") & vbCrLf
                            ws_linha = ws_linha & "vLiq =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf

                        End If

                    End If

                Else

                    ' Other forms of payment create no billing sections. The form and the due
                    ' dates can be added to Obs, controlled by ImprimirFormaPagto and
                    ' ImprimirVencimentos.
                    If Trim(Fu_le_Meuini("notafiscal", "ImprimirFormaPagto", 3)).ToUpper = "S" Then
                        Obs = Obs & " Forma de Pagamento: " & ComboFormaPagto.Text & " "
                    End If

                    If Trim(Fu_le_Meuini("notafiscal", "ImprimirVencimentos", 3)).ToUpper = "S" Then

                        For PP = 0 To FinanceiroModelX.Count - 1

                            If Mid(FinanceiroModelX(PP).NumeroTitulo, 9, 1) = "S" Then
                                Obs = Obs & " Sinal R$ " & FinanceiroModelX(PP).Valor & " "
                            Else
                                Obs = Obs & FinanceiroModelX(PP).NumeroTitulo & " - " & FinanceiroModelX(PP).Vencimento & " - " & Format(FinanceiroModelX(PP).Valor, "0.00") & " / "
                            End If

                            ws_TotalPago = ws_TotalPago + FinanceiroModelX(PP).Valor
                        Next

                    End If

                End If

            End If

            ws_linha = ws_linha & vbCrLf

            ws_linha = ws_linha & "[PAG001]" & vbCrLf

            ' Purpose 4 sends the chosen payment type with zero payment and zero change. xPag is
            ' the combo text from its 6th character onward, except for type 90, which leaves it
            ' empty.
            If Mid(comboFinalidade.Text, 1, 1) = "4" Then
                ws_linha = ws_linha & "tpag =" & Mid(ComboFormaPagto.Text, 1, 2) & vbCrLf
                ws_linha = ws_linha & "vPag =0,00" & vbCrLf
                ws_linha = ws_linha & "vTroco =0,00" & vbCrLf

                If Mid(ComboFormaPagto.Text, 1, 2) = "90" Then
                    ws_linha = ws_linha & "xPag=" & vbCrLf
                Else
                    ws_linha = ws_linha & "xPag=" & Mid(ComboFormaPagto.Text.Trim, 6, ComboFormaPagto.Text.Length) & vbCrLf
                End If

                ws_linha = ws_linha & vbCrLf
            Else

                ' Each recognized two-character code pays the full TotalNota. Codes 03 and 04 add
                ' card keys with the indicator 1 or 0 respectively. A code not listed leaves
                ' [PAG001] with no keys.
                If Mid(ComboFormaPagto.Text, 1, 2) = "01" Then
                    ws_linha = ws_linha & "tpag =01" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "02" Then
                    ws_linha = ws_linha & "tpag =02" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "03" Then
                    ws_linha = ws_linha & "tpag =03" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & "indPag =1" & vbCrLf
                    ws_linha = ws_linha & "tpIntegra =2" & vbCrLf
                    ws_linha = ws_linha & "cnpj=" & vbCrLf
                    ws_linha = ws_linha & "tBand=" & vbCrLf
                    ws_linha = ws_linha & "cAut=" & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "04" Then
                    ws_linha = ws_linha & "tpag =04" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf

                    'cnpj (Opcional)
                    'Preencher com CNPJ da credenciadora de cartão de crédito/débito
                    'tBand (Opcional)
                    '01=Visa;
                    '02=Mastercard;
                    '03=American Express;
                    '04=Sorocred;
                    '05=Diners Club;
                    '06=Elo;
                    '07=Hipercard;
                    '08=Aura;
                    '09=Cabal;
                    '99=Outros
                    'cAut (Opcional)
                    'Preencher com o número de autorização da operação cartão de crédito/débito.

                    ws_linha = ws_linha & "indPag =0" & vbCrLf
                    ws_linha = ws_linha & "tpIntegra =2" & vbCrLf
                    ws_linha = ws_linha & "cnpj=" & vbCrLf
                    ws_linha = ws_linha & "tBand=" & vbCrLf
                    ws_linha = ws_linha & "cAut=" & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "14" Then
                    ws_linha = ws_linha & "tpag =14" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "15" Then
                    ws_linha = ws_linha & "tpag =15" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "16" Then
                    ws_linha = ws_linha & "tpag =16" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "17" Then
                    ' Combo code 17 is written as payment type 20.
                    ws_linha = ws_linha & "tpag =20" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "18" Then
                    ws_linha = ws_linha & "tpag =18" & vbCrLf
                    ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "90" Then
                    ' Type 90 always sends a zero payment, whether the note is an entry or an
                    ' exit.
                    ws_linha = ws_linha & "tpag =90" & vbCrLf
                    If ws_Entrada = "0" Then
                        ws_linha = ws_linha & "vPag =0.00" & vbCrLf
                    Else

                        'colocado valor zero no pagamento de sinal
                        ws_linha = ws_linha & "vPag =0.00" & vbCrLf

                    End If

                    ws_linha = ws_linha & vbCrLf

                ElseIf Mid(ComboFormaPagto.Text, 1, 2) = "99" Then

                    ws_linha = ws_linha & "tpag =99" & vbCrLf

                    ' Type 99 pays TotalNota, or ws_TotalPago once a repasse value exists. Its
                    ' description comes from FormaDePagamentoOutros, defaulting to OUTROS.
                    If ValorRepasseTotal = 0 Then
                        'imprime normal
                        ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ClienteModelX.TotalNota, "0.00")) & vbCrLf
                    Else
                        ws_linha = ws_linha & "vPag =" & TrocaPontoVirgula(Format(ws_TotalPago, "0.00")) & vbCrLf
                    End If

                    If Fu_le_Meuini("NotaFiscal", "FormaDePagamentoOutros", 100).Trim <> "" Then
                        ws_linha = ws_linha & "xPag=" & Fu_le_Meuini("NotaFiscal", "FormaDePagamentoOutros", 100).Trim & vbCrLf
                    Else
                        ws_linha = ws_linha & "xPag=OUTROS" & vbCrLf
                    End If

                    ws_linha = ws_linha & "vTroco =" & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                End If

                ws_linha = ws_linha & vbCrLf

            End If

            ' When the credit box is ticked and a credit was computed, the credit total is stored
            ' on the invoice row and announced in Obs with its percentage. NFC-e rows are excluded
            ' from the update.
            If ChekPermitirICMS.Checked Then

                If Val(ws_TotalRPA) > 0 Then
                    ' Single quotes in the invoice number are doubled before being placed inside
                    ' the SQL literal.
                    AtualizarFatura("update fatura set ValIcmsAprov='" & ws_TotalRPA & "' where número ='" & Replace(ClienteModelX.Número, "'", "''") & "' and natureza <> 'NFC-e' ")
                    Obs = Obs & " - PERMITE O APROVEITAMENTO DO CREDITO DE ICMS NO VALOR DE R$ " & Format(ws_TotalRPA, "#0.00") & " CORRESPONDENTE A ALIQUOTA DE " & Format(ws_percRpa, "##.00") & " % com base no artigo 23 da LC 123."

                End If
            End If

            If Val(ws_SomaIrpf) > 0 Then
                If Trim(Fu_le_Meuini("notafiscal", "MensagemOperacaoPropria", 3)) <> "N" Then
                    If Val(ws_SomaIrpf) > 0 Then
                        Obs = Obs & " Base de ICMS = R$ " & Format(ws_SomaIrpf, "##0.00") & " "
                        ' Example: an accumulated base of 1000 with the state's ICMS rate 12 gives
                        ' an own-operation ICMS of 120.00 in the message. MensagemOperacaoPropria
                        ' = "N" suppresses it.
                        Obs = Obs & " ICMS Op.Propria = R$ " & Format((ws_SomaIrpf * ws_icms_min) / 100, "##.00")
                    End If
                End If
            End If

            ' The approximate tax message is added only for natures flagged calcularIBPT when the
            ' invoice has a total tax value.
            If Natureza.calcularIBPT = True And ClienteModelX.vTotTrib > 0 Then
                Obs = Obs & " - Valor Aproximado dos Tributos Conforme Lei Nº 12.741/2012 R$ " & Format(ClienteModelX.vTotTrib, "0.00") & " Fonte: IBPT - "
            End If

            ' ObsCest was cleared on entry, so it adds text here only if calls made in between
            ' have filled it.
            If Not ObsCest = "" Then Obs = Obs & ObsCest

            ' With ZerarCest "S", the DIFAL exemption text is added for natures flagged
            ' MensagemDifal whose accent-stripped description does not contain "Transf". The test
            ' is case-sensitive.
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ZerarCest", 20))) = "S" Then
                If InStr(ws_mensagens_nat, "Transf") = 0 Then
                    If Natureza.MensagemDifal Then
                        Obs = Obs & " - A CREDITO FISCAL DE ICMS,IPI E ISS. Desobrigada ao recolhimento do diferencial de aliquota(DIFAL), conforme CAT 008/2016."
                    End If
                End If
            End If

            ' The DIFAL suspension text is added for final consumers only when the company's trade
            ' name contains either of two fixed words.
            If Empresas.Fantasia.ToUpper.Contains("ABASTECE") Or Empresas.Fantasia.ToUpper.Contains("RENOVE") Then
                If IndFinal = "1" Then
                    Obs = Obs & " - Suspensão dos valores referente ao ICMS-DIFAL, por ausência de lei complementar regulamentadora PLP 32/2021, conforme entendimento do STF e Emenda Constitucional 87/2015."
                End If
            End If

            ObsCest = ""

            ' The partilha message is rebuilt after the Obs steps and placed separately at the end
            ' of infCpl. It needs a partilha nature, a ticked consumer box, another state on the
            ' invoice, a positive destination ICMS and ZerarCest not "S".
            If Natureza.CalcularPartilhaICMS = True Then
                If CheckConsumidorFinal.Checked = True And Trim(ClienteModelX.Estado) <> Empresas.Estado.Trim Then
                    If ClienteModelX.vICMSUFDest > 0 Then
                        If UCase(Trim(Fu_le_Meuini("NotaFiscal", "ZerarCest", 20))) <> "S" Then
                            ObsCest = " Valor total do ICMS Partilha UF de destino R$ " & TrocaPontoVirgula(Format(ClienteModelX.vICMSUFDest, "0.00"))
                            If ClienteModelX.vFCPUFDest > 0 Then
                                ObsCest = ObsCest & " Valor total do Fundo de Combate a Pobreza (FCP) R$ " & ClienteModelX.vFCPUFDest
                            End If
                        End If
                    End If
                End If

            End If

            ' When ImprimirTelefoneOBS is "S", every phone listed for the customer is appended to
            ' Obs, each followed by " / ".
            If Fu_le_Meuini("NotaFiscal", "ImprimirTelefoneOBS", 3).Trim.ToUpper = "S" Then
                ListaTelefones = OListaTelefones.ConsultarListaTelefones(ClienteModelX.Cliente)
                If Not ListaTelefones Is Nothing Then
                    Obs = Obs & " - TELEFONES: "
                    For x As Integer = 0 To ListaTelefones.Count - 1
                        Obs = Obs & ListaTelefones(x).Telefone & " / "
                    Next
                End If
            End If

            If ClienteModelY.ObsNota.Trim <> "" Then
                Obs = Obs & " " & ClienteModelY.ObsNota.Trim
            End If

            ' The intermediary's CNPJ and registration come from the Intermediarios record, not
            ' from the combo text.
            If ComboIntermediário.Text.Trim <> "" Then
                ws_linha = ws_linha & "[infIntermed]" & vbCrLf
                ws_linha = ws_linha & "CNPJ=" & Intermediarios.CNPJ & vbCrLf
                ws_linha = ws_linha & "idCadIntTran=" & Intermediarios.empresa.Trim & vbCrLf
                ws_linha = ws_linha & vbCrLf
            End If

            ws_linha = ws_linha & "[DadosAdicionais]" & vbCrLf
            ws_linha = ws_linha & "infCpl="

            ' The purchase order prefix is added only when the order text starts with a positive
            ' number.
            If Val(TxtOrdemCompra.Text.Trim) > 0 Then
                ws_linha = ws_linha & "PEDIDO:OC-" & TxtOrdemCompra.Text.Trim & " "
            End If

            ' AndAlso keeps ListaPedidos from being touched when recreating. In the other case the
            ' first order must exist.
            If Recriar = False AndAlso ListaPedidos.Item(0).Comprador.Trim <> "" Then
                ws_linha = ws_linha & " Nome do Comprador:" & ListaPedidos.Item(0).Comprador.Trim & "-" & ListaPedidos.Item(0).OCDepartamento.Trim & " "
            End If

            ' infCpl is written as one line: the fixed message, a dash, the trimmed Obs, the ICMS
            ' reduction text and the partilha text. Obs is only appended to in this method, so
            ' whatever it held on entry is included too.
            ws_linha = ws_linha & Trim(Fu_le_Meuini("Notafiscal", "MensagemFixa", 900)) & " - " & Trim(Obs) & " " & ws_ObsIcmsRed & " " & ObsCest & vbCrLf
            ws_linha = ws_linha & vbCrLf
            ws_linha = ws_linha & "infAdFisco=" & vbCrLf
            ws_linha = ws_linha & vbCrLf

            If Fu_le_Meuini("NotaFiscal", "VerificarVolumes", 3).Trim.ToUpper = "S" Then

                ' A blank order number on the form is filled from the invoice, and the form keeps
                ' that value afterwards.
                If NumPedido.Text.Trim = "" Then
                    NumPedido.Text = ClienteModelX.Pedido
                End If

                ListaPedidosVolume = OPedidosVolume.ConsultarPedido(Trim(NumPedido.Text))

                If Not ListaPedidosVolume Is Nothing Then

                    SomaCubagem = 0

                    For X As Integer = 0 To ListaPedidosVolume.Count - 1
                        ' Cubage is the sum of width × height × depth over the order's volumes,
                        ' divided by 1000 and written with three decimals. Example: two boxes of
                        ' 50 × 40 × 30 give 120000, written as 120.000 before TrocaPontoVirgula.
                        SomaCubagem = SomaCubagem + ListaPedidosVolume.Item(X).largura * ListaPedidosVolume.Item(X).Altura * ListaPedidosVolume.Item(X).Profundidade
                    Next

                    ws_linha = ws_linha & "[infAdic" & Format("001", "") & "]" & vbCrLf
                    ws_linha = ws_linha & "xCampo=" & "CUBAGEM" & vbCrLf
                    ws_linha = ws_linha & "xTexto=" & TrocaPontoVirgula(FormatNumber(SomaCubagem / 1000, 3)) & vbCrLf
                    ws_linha = ws_linha & vbCrLf

                End If

            End If

            ' Export notes take the departure state and the exit and dispatch locations from the
            ' Empresa record.
            If IdDest = "3" Then
                ws_linha = ws_linha & "[Exporta]" & vbCrLf
                ws_linha = ws_linha & "UFSaidaPais =" & SubstituiAcentos(Empresa.Estado) & vbCrLf
                ws_linha = ws_linha & "xLocExporta =" & SubstituiAcentos(Empresa.Cidade) & vbCrLf
                ws_linha = ws_linha & "xLocDespacho =" & SubstituiAcentos(Empresa.Cidade) & vbCrLf

            End If

            ' ResponsavelTecnico = "S" adds a technical responsible section with fixed values.
            If Fu_le_Meuini("NotaFiscal", "ResponsavelTecnico", 3).Trim.ToUpper = "S" Then
                ws_linha = ws_linha & vbCrLf
                ws_linha = ws_linha & "[infRespTec]" & vbCrLf
                ws_linha = ws_linha & "cnpj=11222333000181" & vbCrLf
                ws_linha = ws_linha & "xContato = Suporte Tecnico" & vbCrLf
                ws_linha = ws_linha & "email = contato@fornecedor.example" & vbCrLf
                ws_linha = ws_linha & "fone = 1100000000" & vbCrLf

            End If

            ' This runs after every use of TotalNota in the text, so it changes only the invoice
            ' object, not the file.
            If ClienteModelX.TotalNota = 0 Then ClienteModelX.TotalNota = ClienteModelX.TotalProdutos

            Dim ws_VlrRateioFrete As Decimal
            Dim ws_NumNotas As Integer

            ValorRep = 0
            ws_VlrRateioFrete = ws_VlrRateioFrete + ws_totnfe
            ws_NumNotas = ws_NumNotas + 1

            Try
                ' The finished text and a path built from App_Path(), the NFE folder and the
                ' trimmed note number go to LogSefaz.log. A failure there is shown as a message
                ' and does not stop the method.
                LogSefaz.log(ws_linha, App_Path() & "\NFE\" & Trim(NúmeroDaNota) & ".txt")
            Catch ex As Exception
                MsgBox("Erro Gerando Arquivo Txt. " & Err.Description)
            Finally
                ' ws_erro is set to 0 in Finally, so it reads 0 after this step even when the text
                ' could not be handed over.
                ws_erro = 0
            End Try
        End If
    End Function

End Class
