Imports System.IO
Imports System.Xml
Imports ModelNFe
Imports ValvoDor


Public Class MontarNota
    ''' <summary>
    ''' Library context passed to every Nota this class creates; the False flag and version 3.10
    ''' stay fixed for the life of the object.
    ''' </summary>
    Public _valvoDor As New ValvoDor.NFeContexto(False, ValvoDor.Versao.NFeVersao.Versao310)
    ''' <summary>
    ''' The note every helper writes into; CriaXmlNfe replaces it at the start of each call, so only
    ''' the latest build is held here.
    ''' </summary>
    Public nfeNota As New ValvoDor.Nota(_valvoDor)
    Dim PastaSistema As String
    ''' <summary>
    ''' Company record loaded once by the constructor; its BancoDeDados path feeds every BllNFe
    ''' class, and its fields fill the emit section and ide.cUF/cMunFG.
    ''' </summary>
    Public empresa As ModelNFe.Empresas
    Public Sub New(ByVal pPastaSistema As String)
        PastaSistema = pPastaSistema
        ' This local variable shadows the field of the same name, which is why the next line needs
        ' Me. to store the result.
        Dim empresa As New BllNFe.Empresas(PastaSistema)
        ' Always loads the company with code "1"; there is no way to choose another company
        ' through this constructor.
        Me.empresa = empresa.ConsultarEmpresaPorCódigo("1")
    End Sub

    ''' <summary>
    ''' Returns the trimmed access key of the saved note. If saving fails, the result is never
    ''' assigned, so the caller receives Nothing. numeroNota is not reassigned here.
    ''' </summary>
    Public Function CriaXmlNfe(ByRef numeroNota As String) As String
        ' A new Nota ensures that fields set by an earlier call, such as duplicates, items or
        ' references, do not leak into this note.
        nfeNota = New ValvoDor.Nota(_valvoDor)
        Dim chave As String
        Dim arquivo As String
        Dim fatura As New BllNFe.Fatura(empresa.BancoDeDados)
        Dim estado As New BllNFe.Estados(empresa.BancoDeDados)
        Dim faturaRef As New BllNFe.FaturaRef(empresa.BancoDeDados)
        ' Recebimento takes the folder rather than the database file: "C:\dados\emp01.mdb" becomes
        ' "C:\dados\".
        Dim pBancoDeDados As String = empresa.BancoDeDados.Replace("emp01.mdb", "")
        Dim recebimento As New BllNFe.Recebimento(pBancoDeDados)
        Dim cliente As New BllNFe.Clientes(empresa.BancoDeDados)
        Dim itensNota As New BllNFe.ItensNota(empresa.BancoDeDados)
        Dim oFatura As New ModelNFe.Fatura
        Dim oEstado As New ModelNFe.Estados
        Dim oListaFatraRef As New List(Of ModelNFe.FaturaRef)
        Dim oListaRecebimento As New List(Of ModelNFe.Recebimento)
        Dim oCliente As New ModelNFe.Clientes
        Dim oListaItens As New List(Of ModelNFe.ItensNota)
        Dim tipPagamento As String
        Dim PastaNota, PastaAutorizado, PastaCancelado As String

        'caputurar os objetos 
        oFatura = fatura.Consultar(numeroNota)
        ' The state is looked up by the invoice's trimmed state abbreviation. Its iest value is
        ' used by MontaIde only when the invoice has ICMS substitution.
        oEstado = CType(estado.ConsultarEstadoPorsigla(Trim(oFatura.Estado)), ModelNFe.Estados)
        oListaFatraRef = faturaRef.Consultar(numeroNota)
        oListaRecebimento = CType(recebimento.ConsultarTítuloPorNúmero(oFatura.Cliente, numeroNota), List(Of ModelNFe.Recebimento))
        oCliente = CType(cliente.ConsultarClientePorCódigo(oFatura.Cliente), ModelNFe.Clientes)
        oListaItens = CType(itensNota.ConsultarItensNota(numeroNota), List(Of ModelNFe.ItensNota))
        'tipo de pagamento a vista, outros, a prazo
        If oListaRecebimento Is Nothing Or oListaRecebimento.Count = 0 Then
            tipPagamento = "2"
        Else
            If oListaRecebimento.Count > 1 Then
                tipPagamento = "1"
            Else
                If oListaRecebimento(0).Vencimento = oListaRecebimento(0).Emissao Then
                    tipPagamento = "0"
                Else
                    tipPagamento = "1"
                End If
            End If
        End If

        ' MontaIde must run first: it sets ide.mod, which the key logic below reads, and it sets
        ' emit.IEST before MontaEmit fills the rest of emit.
        MontaIde(oFatura, oEstado, oListaFatraRef, tipPagamento, empresa)
        MontaEmit(empresa)
        MontaDest(oCliente)

        ' Items are added in list order. MontaDet does not read its number argument, so the order
        ' of AddDet calls is what numbers the items.
        For i As Integer = 0 To oListaItens.Count - 1
            MontaDet(i + 1, oListaItens(i))
        Next

        MontaTotal(oFatura, oListaItens)
        MontaTransp(oFatura)
        ' The invoice number is used as the billing number, and the invoice total is used as both
        ' the original and the net billing value.
        MontaCobranca(oCliente.CodigoCliente, numeroNota, oFatura.TotalNota, oListaRecebimento)
        montarInfAdicional(oFatura)
        montarPag(oFatura)
        montarCscQRcode()

        ' Only PastaNota is used in this method; the authorized and cancelled folders are computed
        ' but not written to.
        PastaNota = App_Path() & "\NFE\"
        PastaAutorizado = App_Path() & "\NFE\XML\Autorizadas\"
        PastaCancelado = App_Path() & "\NFE\XML\Canceladas\"

        Try

            ' The invoice is read again to see whether an access key was already stored. If one
            ' exists, the note keeps that key instead of generating a new one, so a re-emission
            ' keeps its identity.
            Dim oFaturaArq As ModelNFe.Fatura = fatura.Consultar(numeroNota)
            If Trim(oFaturaArq.Chave) <> "" Then
                'eemite propria aplicação ou por causa de um contigencia
                If Mid(nfeNota.ide.mod, 1, 2) = "65" Then
                    ' For model 65, cNF is "00" plus characters 3 to 8 of the number. Example:
                    ' "12345678" gives "00345678". This matches how MontaIde derives nNF.
                    nfeNota.ide.cNF = "00" & Mid(oFatura.Número, 3, 6)
                Else
                    nfeNota.ide.cNF = Trim(oFaturaArq.Número)
                End If

                nfeNota.NotaId = oFaturaArq.Chave
                ' The check digit is the last character of the stored key; it overwrites the 0
                ' that MontaIde placed in ide.cDV.
                nfeNota.ide.cDV = nfeNota.NotaId.Substring(nfeNota.NotaId.Length - 1, 1)
                chave = oFaturaArq.Chave
            Else
                ' With no stored key, the library generates the key from the ide and emit data
                ' already filled in, so this must come after all the helpers have run.
                chave = nfeNota.GerarCodigoDaNota
            End If
            ' Example: key "X" is saved as PastaNota & "X-nfe.xml".
            arquivo = PastaNota & Trim(chave) & "-nfe.xml"
            nfeNota.SalvarNota(arquivo)

            CriaXmlNfe = Trim(chave)
        Catch ex As Exception

            ' Removes whatever file path arquivo holds so a partial note is not left behind, then
            ' shows the error. The function result stays Nothing.
            File.Delete(arquivo)
            MsgBox("Erro MontarNota arquivo Nota : " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End Try
    End Function


    ''' <summary>
    ''' Loads an XML file, appends a Task element with Name and Satus children under its root, saves
    ''' the file and shows a confirmation. Both arguments are trimmed before use.
    ''' </summary>
    Sub xmlAppend(ByVal TaskId As String, ByVal Status As String)
        Dim objXML As New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while it loads.
        objXML.XmlResolver = Nothing
        Dim docName As String = TaskId.ToString().Trim()
        Dim docSatus As String = Status.ToString().Trim()
        objXML.Load("d:   \final.xml")
        Dim rootNode As XmlNode = objXML.DocumentElement
        Dim objElement As XmlElement = objXML.CreateElement("Task")
        Dim objElement1 As XmlElement = objXML.CreateElement("Name")
        objElement1.InnerText = docName
        Dim objElement2 As XmlElement = objXML.CreateElement("Satus")
        objElement2.InnerText = docSatus
        rootNode.AppendChild(objElement)
        objElement.AppendChild(objElement1)
        objElement.AppendChild(objElement2)
        objXML.Save("d:\final.xml")
        MsgBox("Xml File GeneratedUpdated")
    End Sub

#Region "Preencher dados No XMl"
    ''' <summary>
    ''' Fills the ide section from the invoice and company, attaches referenced notes, and sets
    ''' emit.IEST. It reads the environment flag from estoque.ini and the nature-of-operation
    ''' description from the database.
    ''' </summary>
    Private Sub MontaIde(ByRef fatura As ModelNFe.Fatura, estados As ModelNFe.Estados, ByRef listaFaturaRef As List(Of ModelNFe.FaturaRef), tipoPagamento As String, ByRef empresa As ModelNFe.Empresas)
        Dim enderecos As New BllNFe.Endereços(empresa.BancoDeDados)
        Dim oEndereco As New ModelNFe.Endereços
        Dim enderecoEntrega As String
        '[ide]
        Dim natureza As New BllNFe.Natureza(empresa.BancoDeDados)

        ' The stored nature code is turned into its description text, which becomes natOp after
        ' trimming.
        Dim descrNat As String = natureza.Consultar(fatura.Natureza)
        ' The state code is the first two digits of the company's IBGE municipality code. Example:
        ' "4106902" gives "41".
        nfeNota.ide.cUF = empresa.ibge.Substring(0, 2)
        nfeNota.ide.natOp = Trim(descrNat)
        nfeNota.ide.indPag = tipoPagamento
        nfeNota.ide.mod = Trim(fatura.modelo)
        ' The series is always 1.
        nfeNota.ide.serie = 1
        ' For model 65, the note number comes from characters 3 to 8 of the invoice number, and
        ' Val drops leading zeros. Example: "12345678" → "00345678" → 345678. Other models use Val
        ' of the whole number.
        If Mid(nfeNota.ide.mod, 1, 2) = "65" Then
            nfeNota.ide.nNF = Val("00" & Mid(fatura.Número, 3, 6))
        Else
            nfeNota.ide.nNF = Val(fatura.Número)
        End If

        ' Both fields receive only the date in yyyy-MM-dd form; no time part is written to dhEmi.
        nfeNota.ide.dEmi = Format(CDate(fatura.Emissão), "yyyy-MM-dd")
        nfeNota.ide.dhEmi = Format(CDate(fatura.Emissão), "yyyy-MM-dd")

        ' Destination 2 is used when the trimmed invoice state differs from the company state; the
        ' same state gives 1.
        If Trim(fatura.Estado) <> Trim(empresa.Estado) Then
            nfeNota.ide.idDest = 2
        Else
            nfeNota.ide.idDest = 1
        End If

        nfeNota.ide.indFinal = Trim(fatura.indFinal)
        nfeNota.ide.indPres = Trim(fatura.indPres)

        ' An invoice type of "S" in any case marks the note as type 1; any other value gives 0.
        If fatura.tipo.ToUpper = "S" Then
            nfeNota.ide.tpNF = 1
        Else
            nfeNota.ide.tpNF = 0
        End If
        nfeNota.ide.cMunFG = empresa.ibge
        nfeNota.ide.tpImp = 1
        nfeNota.ide.tpEmis = 1 ' numero 1 
        ' This is a placeholder; CriaXmlNfe replaces it with the key's last character when it
        ' reuses a stored key.
        nfeNota.ide.cDV = 0
        'homologação ou produção
        Dim Arquivo As String = App_Path() & "\estoque.ini"
        ' Only an explicit "N" (any case) under homologacao selects environment 1. Any other
        ' value, including an empty one, selects environment 2.
        If Fu_le_Meuini(Arquivo, "NotaFiscal", "homologacao", 100).ToUpper = "N" Then
            nfeNota.ide.tpAmb = 1
        Else
            nfeNota.ide.tpAmb = 2
        End If

        '1-normal  2- complementar 3- ajuste  4- devolução 
        nfeNota.ide.finNFe = Trim(fatura.finalidade)

        '0 - Emissão de NF-e com aplicativo do contribuinte 
        '1 - Emissão de NF-e avulsa pelo 
        'Fisco 2 - Emissão de NF-e avulsa, 
        'pelo contribuinte com seu certificado digital, 
        'através do site do Fisco 3- Emissão NF-e pelo contribuinte 
        'com aplicativo fornecido pelo Fisco 
        nfeNota.ide.procEmi = 0

        'dados do xml origêm
        montarNFref(listaFaturaRef)

        '[emit]
        'se tem substituição tributária no item de nota colocar inscrição estadual no estado.
        If fatura.IcmSubst > 0 Then
            ' IEST is written only when the invoice carries ICMS substitution; otherwise the field
            ' is left unset.
            nfeNota.emit.IEST = estados.iest
        End If


    End Sub

    ''' <summary>
    ''' Payment type is copied as stored on the invoice, and the paid amount is always the invoice
    ''' total, so one payment entry covers the whole note.
    ''' </summary>
    Private Sub montarPag(ByVal fatura As ModelNFe.Fatura)
        nfeNota.pag.tPag = fatura.formaPagto ' 1-Dinheiro;2-Cheque;3-Cartao credito;4-Cartao debito;5-Credito loja;10-Vale alimentacao;11-Vale refeicao;12-Vale presente;13-Vale combustivel;99-Outros
        nfeNota.pag.vPag = FormataNumero(fatura.TotalNota)
    End Sub

    ''' <summary>
    ''' The CSC and its id are read from the NFC section of estoque.ini. They are set on every note,
    ''' whatever its model.
    ''' </summary>
    Private Sub montarCscQRcode()
        Dim Arquivo As String = App_Path() & "\estoque.ini"
        nfeNota.qrcode.csc = Fu_le_Meuini(Arquivo, "NFC", "CSC", 100)
        nfeNota.qrcode.idCsc = Fu_le_Meuini(Arquivo, "NFC", "IdCSC", 100)
    End Sub
    ''' <summary>
    ''' Fills the emitter from the company record. The identifier's length after RetornaNúmero
    ''' decides the field: 11 sets CPF, 14 sets CNPJ, and any other length sets neither.
    ''' </summary>
    Private Sub MontaEmit(ByRef empresa As ModelNFe.Empresas)
        If Len(RetornaNúmero(empresa.cgc)) = 11 Then
            nfeNota.emit.CPF = RetornaNúmero(empresa.cgc)
        Else
            If Len(RetornaNúmero(empresa.cgc)) = 14 Then
                nfeNota.emit.CNPJ = RetornaNúmero(empresa.cgc)
            End If
        End If

        nfeNota.emit.xNome = SubstituiAcentos(empresa.Empresa)
        nfeNota.emit.xLgr = SubstituiAcentos(empresa.Endereço)
        nfeNota.emit.nro = SubstituiAcentos(empresa.Numero)
        nfeNota.emit.xBairro = SubstituiAcentos(empresa.bairro)
        nfeNota.emit.cMun = SubstituiAcentos(empresa.ibge)
        nfeNota.emit.xMun = SubstituiAcentos(empresa.Cidade)
        nfeNota.emit.UF = SubstituiAcentos(empresa.Estado)
        nfeNota.emit.CEP = RetornaNúmero(Trim(empresa.Cep))
        ' The country code and name are fixed, here and in MontaDest.
        nfeNota.emit.cPais = "1058"
        nfeNota.emit.xPais = "BRASIL"
        nfeNota.emit.fone = RetornaNúmero(empresa.Fone)

        'tem inscrição estadual
        If Trim(empresa.Iestadual) = "" Then
            nfeNota.emit.IE = "ISENTO"
        Else
            nfeNota.emit.IE = RetornaNúmero(empresa.Iestadual)
        End If

        nfeNota.emit.CRT = SubstituiAcentos(empresa.Regime)
    End Sub

    ''' <summary>
    ''' Fills the recipient from the customer plus an address and a phone looked up by customer
    ''' code. If no address is found, it shows a message and returns with dest unfilled, but
    ''' CriaXmlNfe still continues and saves the note.
    ''' </summary>
    Private Sub MontaDest(ByRef cliente As ModelNFe.Clientes)
        Dim enderecos As New BllNFe.Endereços(empresa.BancoDeDados)
        Dim fone As New BllNFe.Telefone(empresa.BancoDeDados)
        Dim oEndereco As New ModelNFe.Endereços
        Dim oFone As New ModelNFe.Telefone

        ' When EnderecoEntrega is "S" (any case), the customer's ENTREGA address is used;
        ' otherwise the general address lookup is used.
        If UCase(Trim(LeIniVal("notafiscal", "EnderecoEntrega"))) = "S" Then
            oEndereco = CType(enderecos.ConsultarTipoEndereçoPorCódigo(cliente.CodigoCliente, "ENTREGA"), ModelNFe.Endereços)
        Else
            oEndereco = CType(enderecos.ConsultarEndereçoPorCódigo(cliente.CodigoCliente), ModelNFe.Endereços)
        End If

        If oEndereco Is Nothing Then
            MsgBox("Atenção, Endereço do cliente não localizado", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Endereço Destinatário")
            Exit Sub
        End If

        oFone = CType(fone.ConsultarTelefonePorCódigo(cliente.CodigoCliente), ModelNFe.Telefone)

        ' CgcCpf is rewritten on the customer object itself, so later reads, including the IE test
        ' below, see the converted value.
        cliente.CgcCpf = RetornaNúmero(cliente.CgcCpf)
        If Len(cliente.CgcCpf) = 11 Then
            nfeNota.dest.CPF = RetornaNúmero(cliente.CgcCpf)
        Else
            If Len(cliente.CgcCpf) = 14 Then
                nfeNota.dest.CNPJ = RetornaNúmero(cliente.CgcCpf)
            End If
        End If


        ' The name is cut to its first 60 characters before trimming.
        nfeNota.dest.xNome = Trim(Mid(cliente.RazaoSocial, 1, 60))
        nfeNota.dest.xLgr = Trim(oEndereco.Rua)
        nfeNota.dest.nro = Trim(oEndereco.Numero)
        ' The complement is written only when it is not blank.
        If Trim(oEndereco.Complemento) <> "" Then
            nfeNota.dest.xCpl = Trim(oEndereco.Complemento)
        End If
        nfeNota.dest.xBairro = Trim(oEndereco.Bairro)
        nfeNota.dest.cMun = Trim(oEndereco.CodMunicípio)
        nfeNota.dest.xMun = Trim(oEndereco.Cidade)
        nfeNota.dest.UF = Trim(oEndereco.Estado)
        nfeNota.dest.CEP = RetornaNúmero(Trim(oEndereco.CEP))
        nfeNota.dest.cPais = "1058"
        nfeNota.dest.xPais = "BRASIL"
        ' The phone is optional; a missing phone record leaves dest.fone unset.
        If Not oFone Is Nothing Then nfeNota.dest.fone = RetornaNúmero(oFone.Fone)
        ' An identifier longer than 11 characters takes its IE from Rg_inscr; an 11-digit CPF, or
        ' a shorter value, gets "ISENTO".
        If Len(Trim(cliente.CgcCpf)) > 11 Then
            nfeNota.dest.IE = RetornaNúmero(cliente.Rg_inscr)
        Else
            nfeNota.dest.IE = "ISENTO"

        End If

        nfeNota.dest.email = Trim(cliente.Email)
    End Sub

    ''' <summary>
    ''' Declared without a return type and never assigns a result, so it returns Nothing. It fills
    ''' the billing header and adds one DUP per receivable; an empty list adds no duplicates.
    ''' </summary>
    Private Function MontaCobranca(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String, ByVal valor As Decimal, ByRef recebimentoLista As List(Of ModelNFe.Recebimento))


        nfeNota.cobr.nFat = NúmeroDoTítulo
        nfeNota.cobr.vOrig = FormataNumero(valor)
        nfeNota.cobr.vLiq = FormataNumero(valor)
        ' The ini value is passed through as read, with no check of its content.
        nfeNota.cobr.imprimirDuplicataObs = LeIniVal("notafiscal", "imprimirDuplicataObs")


        For i As Integer = 0 To recebimentoLista.Count - 1
            Dim dup As ValvoDor.Model.Nota.DUP
            dup = New ValvoDor.Model.Nota.DUP
            dup.nDup = recebimentoLista(i).NumeroTitulo
            ' Each duplicate's due date is written as yyyy-MM-dd, and its value goes through
            ' FormataNumero.
            dup.dVenc = Format(CDate(recebimentoLista(i).Vencimento), "yyyy-MM-dd")
            dup.vDup = FormataNumero(recebimentoLista(i).Valor)
            nfeNota.cobr.addDup(dup)
        Next
    End Function

    ''' <summary>
    ''' Declared without a return type and returns nothing. It sets the freight mode, carrier data
    ''' when the carrier is found, vehicle data and volume data.
    ''' </summary>
    Private Function MontaTransp(ByRef fatura As ModelNFe.Fatura)
        Dim transportadora As New BllNFe.Transportadora(empresa.BancoDeDados)
        Dim oTransportadora As ModelNFe.Transportadora

        oTransportadora = CType(transportadora.ConsultarTransportadoraPorNúmero(fatura.Transportadora), ModelNFe.Transportadora)

        nfeNota.transp.modFrete = fatura.TipoFrete

        If Not oTransportadora Is Nothing Then
            ' CNPJ is always set from the carrier's CGC, while the other carrier fields are
            ' skipped when empty.
            nfeNota.transp.CNPJ = RetornaNúmero(oTransportadora.CGC)
            nfeNota.transp.xNome = SubstituiAcentos(Trim(oTransportadora.Empresa))
            If oTransportadora.Inscrição <> "" Then
                nfeNota.transp.IE = RetornaNúmero(oTransportadora.Inscrição)
            End If

            If oTransportadora.Endereço <> "" Then
                nfeNota.transp.xEnder = SubstituiAcentos(oTransportadora.Endereço)
            End If

            If oTransportadora.Cidade <> "" Then
                nfeNota.transp.xMun = SubstituiAcentos(oTransportadora.Cidade)
            End If

            If oTransportadora.Estado <> "" Then
                nfeNota.transp.UF = SubstituiAcentos(oTransportadora.Estado)
            End If

        End If

        ' The plate and its UF are written together, and only when the plate is not blank.
        If Trim(fatura.TranspPlaca) <> "" And fatura.TranspPlaca <> " " Then
            nfeNota.transp.veic_placa = fatura.TranspPlaca
            nfeNota.transp.veic_UF = fatura.TranspUf
        End If

        ' Val treats non-numeric text as 0. So a quantity of "3" fills the volume fields, while ""
        ' or "abc" takes the Else branch.
        If Val(fatura.QteVolume) > 0 Then
            nfeNota.transp.qVol = Trim(fatura.QteVolume)
            If Trim(fatura.EspécieVolume) <> "" Then
                nfeNota.transp.esp = SubstituiAcentos(fatura.EspécieVolume)
            End If
            If Trim(fatura.MarcaVolume) <> "" Then
                nfeNota.transp.marca = SubstituiAcentos(fatura.MarcaVolume)
            End If
            nfeNota.transp.nVol = Trim(fatura.NúmeroVolume)
            ' The net weight is always "0" when volumes are given; the gross weight is copied from
            ' the invoice in both branches.
            nfeNota.transp.pesoL = "0"
            nfeNota.transp.pesoB = fatura.PesoBruto
        Else

            'quilo, metro, litro
            nfeNota.transp.qVol = ""
            nfeNota.transp.esp = ""
            nfeNota.transp.marca = SubstituiAcentos(fatura.MarcaVolume)
            nfeNota.transp.nVol = Trim(fatura.NúmeroVolume)
            nfeNota.transp.pesoL = ""
            nfeNota.transp.pesoB = fatura.PesoBruto
        End If
    End Function

    ''' <summary>
    ''' Builds one item from the invoice line and its product record and adds it to the note. If the
    ''' product is not found, the item is skipped without any message.
    ''' </summary>
    Private Sub MontaDet(ByRef i As Integer, ByRef itemNota As ModelNFe.ItensNota)
        Dim produtos As New BllNFe.Produtos(empresa.BancoDeDados)
        Dim oProduto As ModelNFe.Produtos
        Dim codProduto As String
        oProduto = CType(produtos.ConsultarProdutoPorCódigo(itemNota.Código), ModelNFe.Produtos)
        Dim referencia As String = LeIniVal("NotaFiscal", "ImprimirReferencia")
        Dim barras As String = LeIniVal("NotaFiscal", "ImprimirBarrasNoProduto")

        If oProduto Is Nothing Then

            Exit Sub
        End If

        ' Choosing the item code: with ImprimirReferencia "S" (case-sensitive), the product
        ' reference is used if not blank. Otherwise, ImprimirBarrasNoProduto "s" (any case) and a
        ' non-blank barcode use the barcode. In all other cases the line's own code is used.
        If referencia = "S" Then
            If referencia = "S" And Trim(oProduto.estoque_referência) <> "" Then
                codProduto = oProduto.estoque_referência
            Else
                codProduto = itemNota.Código
            End If
        Else
            If barras.ToLower = "s" And Trim(oProduto.estoque_CodBarras) <> "" Then

                codProduto = oProduto.estoque_CodBarras
            Else
                codProduto = itemNota.Código
            End If
        End If

        Dim produto As New ValvoDor.Model.Nota.DET
        produto.cProd = codProduto
        ' The EAN fields are filled from the barcode only when ImprimirBarras is "S" (any case);
        ' otherwise they are sent empty.
        If LeIniVal("NotaFiscal", "ImprimirBarras").ToString.ToUpper = "S" Then
            produto.cEAN = Trim(oProduto.estoque_CodBarras)
            produto.cEANTrib = Trim(oProduto.estoque_CodBarras)
        Else
            produto.cEAN = ""
            produto.cEANTrib = ""
        End If
        produto.xProd = Trim(itemNota.Descrição)
        produto.NCM = oProduto.NCM
        produto.cest = oProduto.cest
        produto.CFOP = itemNota.cfop
        produto.uCom = Trim(oProduto.estoque_unidade)
        ' Quantities and unit prices use four decimals with any comma turned into a dot. Example:
        ' 1.5 formatted under a comma-decimal culture gives "1,5000", which becomes "1.5000".
        produto.qCom = Format(itemNota.Qtde, "0.0000").Replace(",", ".")
        produto.vUnCom = Format(itemNota.Unitário, "0.0000").Replace(",", ".")
        produto.vProd = FormataNumero(itemNota.Total)
        produto.uTrib = Trim(oProduto.estoque_unidade)
        produto.qTrib = Format(itemNota.Qtde, "0.0000").Replace(",", ".")
        produto.vUnTrib = Format(itemNota.Unitário, "0.0000").Replace(",", ".")
        produto.cProdANP = oProduto.cProdANP
        produto.descANP = oProduto.descANP
        ' CODIF is fixed at "0", and qTemp repeats the traded quantity.
        produto.CODIF = "0"
        produto.qTemp = Format(itemNota.Qtde, "0.0000").Replace(",", ".")

        ' Freight, discount and tax-burden values are written only when positive; zero or negative
        ' values leave these fields unset.
        If itemNota.rateioFrete > 0 Then
            produto.vFrete = FormataNumero(itemNota.rateioFrete)
        End If

        If itemNota.desconto > 0 Then
            produto.vDesc = FormataNumero(itemNota.desconto)
        End If

        If itemNota.Imposto > 0 Then
            produto.vTotTrib = FormataNumero(itemNota.Imposto)
        End If

        'sempre
        produto.indTot = "1"

        'elementos
        Dim Origem As String = itemNota.SitTrib.Substring(0, 1)
        ' SitTrib holds the origin digit followed by the tax code, which has two digits for a CST
        ' or three for a CSOSN. "000" gives Origem "0" and CST "00", and "0102" gives Origem
        ' "0" and CSOSN "102". A code that matches no case below leaves the item without an ICMS
        ' group.
        Dim CST As String = itemNota.SitTrib.Substring(1)
        ' The same digits serve as CSOSN for the three-digit Simples Nacional cases below.
        Dim CSOSN As String = CST

        '**************************BC ICMS
        Dim modBc As String = "3" '3=Valor da Operação
        Dim vBC As String
        Dim pICMS As String
        Dim vIcms As String


        '**************************BC ICMS ST
        Dim modBCST As String = "5"
        vBC = FormataNumero(itemNota.BaseIcms)
        pICMS = FormataNumero(itemNota.PercIcms)
        vIcms = FormataNumero(itemNota.ValIcms)
        ' pMVAST is fixed at "0". Case 10 therefore never writes it, because of its zero test,
        ' while the cases that test only for "" always write "0".
        Dim pMVAST As String = "0"
        Dim pRedBCST As String = FormataNumero(itemNota.PercRedBaseIcms)
        Dim vBCST As String = FormataNumero(itemNota.BaseIcmsSubst)
        Dim pICMSST As String = FormataNumero(itemNota.PercIcmsSubst)
        '***************************
        'CSOSN
        'redução de BC ICMS
        Dim pRedBC As String = FormataNumero(itemNota.PercRedBaseIcms)
        Dim vICMSST As String = FormataNumero(itemNota.ValIcmsSubst)
        Dim vBCSTRet, vICMSSTRet As String
        Dim vCSOSN As String
        'crédito
        Dim pCredSN As String = FormataNumero(itemNota.pCredSN)
        Dim vCredICMSSN As String = FormataNumero(itemNota.vCredICMSSN)

        '************************


        'ICMS 

        Select Case CST
            Case "00" 'Tributada integralmente
                produto.icms = 0
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_MODBC]
                produto.icms_modBC = modBc

                '[ICMS_VBC]
                produto.icms_vBC = vBC
                '[ICMS_PICMS]
                produto.icms_pICMS = pICMS
                '[ICMS_VICMS]
                produto.icms_vICMS = vIcms

            Case "10" 'Tributada e com cobrança de ICMS por Sustituição Tributária
                produto.icms = 1
                produto.icms_orig = Origem
                produto.icms_CST = CST

                'ICMS_MODBC
                produto.icms_modBC = modBc
                produto.icms_vBC = vBC
                produto.icms_pICMS = pICMS
                produto.icms_vICMS = vIcms


                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST
                '[ICMS_VBCST] 
                produto.icms_vBCST = vBCST
                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST

                '[ICMS_PMVAST]
                If pMVAST <> "" And Not (CDbl(pMVAST) = 0) Then produto.icms_pMVAST = pMVAST
                '[ICMS_PREDBCST]
                If pRedBCST <> "" And Not (CDbl(pRedBCST) = 0) Then produto.icms_pRedBCST = pRedBCST

            Case "20" 'Com redução da Base de Calculo
                produto.icms = 2
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_MODBC]
                produto.icms_modBC = modBc

                '[ICMS_PREDBC]
                produto.icms_pRedBC = pRedBC
                '[ICMS_VBC]
                produto.icms_vBC = vBC
                '[ICMS_PICMS]
                produto.icms_pICMS = pICMS
                '[ICMS_VICMS]
                produto.icms_vICMS = vIcms

            Case "30" 'Isento ou não tributada e com Sustituição Tributária
                produto.icms = 3
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST
                '[ICMS_PMVAST]
                produto.icms_pMVAST = pMVAST
                '[ICMS_PREDBCST]
                produto.icms_pRedBCST = pRedBCST
                '[ICMS_VBCST] 
                produto.icms_vBCST = vBCST
                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST
                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST
            Case "40" 'Isenta
                produto.icms = 4
                produto.icms_orig = Origem
                produto.icms_CST = CST

            Case "41" 'Não Tributada
                produto.icms = 4
                produto.icms_orig = Origem
                produto.icms_CST = CST

            Case "50" 'Suspenção
                produto.icms = 4
                produto.icms_orig = Origem
                produto.icms_CST = CST

            Case "51" 'Differido
                produto.icms = 5
                produto.icms_orig = Origem
                produto.icms_CST = CST
                '[ICMS_MODBC]
                If pMVAST <> "" Then produto.icms_modBC = modBc

                If pMVAST <> "" Then produto.icms_pRedBC = pRedBC

                '[ICMS_VBC]
                If pMVAST <> "" Then produto.icms_vBC = vBC

                '[ICMS_PICMS]
                If pMVAST <> "" Then produto.icms_pICMS = pICMS

                '[ICMS_VICMS]
                If pMVAST <> "" Then produto.icms_vICMS = vIcms
            ' CST 60 carries only the ST base and value; no own-ICMS fields are set.
            Case "60" 'ICMS cobrado por Sustituição Tributária
                produto.icms = 6
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_VBCST] 
                produto.icms_vBCST = vBCST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST
            Case "70"
                produto.icms = 7
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_MODBC]
                produto.icms_modBC = modBc

                '[ICMS_PREDBC] 
                produto.icms_pRedBC = pRedBC

                '[ICMS_VBC]
                produto.icms_vBC = vBC

                '[ICMS_PICMS]
                produto.icms_pICMS = pICMS

                '[ICMS_VICMS]
                produto.icms_vICMS = vIcms

                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST

                '[ICMS_PMVAST]
                If pMVAST <> "" Then produto.icms_pMVAST = pMVAST

                '[ICMS_PREDBCST]
                If pRedBCST <> "" Then produto.icms_pRedBCST = pRedBCST

                '[ICMS_VBCST] 
                produto.icms_vBCST = vBCST

                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST
            Case "90"
                produto.icms = 8
                produto.icms_orig = Origem
                produto.icms_CST = CST

                '[ICMS_MODBC]
                produto.icms_modBC = modBc

                '[ICMS_VBC]
                produto.icms_vBC = vBC

                '[ICMS_PREDBC]
                If pRedBC <> "" Then produto.icms_pRedBC = pRedBC

                '[ICMS_PICMS]
                produto.icms_pICMS = pICMS

                '[ICMS_VICMS]
                produto.icms_vICMS = vIcms

                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST

                '[ICMS_PMVAST]
                If pMVAST <> "" Then produto.icms_pMVAST = pMVAST

                '[ICMS_PREDBCST]
                If pRedBCST <> "" Then produto.icms_pRedBCST = pRedBCST

                '[ICMS_VBCST]
                produto.icms_vBCST = vBCST

                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST
            ' CSOSN 101 carries only the Simples Nacional credit rate and value, taken from the
            ' item.
            Case "101"
                produto.icms = 9
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN

                '[ICMS_PCREDSN]
                produto.icms_pCredSN = pCredSN

                '[ICMS_VCREDICMSSN]
                produto.icms_vCredICMSSN = vCredICMSSN
            Case "102", "103", "300", "400"
                produto.icms = 10
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN

            Case "201"
                produto.icms = 11
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN

                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST

                '[ICMS_PMVAST]
                If pMVAST <> "" Then produto.icms_pMVAST = pMVAST

                '[ICMS_PREDBCST]
                If pRedBCST <> "" Then produto.icms_pRedBCST = pRedBCST


                '[ICMS_VBCST]
                produto.icms_vBCST = vBCST

                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST

            Case "202"
                produto.icms = 12
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN
                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST

                '[ICMS_PMVAST]
                If pMVAST <> "" Then produto.icms_pMVAST = pMVAST

                '[ICMS_PREDBCST]
                If pRedBCST <> "" Then produto.icms_pRedBCST = pRedBCST


                '[ICMS_VBCST]
                produto.icms_vBCST = vBCST

                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST
            ' CSOSN 500 passes the ST-retained fields as declared above; this method assigns them
            ' no values.
            Case "500"
                produto.icms = 13
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN
                produto.icms_vBCSTRet = vBCSTRet
                produto.icms_vICMSSTRet = vICMSSTRet

            Case "900"
                produto.icms = 14
                produto.icms_orig = Origem
                produto.icms_CSOSN = CSOSN

                '[ICMS_MODBC]
                produto.icms_modBC = modBc

                '[ICMS_VBC]
                produto.icms_vBC = vBC

                '[ICMS_PREDBC]
                If pRedBC <> "" Then produto.icms_pRedBC = pRedBC

                '[ICMS_PICMS]
                produto.icms_pICMS = pICMS

                '[ICMS_VICMS]
                produto.icms_vICMS = vIcms

                '[ICMS_MODBCST]
                produto.icms_modBCST = modBCST

                '[ICMS_PMVAST]
                If pMVAST <> "" Then produto.icms_pMVAST = pMVAST

                '[ICMS_PREDBCST]
                If pRedBCST <> "" Then produto.icms_pRedBCST = pRedBCST

                '[ICMS_VBCST]
                produto.icms_vBCST = vBCST

                '[ICMS_PICMSST]
                produto.icms_pICMSST = pICMSST

                '[ICMS_VICMSST]
                produto.icms_vICMSST = vICMSST

                '[ICMS_PCREDSN]
                produto.icms_pCredSN = pCredSN

                '[ICMS_vCredICMSSN]
                produto.icms_vCredICMSSN = vCredICMSSN

        End Select

        '****IPI
        Dim CSTIPI As String = LeIniVal("NotaFiscal", "CSTIPI")
        Dim EnquadraIpi As String = LeIniVal("NotaFiscal", "CEnqIPI")
        Dim BaseIPI As String = FormataNumero(itemNota.BaseIpi)
        Dim PercIPI As String = FormataNumero(itemNota.PerIpi)
        Dim QtdSelIPI As String
        Dim PrecoIPI As String
        Dim ValorIPI As String = FormataNumero(itemNota.ValIpi)
        produto.ipi_cIEnq = EnquadraIpi
        ' CSTs 00, 49, 50 and 99 write base, rate and value as group 0. CSTs 01–05 and 51–55 write
        ' only the CST as group 1. Any other ini value leaves the item without IPI data.
        Select Case CSTIPI
            Case "00" '49 50 99 = Entrada 0=Entrada
                produto.ipi = 0
                produto.ipi_CST = CSTIPI
                ' Base and rate are used when both formatted strings are non-empty; otherwise the
                ' per-unit fields are written instead.
                If BaseIPI <> "" And PercIPI <> "" Then
                    produto.ipi_vBC = BaseIPI
                    produto.ipi_pIPI = PercIPI
                Else
                    produto.ipi_qUnid = QtdSelIPI
                    produto.ipi_vUnid = PrecoIPI
                End If
                produto.ipi_vIPI = ValorIPI
            Case "49", "50", "99"
                produto.ipi = 0
                produto.ipi_CST = CSTIPI
                If BaseIPI <> "" And PercIPI <> "" Then
                    produto.ipi_vBC = BaseIPI
                    produto.ipi_pIPI = PercIPI
                Else
                    produto.ipi_qUnid = QtdSelIPI
                    produto.ipi_vUnid = PrecoIPI
                End If
                produto.ipi_vIPI = ValorIPI
            'Saídas isentas, não tributadas ou com suspensão
            Case "01", "02", "03", "04", "05", "51", "52", "53", "54", "55" '01=Tributada 51=Saída Isenta
                produto.ipi = 1
                produto.ipi_CST = CSTIPI
        End Select

        '*****PIS
        CSTIPI = itemNota.cstPis
        BaseIPI = FormataNumero(itemNota.BaseIcms)
        Dim pPis As String
        Dim qbcProduto As String
        Dim vAliq As String
        Dim vPIS As String
        ' When the ini has a PIS rate, that rate and the item's PIS value are used. Without it,
        ' both become zero, even if the item holds a PIS value.
        If LeIniVal("Produtos", "pis") <> "" Then
            pPis = FormataNumero(LeIniVal("Produtos", "pis"))
            vPIS = FormataNumero(itemNota.ValPis)
        Else
            pPis = FormataNumero(0)
            vPIS = FormataNumero(0)
        End If

        ' PIS group by CST: 01/02 → 0 (base, rate, value), 03 → 1 (quantity fields), 04 and 06–09
        ' → 2 (CST only), 99 → 3. CST 05 or any other code adds no PIS group.
        Select Case CSTIPI
            Case "01", "02" 'Saída Trubitada Aliquota Zero
                produto.pis = 0
                produto.pis_CST = CSTIPI
                produto.pis_vBC = BaseIPI
                produto.pis_pPIS = pPis
                produto.pis_vPIS = vPIS
            Case "03"
                produto.pis = 1
                produto.pis_CST = CSTIPI
                produto.pis_qBCProd = qbcProduto
                produto.pis_vAliqProd = vAliq
                produto.pis_vPIS = vPIS
            Case "04", "06", "07", "08", "09" 'Outras Saídas
                produto.pis = 2
                produto.pis_CST = CSTIPI
            Case "99" 'outras saidas
                produto.pis = 3
                produto.pis_CST = CSTIPI
                If BaseIPI <> "" And pPis <> "" Then
                    produto.pis_vBC = BaseIPI
                    produto.pis_pPIS = pPis
                Else
                    produto.pis_qBCProd = qbcProduto
                    produto.pis_vAliqProd = vAliq
                End If
                produto.pis_vPIS = vPIS
        End Select

        '**** Cofins
        CSTIPI = itemNota.cstCofins
        BaseIPI = FormataNumero(itemNota.BaseIcms)
        Dim pCofins As String
        Dim vCofins As String
        ' The COFINS rate and value follow the same rule as PIS, using the ini key cofins and the
        ' item's COFINS value.
        If LeIniVal("Produtos", "cofins") <> "" Then
            pCofins = FormataNumero(LeIniVal("Produtos", "cofins"))
            vCofins = FormataNumero(itemNota.ValCofins)
        Else
            pCofins = FormataNumero(0)
            vCofins = FormataNumero(0)
        End If

        Select Case CSTIPI
            Case "01", "02" 'Saída Tributada Aliquota Zero
                produto.cofins = 0
                produto.cofins_CST = CSTIPI
                produto.cofins_vBC = BaseIPI
                produto.cofins_pCOFINS = pCofins
                produto.cofins_vCOFINS = vCofins
            Case "03"
                produto.cofins = 1
                produto.cofins_CST = CSTIPI
                ' Unlike PIS case 03, here the ICMS base goes into the quantity field and the ini
                ' rate into the per-unit rate.
                produto.cofins_qBCProd = BaseIPI
                produto.cofins_vAliqProd = pCofins
                produto.cofins_vCOFINS = vCofins
            Case "04", "06", "07", "08", "09" 'Outras Saídas
                produto.cofins = 2
                produto.cofins_CST = CSTIPI
            Case "99" 'outras saidas
                produto.cofins = 3
                produto.cofins_CST = CSTIPI
                If BaseIPI <> "" And pCofins <> "" Then
                    produto.cofins_vBC = BaseIPI
                    produto.cofins_pCOFINS = pCofins
                Else
                    produto.cofins_qBCProd = qbcProduto
                    produto.cofins_vAliqProd = vAliq
                End If
                produto.cofins_vCOFINS = vCofins
        End Select

        ' Items are added in the order MontaDet is called, which is the order of the item list.
        nfeNota.AddDet(produto)


    End Sub

    ''' <summary>
    ''' Header totals are copied from the invoice. vII and vFCP are fixed at zero, and RPA is read
    ''' from estoque.ini. The tax-burden, PIS and COFINS totals are summed over the item list
    ''' instead.
    ''' </summary>
    Private Sub MontaTotal(ByRef fatura As ModelNFe.Fatura, listaItem As List(Of ModelNFe.ItensNota))
        Dim Arquivo As String = App_Path() & "\estoque.ini"
        nfeNota.total.vBC = FormataNumero(fatura.BaseIcms)
        nfeNota.total.vICMS = FormataNumero(fatura.ValorIcms)
        nfeNota.total.vBCST = FormataNumero(fatura.BaseSubst)
        nfeNota.total.vST = FormataNumero(fatura.IcmSubst)
        nfeNota.total.vProd = FormataNumero(fatura.TotalProdutos)
        nfeNota.total.vFrete = FormataNumero(fatura.Frete)
        nfeNota.total.vSeg = FormataNumero(fatura.Seguro)
        nfeNota.total.vDesc = FormataNumero(fatura.Desconto)
        nfeNota.total.vII = "0.00"
        nfeNota.total.vIPI = FormataNumero(fatura.ValorIpi)
        nfeNota.total.vOutro = FormataNumero(fatura.IcmsOutras)
        nfeNota.total.vNF = FormataNumero(fatura.TotalNota)
        nfeNota.total.vICMSUFDest = FormataNumero(fatura.vICMSUFDest)
        nfeNota.total.vICMSUFRemet = FormataNumero(fatura.vICMSUFRemet)
        nfeNota.total.vFCPUFDest = FormataNumero(fatura.vFCPUFDest)
        nfeNota.total.valIcmsAprov = FormataNumero(fatura.valIcmsAprov)
        nfeNota.total.vFCP = FormataNumero(0)
        nfeNota.total.rpa = Fu_le_Meuini(Arquivo, "NotaFiscal", "RPA", 100)
        'montar totais de PIS, COFINS E LPA

        Dim vT As Decimal = 0
        Dim vP As Decimal = 0
        Dim vC As Decimal = 0

        ' The sums cover every item in the list, including any that MontaDet skipped for a missing
        ' product. Example: PIS values 1.20 and 0.80 give a vPIS from 2.00.
        For Each oStItem As ModelNFe.ItensNota In listaItem
            vT = vT + oStItem.Imposto
            vP = vP + oStItem.ValPis
            vC = vC + oStItem.ValCofins
        Next

        'totais de imposto de PIs, Cofins
        nfeNota.total.vTotTrib = FormataNumero(vT)
        nfeNota.total.vPIS = FormataNumero(vP)
        nfeNota.total.vCOFINS = FormataNumero(vC)

    End Sub

    ''' <summary>
    ''' The invoice notes become the additional information. The fixed message is read from
    ''' estoque.ini with a larger length argument than the other ini reads.
    ''' </summary>
    Private Sub montarInfAdicional(ByRef fatura As ModelNFe.Fatura)
        nfeNota.infAdic = fatura.Obs
        Dim Arquivo As String = App_Path() & "\estoque.ini"
        ' The fixed message is read on every call, so a change to estoque.ini applies to the next
        ' note built.
        nfeNota.mensagemFixa = Fu_le_Meuini(Arquivo, "NotaFiscal", "mensagemfixa", 900)
    End Sub

    ''' <summary>
    ''' Converts each referenced invoice into an NFref carrying only its refNFe key. The list is
    ''' always assigned, so with no references the note gets an empty list.
    ''' </summary>
    Private Sub montarNFref(ByRef listaFaturaRef As List(Of ModelNFe.FaturaRef))
        Dim nFrefListaLocal As New List(Of ValvoDor.Model.Nota.NFref)
        ' This first instance is replaced inside the loop before use, so no empty reference is
        ' ever added.
        Dim itemRef As New ValvoDor.Model.Nota.NFref

        If listaFaturaRef.Count > 0 Then
            For Each OitemRef As ModelNFe.FaturaRef In listaFaturaRef
                itemRef = New ValvoDor.Model.Nota.NFref
                itemRef.refNFe = OitemRef.refNFe
                nFrefListaLocal.Add(itemRef)
            Next
        End If

        nfeNota.ide.nfRef = nFrefListaLocal

    End Sub
#End Region

End Class
