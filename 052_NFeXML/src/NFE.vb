''' <summary>
''' Reads one NF-e XML file into plain string fields grouped by section. LoadXml walks the ide, emit
''' and det elements of the document's fixed namespace and copies each child's text into the Ide,
''' Emit and Det objects created with the instance. Every value stays text, with no parsing or
''' validation, and a missing element leaves its field Nothing. Product lines accumulate in Det.Prod
''' while tax fields sit in one shared object, so LoadXml needs a fresh instance to hold the
''' contents of a single file.
''' </summary>
Public Class NFe
    Public Id As String
    Public Ide As IdeNF = New IdeNF
    Public Emit As EmitNF = New EmitNF
    Public Det As DetNf = New DetNf

    Sub LoadXml(ByVal Caminho As String)
        ' Load errors such as a missing file or malformed XML are not caught here and reach the
        ' caller.
        Dim xdoc As XDocument = XDocument.Load(Caminho)
        ' Every name lookup below is qualified with this namespace, so elements outside it are not
        ' matched.
        Dim xNS As XNamespace = "http://www.portalfiscal.inf.br/nfe"

        ' Value on the Elements result yields the text of the first matching child, or Nothing
        ' when there is none. If the document holds several ide elements, each pass overwrites Ide
        ' and the last one wins.
        For Each Ide2 In xdoc.Descendants(xNS + "ide")
            Ide.cUF = Ide2.Elements(xNS + "cUF").Value
            Ide.cNF = Ide2.Elements(xNS + "cNF").Value
            Ide.natOp = Ide2.Elements(xNS + "natOp").Value
            Ide.indPag = Ide2.Elements(xNS + "indPag").Value
            Ide.modNF = Ide2.Elements(xNS + "modNF").Value
            Ide.serie = Ide2.Elements(xNS + "serie").Value
            Ide.nNF = Ide2.Elements(xNS + "nNF").Value
            ' The emission timestamp is read from dhEmi and stored in the dEmi field.
            Ide.dEmi = Ide2.Elements(xNS + "dhEmi").Value
            Ide.dSaiEnt = Ide2.Elements(xNS + "dSaiEnt").Value
            Ide.hSaiEnt = Ide2.Elements(xNS + "hSaiEnt").Value
            Ide.tpNF = Ide2.Elements(xNS + "tpNF").Value
            Ide.cMunFG = Ide2.Elements(xNS + "cMunFG").Value
            Ide.tpImp = Ide2.Elements(xNS + "tpImp").Value
            Ide.tpEmis = Ide2.Elements(xNS + "tpEmis").Value
            Ide.cDV = Ide2.Elements(xNS + "cDV").Value
            Ide.tpAmb = Ide2.Elements(xNS + "tpAmb").Value
            Ide.finNFe = Ide2.Elements(xNS + "finNFe").Value
            Ide.procEmi = Ide2.Elements(xNS + "procEmi").Value
            Ide.verProc = Ide2.Elements(xNS + "verProc").Value
        Next

        For Each Emit2 In xdoc.Descendants(xNS + "emit")
            Emit.CNPJ = Emit2.Elements(xNS + "CNPJ").Value
            Emit.xNome = Emit2.Elements(xNS + "xNome").Value
            Emit.xFant = Emit2.Elements(xNS + "xFant").Value
            ' Address fields come from enderEmit descendants; with more than one, the last
            ' overwrites the earlier ones.
            For Each Emit2A In Emit2.Descendants(xNS + "enderEmit")
                Emit.xLgr = Emit2A.Elements(xNS + "xLgr").Value
                Emit.nro = Emit2A.Elements(xNS + "nro").Value
                Emit.xCpl = Emit2A.Elements(xNS + "xCpl").Value
                Emit.xBairro = Emit2A.Elements(xNS + "xBairro").Value
                Emit.cMun = Emit2A.Elements(xNS + "cMun").Value
                Emit.xMun = Emit2A.Elements(xNS + "xMun").Value
                Emit.UF = Emit2A.Elements(xNS + "UF").Value
                Emit.CEP = Emit2A.Elements(xNS + "CEP").Value
                Emit.cPais = Emit2A.Elements(xNS + "cPais").Value
                Emit.xPais = Emit2A.Elements(xNS + "xPais").Value
            Next
            Emit.IE = Emit2.Elements(xNS + "IE").Value
            Emit.CRT = Emit2.Elements(xNS + "CRT").Value
        Next

        ' Each det contributes its prod entries as new ProdNF items. A file with two det elements
        ' holding one prod each leaves two entries in Det.Prod, appended after any from earlier
        ' calls.
        For Each Det2 In xdoc.Descendants(xNS + "det")
            For Each Prod2 In Det2.Descendants(xNS + "prod")
                Dim Prod As New DetNf.ProdNF
                Prod.cProd = Prod2.Elements(xNS + "cProd").Value
                Prod.cEAN = Prod2.Elements(xNS + "cEAN").Value
                Prod.xProd = Prod2.Elements(xNS + "xProd").Value
                Prod.NCM = Prod2.Elements(xNS + "NCM").Value
                Prod.CFOP = Prod2.Elements(xNS + "CFOP").Value
                Prod.uCom = Prod2.Elements(xNS + "uCom").Value
                Prod.qCom = Prod2.Elements(xNS + "qCom").Value
                Prod.vUnCom = Prod2.Elements(xNS + "vUnCom").Value
                Prod.vProd = Prod2.Elements(xNS + "vProd").Value
                Prod.cEANTrib = Prod2.Elements(xNS + "cEANTrib").Value
                Prod.uTrib = Prod2.Elements(xNS + "uTrib").Value
                Prod.qTrib = Prod2.Elements(xNS + "qTrib").Value
                Prod.vUnTrib = Prod2.Elements(xNS + "vUnTrib").Value
                Prod.vFrete = Prod2.Elements(xNS + "vFrete").Value
                Prod.indTot = Prod2.Elements(xNS + "indTot").Value
                Prod.xPed = Prod2.Elements(xNS + "xPed").Value
                Det.Prod.Add(Prod)
            Next
            ' This loop searches the whole document for imposto, and Det.Imposto is a single
            ' object. With two items, every det pass rewrites it, and the values left are those of
            ' the last imposto in document order.
            For Each Imposot2 In xdoc.Descendants(xNS + "imposto")
                For Each EnderEmit3 In Imposot2.Descendants(xNS + "ICMS")
                    ' First takes the first child element of ICMS, and orig, CST and the others
                    ' are read beneath it. An ICMS element with no child elements makes First
                    ' throw.
                    Det.Imposto.ICMS.orig = EnderEmit3.Elements().First.Descendants(xNS + "orig").Value
                    Det.Imposto.ICMS.CST = EnderEmit3.Elements().First.Descendants(xNS + "CST").Value
                    Det.Imposto.ICMS.vICMS = EnderEmit3.Elements().First.Descendants(xNS + "vICMS").Value
                    Det.Imposto.ICMS.motDesICMS = EnderEmit3.Elements().First.Descendants(xNS + "motDesICMS").Value

                Next
                For Each EnderEmit3 In Imposot2.Descendants(xNS + "PIS")
                    ' Same pattern as ICMS: only the CST under the first child of PIS is kept.
                    Det.Imposto.PIS.CST = EnderEmit3.Elements().First.Descendants(xNS + "CST").Value
                Next
                For Each EnderEmit3 In Imposot2.Descendants(xNS + "COFINS")
                    Det.Imposto.COFINS.CST = EnderEmit3.Elements().First.Descendants(xNS + "CST").Value
                Next
            Next

        Next
    End Sub

    ''' <summary>
    ''' Identification fields copied verbatim from ide; all are strings, so codes and dates keep
    ''' their original text.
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
    ''' Issuer data, with the enderEmit address fields flattened onto the same object.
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

    Public Class DetNf
        ''' <summary>
        ''' Grows by one entry per prod element across every LoadXml call and is never cleared.
        ''' </summary>
        Public Prod As New List(Of ProdNF)
        Public Imposto As New ImpostoNF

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

        ''' <summary>
        ''' Holds one set of tax values per NFe, not one per product line.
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
