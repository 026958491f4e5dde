' Loads an NF-e XML file, found by appending its access key to a configured folder, and maps its
' sections into the model objects the program works with. The constructor must run first and load
' xdoc. Each getter then queries xdoc on its own by element name in the NF-e namespace, so the
' getters can be called in any order. getEmpresa and getCliente share getEndereco for their
' address blocks, and getFaturaTotais and getVolumeTipoFrete fill a Fatura supplied by the caller.
' Money and quantity values are copied as text with the decimal point replaced by a comma.
Imports System
Imports System.Linq
Imports System.Xml.Linq
Imports System.Collections.Generic
Imports GerarPdfNFe.Model
Imports System.Data.OleDb
Imports System.IO
Imports Reports
Imports Reports.TextConfig
Imports Reports.TextConfig.TipoFonte
Imports BarcodeLib
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports MessagingToolkit.QRCode.Codec


''' <summary>
''' Each loop overwrites the same fields for every matching element, so when several elements match,
''' the last one wins. When none match, the returned object keeps its defaults.
''' </summary>
Public Class XMLNfe

    ''' <summary>
    ''' This initializer runs before New appends the key and suffix, so the configured value must
    ''' already end with a folder separator. For key K, the file read is that value followed by
    ''' K-nfe.xml.
    ''' </summary>
    Public caminhoXml As String = Fu_le_Meuini("Danfe", "CaminhoXml", 500)
    Public xdoc As XDocument
    ''' <summary>
    ''' Every lookup is qualified with this namespace because NF-e elements carry it as their
    ''' default namespace; an unqualified name would match nothing.
    ''' </summary>
    Dim ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"

    Public Sub New(chave As String)

        caminhoXml &= chave & "-nfe.xml"

        ' When the file is missing, no exception is raised: xdoc stays Nothing and ws_erro is set
        ' to 1. Every getter dereferences xdoc, so none may be called in that state.
        If File.Exists(caminhoXml) Then

            xdoc = XDocument.Load(caminhoXml)

        Else
            MsgBox("XML Não encontrado no Caminho Especificado: " + caminhoXml)
            ws_erro = 1
        End If

    End Sub

    Public Function informaçõesNota() As InfNfe
        Dim infNota As New InfNfe

        ' In VB, .Value on an element sequence returns the first match's text, or Nothing when the
        ' element is absent. A file without infProt therefore yields an InfNfe with no values.
        For Each infProt As XElement In xdoc.Descendants(ns + "infProt")

            infNota.tpAmb = infProt.Elements(ns + "tpAmb").Value
            infNota.verAplic = infProt.Elements(ns + "verAplic").Value
            infNota.chNFe = infProt.Elements(ns + "chNFe").Value
            infNota.dhRecbto = infProt.Elements(ns + "dhRecbto").Value
            infNota.nProt = infProt.Elements(ns + "nProt").Value
            infNota.digVal = infProt.Elements(ns + "digVal").Value
            infNota.cStat = infProt.Elements(ns + "cStat").Value
            infNota.xMotivo = infProt.Elements(ns + "xMotivo").Value

        Next

        Return infNota

    End Function

    Public Function qrCode() As String


        ' Only the first infNFeSupl is used; the method returns Nothing when the file has none.
        For Each infNFeSupl As XElement In xdoc.Descendants(ns + "infNFeSupl")

            Return infNFeSupl.Elements(ns + "qrCode").Value

        Next

        Return Nothing

    End Function

    Public Function getEmpresa() As Empresas

        Dim empresa As New Empresas

        For Each xEmitente As XElement In xdoc.Descendants(ns + "emit")

            empresa.Empresa = xEmitente.Elements(ns + "xNome").Value
            empresa.Iestadual = xEmitente.Elements(ns + "IE").Value
            empresa.cgc = xEmitente.Elements(ns + "CNPJ").Value
            ' The phone is taken from the address that getEndereco has just parsed from enderEmit,
            ' so this line must come before the Fone assignment.
            empresa.endereco = getEndereco(xEmitente.Descendants(ns + "enderEmit"))
            empresa.Fone = empresa.endereco.telLocal
            empresa.IEST = xEmitente.Elements(ns + "IEST").Value

        Next

        Return empresa

    End Function

    ''' <summary>
    ''' Receives the address elements the caller already selected (enderEmit or enderDest) instead
    ''' of querying xdoc. An empty sequence yields an empty Endereços.
    ''' </summary>
    Public Function getEndereco(xEnd As IEnumerable(Of XElement)) As Endereços


        Dim endereco As New Endereços


        For Each xEndereco As XElement In xEnd

            endereco.Rua = xEndereco.Elements(ns + "xLgr").Value
            endereco.Numero = xEndereco.Elements(ns + "nro").Value
            endereco.Complemento = xEndereco.Elements(ns + "xCpl").Value
            endereco.Bairro = xEndereco.Elements(ns + "xBairro").Value
            endereco.Cidade = xEndereco.Elements(ns + "xMun").Value
            endereco.Estado = xEndereco.Elements(ns + "UF").Value
            endereco.CEP = xEndereco.Elements(ns + "CEP").Value
            endereco.Pais = xEndereco.Elements(ns + "xPais").Value
            endereco.telLocal = xEndereco.Elements(ns + "fone").Value

        Next

        Return endereco

    End Function

    ''' <summary>
    ''' Updates and returns the Fatura passed in. Only totals present in ICMSTot overwrite its
    ''' properties, so values the caller set earlier survive for absent tags.
    ''' </summary>
    Public Function getFaturaTotais(fat As Fatura) As Fatura

        For Each xtotal As XElement In xdoc.Descendants(ns + "ICMSTot")

            ' In VB, comparing a String with Nothing also treats an empty string as equal, so both
            ' missing and empty tags are skipped. The Replace turns 1234.56 into 1234,56.
            If xtotal.Elements(ns + "vBC").Value <> Nothing Then fat.BaseIcms = xtotal.Elements(ns + "vBC").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vICMS").Value <> Nothing Then fat.ValorIcms = xtotal.Elements(ns + "vICMS").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vBCST").Value <> Nothing Then fat.BaseSubst = xtotal.Elements(ns + "vBCST").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vST").Value <> Nothing Then fat.IcmSubst = xtotal.Elements(ns + "vST").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vProd").Value <> Nothing Then fat.TotalProdutos = xtotal.Elements(ns + "vProd").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vFrete").Value <> Nothing Then fat.Frete = xtotal.Elements(ns + "vFrete").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vSeg").Value <> Nothing Then fat.Seguro = xtotal.Elements(ns + "vSeg").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vDesc").Value <> Nothing Then fat.Desconto = xtotal.Elements(ns + "vDesc").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vII").Value <> Nothing Then fat.vII = xtotal.Elements(ns + "vII").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vIPI").Value <> Nothing Then fat.ValorIpi = xtotal.Elements(ns + "vIPI").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vOutro").Value <> Nothing Then fat.Despesa = xtotal.Elements(ns + "vOutro").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vNF").Value <> Nothing Then fat.TotalNota = xtotal.Elements(ns + "vNF").Value.Replace(".", ",")

            If xtotal.Elements(ns + "vTotTrib").Value <> Nothing Then fat.vTotTrib = xtotal.Elements(ns + "vTotTrib").Value.Replace(".", ",")

        Next

        Return fat
    End Function

    Public Function getCliente() As Clientes

        Dim Cliente As New Clientes

        For Each Xcliente As XElement In xdoc.Descendants(ns + "dest")

            ' CPF is tried first. When dest has no CPF element, .Value is Nothing and the next
            ' line uses the CNPJ instead, so a company recipient ends up with its CNPJ.
            Cliente.CgcCpf = Xcliente.Elements(ns + "CPF").Value

            If Cliente.CgcCpf Is Nothing Then Cliente.CgcCpf = Xcliente.Elements(ns + "CNPJ").Value

            Cliente.RazaoSocial = Xcliente.Elements(ns + "xNome").Value
            Cliente.endereco = getEndereco(Xcliente.Descendants(ns + "enderDest"))
            ' indIEDest is stored as its raw code text, not converted to a flag here.
            Cliente.isIsento = Xcliente.Elements(ns + "indIEDest").Value
            Cliente.Rg_inscr = Xcliente.Elements(ns + "IE").Value

        Next

        Return Cliente

    End Function

    Public Function getNatureza() As Natureza

        Dim natO As New Natureza

        For Each xNatO As XElement In xdoc.Descendants(ns + "ide")
            ' natOp is read from ide, the same source getTagIdeXmlNfe uses for its natOp field.
            natO.Descrição = xNatO.Elements(ns + "natOp").Value
        Next

        Return natO

    End Function

    Public Function getTagIdeXmlNfe() As ideNfe

        Dim xide As New ideNfe

        For Each Ide As XElement In xdoc.Descendants(ns + "ide")

            xide.cUF = Ide.Elements(ns + "cUF").Value
            xide.cNF = Ide.Elements(ns + "cNF").Value
            xide.natOp = Ide.Elements(ns + "natOp").Value
            xide.indPag = Ide.Elements(ns + "indPag").Value
            xide._mod = Ide.Elements(ns + "mod").Value
            xide.serie = Ide.Elements(ns + "serie").Value
            xide.nNF = Ide.Elements(ns + "nNF").Value
            xide.dhEmi = Ide.Elements(ns + "dhEmi").Value
            xide.tpNF = Ide.Elements(ns + "tpNF").Value
            xide.idDest = Ide.Elements(ns + "idDest").Value
            xide.cMunFG = Ide.Elements(ns + "cMunFG").Value
            xide.tpImp = Ide.Elements(ns + "tpImp").Value
            xide.tpEmis = Ide.Elements(ns + "tpEmis").Value
            xide.cDV = Ide.Elements(ns + "cDV").Value
            xide.tpAmb = Ide.Elements(ns + "tpAmb").Value
            xide.finNFe = Ide.Elements(ns + "finNFe").Value
            xide.indFinal = Ide.Elements(ns + "indFinal").Value
            xide.indPres = Ide.Elements(ns + "indPres").Value
            xide.procEmi = Ide.Elements(ns + "procEmi").Value
            xide.verProc = Ide.Elements(ns + "verProc").Value

        Next

        Return xide

    End Function

    Public Function getRecebimento() As List(Of Recebimento)

        Dim listaRec As New List(Of Recebimento)

        ' Creates one Recebimento per dup element, in document order. With no dup elements the
        ' list is empty rather than Nothing.
        For Each xElem As XElement In xdoc.Descendants(ns + "dup")

            Dim rec As New Recebimento

            rec.NumeroTitulo = xElem.Elements(ns + "nDup").Value
            rec.Vencimento = xElem.Elements(ns + "dVenc").Value

            If xElem.Elements(ns + "vDup").Value <> Nothing Then rec.Valor = xElem.Elements(ns + "vDup").Value.Replace(".", ",")

            listaRec.Add(rec)

        Next

        Return listaRec

    End Function

    Public Function getInfComplementares() As String

        ' Starting as empty text means a file without infAdic returns an empty string. If infAdic
        ' exists but has no infCpl, the result is Nothing instead.
        Dim infCopl As String = ""

        For Each xElem As XElement In xdoc.Descendants(ns + "infAdic")

            infCopl = xElem.Elements(ns + "infCpl").Value

        Next

        Return infCopl

    End Function

    Public Function getTransporte() As Transportadora

        Dim transp As New Transportadora

        For Each xElem As XElement In xdoc.Descendants(ns + "transporta")

            transp.Fantasia = xElem.Elements(ns + "xNome").Value
            transp.CGC = xElem.Elements(ns + "CNPJ").Value
            transp.cpf = xElem.Elements(ns + "CPF").Value
            transp.Inscrição = xElem.Elements(ns + "IE").Value
            transp.Endereço = xElem.Elements(ns + "xEnder").Value
            transp.Estado = xElem.Elements(ns + "UF").Value
            transp.Cidade = xElem.Elements(ns + "xMun").Value

            ' The plate is read only from veicTransp elements nested inside this transporta
            ' element; the last one found wins.
            For Each xveic As XElement In xElem.Descendants(ns + "veicTransp")

                transp.placaCarro = xveic.Elements(ns + "placa").Value

            Next

        Next

        Return transp


    End Function

    ''' <summary>
    ''' Adds the freight mode and volume data to the given Fatura and returns it. With several vol
    ''' elements, only the last one's values remain.
    ''' </summary>
    Public Function getVolumeTipoFrete(fat As Fatura) As Fatura

        For Each xElem As XElement In xdoc.Descendants(ns + "transp")

            fat.TipoFrete = xElem.Elements(ns + "modFrete").Value

        Next

        For Each xVol As XElement In xdoc.Descendants(ns + "vol")

            fat.QteVolume = xVol.Elements(ns + "qVol").Value
            fat.EspécieVolume = xVol.Elements(ns + "esp").Value
            fat.MarcaVolume = xVol.Elements(ns + "marca").Value
            fat.NúmeroVolume = xVol.Elements(ns + "nVol").Value

            If xVol.Elements(ns + "pesoB").Value <> Nothing Then fat.PesoBruto = xVol.Elements(ns + "pesoB").Value

            If xVol.Elements(ns + "pesoL").Value <> Nothing Then fat.PesoLiquido = xVol.Elements(ns + "pesoL").Value.Replace(".", ",")

        Next

        Return fat

    End Function

    Public Function getItensNota() As List(Of ItensNota)

        Dim listaItens As New List(Of ItensNota)

        Dim it As ItensNota

        ' Each det gets a fresh ItensNota. Because Add sits inside the prod loop, a det yields one
        ' entry per prod it contains and none if it has no prod.
        For Each xitem As XElement In xdoc.Descendants(ns + "det")

            it = New ItensNota

            For Each prtoduto As XElement In xitem.Descendants(ns + "prod")

                it.Código = prtoduto.Elements(ns + "cProd").Value
                it.codBarras = prtoduto.Elements(ns + "cEAN").Value
                it.Descrição = prtoduto.Elements(ns + "xProd").Value
                it.ncm = prtoduto.Elements(ns + "NCM").Value
                it.cfop = prtoduto.Elements(ns + "CFOP").Value

                If prtoduto.Elements(ns + "qCom").Value <> Nothing Then it.Qtde = prtoduto.Elements(ns + "qCom").Value.Replace(".", ",")

                If prtoduto.Elements(ns + "vUnCom").Value <> Nothing Then it.Unitário = prtoduto.Elements(ns + "vUnCom").Value.Replace(".", ",")

                If prtoduto.Elements(ns + "vProd").Value <> Nothing Then it.Total = prtoduto.Elements(ns + "vProd").Value.Replace(".", ",")

                ' The unit comes from the tax unit uTrib, while quantity and unit price come from
                ' the commercial fields qCom and vUnCom.
                it.Un = prtoduto.Elements(ns + "uTrib").Value

                ' If supplies "0" when the product has no vFrete, so rateioFrete is never Nothing
                ' here.
                it.rateioFrete = If(prtoduto.Elements(ns + "vFrete").Value, "0").Replace(".", ",")

                it.rateioFrete = it.rateioFrete.ToString.Replace(".", ",")

                it.CompoeTotal = prtoduto.Elements(ns + "indTot").Value

                ' Taxes are searched within the whole det element, not within prod.
                For Each tribut As XElement In xitem.Descendants(ns + "imposto")

                    For Each icms As XElement In tribut.Descendants(ns + "ICMS")
                        ' Elements.First is the ICMS group child, such as ICMS00 or ICMSSN102, and
                        ' it throws if ICMS has no child. SitTrib is orig followed by CST, or by
                        ' CSOSN when there is no CST. For example, orig 0 with CST 00 gives 000,
                        ' and orig 0 with CSOSN 102 gives 0102.
                        it.SitTrib = icms.Elements.First.Descendants(ns + "orig").Value


                        If icms.Elements.First.Descendants(ns + "CST").Value = Nothing Then
                            it.SitTrib &= icms.Elements.First.Descendants(ns + "CSOSN").Value
                        Else
                            it.SitTrib &= icms.Elements.First.Descendants(ns + "CST").Value
                        End If


                        If icms.Elements.First.Descendants(ns + "vICMS").Value <> Nothing Then it.ValIcms = icms.Elements.First.Descendants(ns + "vICMS").Value.Replace(".", ",")

                        If icms.Elements.First.Descendants(ns + "pICMS").Value <> Nothing Then it.PercIcms = icms.Elements.First.Descendants(ns + "pICMS").Value.Replace(".", ",")

                        ' This vBC is searched only inside the ICMS group, so the IPI base read
                        ' below cannot be mixed up with it.
                        If icms.Elements.First.Descendants(ns + "vBC").Value <> Nothing Then it.BaseIcms = icms.Elements.First.Descendants(ns + "vBC").Value.Replace(".", ",")

                    Next

                    For Each Ipi As XElement In tribut.Descendants(ns + "IPI")

                        ' Descendants finds these values inside whichever child of IPI holds them.
                        ' Absent or empty values leave the item's IPI fields unset.
                        If Ipi.Descendants(ns + "vIPI").Value <> Nothing Then it.ValIpi = Ipi.Descendants(ns + "vIPI").Value.Replace(".", ",")

                        If Ipi.Descendants(ns + "vBC").Value <> Nothing Then it.BaseIpi = Ipi.Descendants(ns + "vBC").Value.Replace(".", ",")

                        If Ipi.Descendants(ns + "pIPI").Value <> Nothing Then it.PerIpi = Ipi.Descendants(ns + "pIPI").Value.Replace(".", ",")

                    Next

                Next

                listaItens.Add(it)

            Next

        Next

        Return listaItens

    End Function

End Class
