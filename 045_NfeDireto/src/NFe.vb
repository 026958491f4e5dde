' Loads an NF-e XML file into nested objects: identification in Ide, issuer in Emit, product lines
' and taxes in Det, and the authorization result in infProtNFe. LoadXml parses the whole file into
' an XDocument with DTDs refused, then walks the portalfiscal namespace section by section,
' copying element text into string fields. A missing element leaves Nothing rather than raising,
' because the Visual Basic Value property on an element sequence returns Nothing when the sequence
' is empty. The nested objects are created with each NFe, so LoadXml fills them in place.
Imports System.Xml
Imports System.Xml.Linq

Public Class NFe
    ''' <summary>
    ''' LoadXml does not assign Id; it stays Nothing unless a caller sets it.
    ''' </summary>
    Public Id As String

    Public Ide As New IdeNF

    Public Emit As New EmitNF

    Public Det As New DetNf

    Public infProtNFe As New infprot


    ''' <summary>
    ''' Calling LoadXml twice on one instance overwrites Ide, Emit, Imposto and infProtNFe but
    ''' appends to Det.Prod, so a new NFe is needed for each file.
    ''' </summary>
    Public Sub LoadXml(ByVal Caminho As String)
        Dim configuracao As New XmlReaderSettings
        ' Prohibit makes the reader throw an XmlException on any DOCTYPE, and a Nothing resolver
        ' stops it from fetching external resources.
        configuracao.DtdProcessing = DtdProcessing.Prohibit
        configuracao.XmlResolver = Nothing
        Dim xml As XDocument
        ' The Using block releases the file once the tree is loaded; all later steps read the
        ' in-memory XDocument.
        Using leitor As XmlReader = XmlReader.Create(Caminho, configuracao)
            xml = XDocument.Load(leitor)
        End Using
        ' Every lookup below needs this namespace prefix; a bare name such as "ide" would not
        ' match elements in this namespace.
        Dim ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"

        ' Descendants searches the whole tree, so if several ide elements occur, the values of the
        ' last one remain.
        For Each conteudo As XElement In xml.Descendants(ns + "ide")
            ' Elements(...).Value takes the first matching child's text, or Nothing when that
            ' child is absent, so missing tags do not throw.
            Ide.cUF = conteudo.Elements(ns + "cUF").Value
            Ide.cNF = conteudo.Elements(ns + "cNF").Value
            Ide.natOp = conteudo.Elements(ns + "natOp").Value
            Ide.indPag = conteudo.Elements(ns + "indPag").Value
            Ide.modNF = conteudo.Elements(ns + "modNF").Value
            Ide.serie = conteudo.Elements(ns + "serie").Value
            Ide.nNF = conteudo.Elements(ns + "nNF").Value
            Ide.dEmi = conteudo.Elements(ns + "dEmi").Value
            Ide.dSaiEnt = conteudo.Elements(ns + "dSaiEnt").Value
            Ide.hSaiEnt = conteudo.Elements(ns + "hSaiEnt").Value
            Ide.tpNF = conteudo.Elements(ns + "tpNF").Value
            Ide.cMunFG = conteudo.Elements(ns + "cMunFG").Value
            Ide.tpImp = conteudo.Elements(ns + "tpImp").Value
            Ide.tpEmis = conteudo.Elements(ns + "tpEmis").Value
            Ide.cDV = conteudo.Elements(ns + "cDV").Value
            Ide.tpAmb = conteudo.Elements(ns + "tpAmb").Value
            Ide.finNFe = conteudo.Elements(ns + "finNFe").Value
            Ide.procEmi = conteudo.Elements(ns + "procEmi").Value
            Ide.verProc = conteudo.Elements(ns + "verProc").Value
        Next

        For Each conteudo As XElement In xml.Descendants(ns + "emit")
            Emit.CNPJ = conteudo.Elements(ns + "CNPJ").Value
            Emit.xNome = conteudo.Elements(ns + "xNome").Value
            Emit.xFant = conteudo.Elements(ns + "xFant").Value
            ' Address children are flattened onto Emit itself; the EmitNF.enderEmit field is not
            ' filled here.
            For Each endereco As XElement In conteudo.Descendants(ns + "enderEmit")
                Emit.xLgr = endereco.Elements(ns + "xLgr").Value
                Emit.nro = endereco.Elements(ns + "nro").Value
                Emit.xCpl = endereco.Elements(ns + "xCpl").Value
                Emit.xBairro = endereco.Elements(ns + "xBairro").Value
                Emit.cMun = endereco.Elements(ns + "cMun").Value
                Emit.xMun = endereco.Elements(ns + "xMun").Value
                Emit.UF = endereco.Elements(ns + "UF").Value
                Emit.CEP = endereco.Elements(ns + "CEP").Value
                Emit.cPais = endereco.Elements(ns + "cPais").Value
                Emit.xPais = endereco.Elements(ns + "xPais").Value
            Next
            Emit.IE = conteudo.Elements(ns + "IE").Value
            Emit.CRT = conteudo.Elements(ns + "CRT").Value
        Next

        ' Each det adds one ProdNF per prod element, in document order, so Det.Prod indexes follow
        ' item order.
        For Each detItem As XElement In xml.Descendants(ns + "det")
            For Each conteudoprod As XElement In detItem.Descendants(ns + "prod")

                ' A fresh ProdNF for each item keeps earlier list entries from being overwritten.
                Dim conteudo = New DetNf.ProdNF
                conteudo.cProd = conteudoprod.Elements(ns + "cProd").Value
                conteudo.cEAN = conteudoprod.Elements(ns + "cEAN").Value
                conteudo.xProd = conteudoprod.Elements(ns + "xProd").Value
                conteudo.NCM = conteudoprod.Elements(ns + "NCM").Value
                conteudo.CFOP = conteudoprod.Elements(ns + "CFOP").Value
                conteudo.uCom = conteudoprod.Elements(ns + "uCom").Value
                ' Quantities and prices stay as raw text from the XML; nothing here parses or
                ' checks them.
                conteudo.qCom = conteudoprod.Elements(ns + "qCom").Value
                conteudo.vUnCom = conteudoprod.Elements(ns + "vUnCom").Value
                conteudo.vProd = conteudoprod.Elements(ns + "vProd").Value
                conteudo.cEANTrib = conteudoprod.Elements(ns + "cEANTrib").Value
                conteudo.uTrib = conteudoprod.Elements(ns + "uTrib").Value
                conteudo.qTrib = conteudoprod.Elements(ns + "qTrib").Value
                conteudo.vUnTrib = conteudoprod.Elements(ns + "vUnTrib").Value
                conteudo.vFrete = conteudoprod.Elements(ns + "vFrete").Value
                conteudo.indTot = conteudoprod.Elements(ns + "indTot").Value
                conteudo.xPed = conteudoprod.Elements(ns + "xPed").Value

                Det.Prod.Add(conteudo)
            Next

            ' Imposto is a single object, so each det overwrites it; after the loop it holds the
            ' taxes of the last item only.
            For Each conteudoImposto As XElement In detItem.Descendants(ns + "imposto")
                For Each impostoIcms As XElement In conteudoImposto.Descendants(ns + "ICMS")
                    ' Elements.First picks the group element inside ICMS whatever its name, so
                    ' orig, CST, vICMS and motDesICMS are found under any group; an ICMS element
                    ' with no children makes First throw InvalidOperationException.
                    Det.Imposto.ICMS.orig = impostoIcms.Elements.First.Descendants(ns + "orig").Value
                    Det.Imposto.ICMS.CST = impostoIcms.Elements.First.Descendants(ns + "CST").Value
                    Det.Imposto.ICMS.vICMS = impostoIcms.Elements.First.Descendants(ns + "vICMS").Value
                    Det.Imposto.ICMS.motDesICMS = impostoIcms.Elements.First.Descendants(ns + "motDesICMS").Value
                Next

                For Each impostoIcms As XElement In conteudoImposto.Descendants(ns + "PIS")
                    ' From PIS and COFINS only the CST is kept, again read from the first child
                    ' group.
                    Det.Imposto.PIS.CST = impostoIcms.Elements.First.Descendants(ns + "CST").Value
                Next

                For Each impostoIcms As XElement In conteudoImposto.Descendants(ns + "COFINS")
                    Det.Imposto.COFINS.CST = impostoIcms.Elements.First.Descendants(ns + "CST").Value
                Next
            Next

        Next

        For Each conteudo As XElement In xml.Descendants(ns + "infProt")
            infProtNFe.xMotivo = conteudo.Elements(ns + "xMotivo").Value
            ' The cStat value is stored in the field spelled sCtat; with no infProt element all
            ' three fields stay Nothing.
            infProtNFe.sCtat = conteudo.Elements(ns + "cStat").Value
            infProtNFe.chNFe = conteudo.Elements(ns + "chNFe").Value
        Next

    End Sub

    ''' <summary>
    ''' Flat copy of the ide element; every field, dates and codes included, is raw text.
    ''' </summary>
    Public Class IdeNF
        Public cUF As String
        Public cNF As String
        Public natOp As String
        Public indPag As String
        Public modNF As String
        Public serie As String
        Public nNF As String
        Public dEmi As String
        Public dSaiEnt As String
        Public hSaiEnt As String
        Public tpNF As String
        Public cMunFG As String
        Public tpImp As String
        Public tpEmis As String
        Public cDV As String
        Public tpAmb As String
        Public finNFe As String
        Public procEmi As String
        Public verProc As String

    End Class

    ''' <summary>
    ''' Issuer data with the address flattened into xLgr through xPais.
    ''' </summary>
    Public Class EmitNF
        Public CNPJ As String
        Public xNome As String
        Public xFant As String
        Public enderEmit As String
        Public xLgr As String
        Public nro As String
        Public xCpl As String
        Public xBairro As String
        Public cMun As String
        Public xMun As String
        Public UF As String
        Public CEP As String
        Public cPais As String
        Public xPais As String
        Public IE As String
        Public CRT As String

    End Class

    ''' <summary>
    ''' Authorization result: reason text, status code in sCtat, and access key.
    ''' </summary>
    Public Class infprot
        Public xMotivo As String
        Public sCtat As String
        Public chNFe As String
    End Class

    ''' <summary>
    ''' Holds every product line in Prod but only one ImpostoNF, so taxes are not paired with
    ''' individual lines.
    ''' </summary>
    Public Class DetNf
        Public Prod As New List(Of ProdNF)

        Public Class ProdNF
            Public cProd As String
            Public cEAN As String
            Public xProd As String
            Public NCM As String
            Public CFOP As String
            Public uCom As String
            Public qCom As String
            Public vUnCom As String
            Public vProd As String
            Public cEANTrib As String
            Public uTrib As String
            Public qTrib As String
            Public vUnTrib As String
            Public vFrete As String
            Public indTot As String
            Public xPed As String
        End Class

        Public Imposto As New ImpostoNF

        ''' <summary>
        ''' Sub-objects are created eagerly, so LoadXml can assign CST and the other fields without
        ''' checking for Nothing.
        ''' </summary>
        Public Class ImpostoNF
            Public ICMS As New impostoICMS
            Public COFINS As New impostoCOFINS
            Public PIS As New impostoPIS

            Public Class impostoICMS
                Public orig As String
                Public CST As String
                Public vICMS As String
                Public motDesICMS As String
            End Class

            Public Class impostoPIS
                Public CST As String
            End Class

            Public Class impostoCOFINS
                Public CST As String
            End Class
        End Class

    End Class


End Class
