''' <summary>
''' Reads a NF-e XML file from disk and copies its text values into plain string fields held by one
''' NFe object. LoadXml is the only code that fills the object: it walks the ide, emit, det and
''' infProt elements under the portalfiscal NFe namespace and writes into the nested IdeNF, EmitNF,
''' DetNf and infprot instances created with the object. Header, issuer, tax and protocol fields are
''' single slots that each matching element overwrites, while every prod element adds a new ProdNF
''' to DetNf.Prod. No value is parsed or converted; quantities, amounts and dates stay as the XML
''' text.
''' </summary>
Public Class NFe


    Public Id As String
    Public Ide As New IdeNF
    Public Emit As New EmitNF
    Public Det As New DetNf
    Public infProtNFe As New infprot


    ''' <summary>
    ''' Caminho is passed to XDocument.Load, so a missing file or malformed XML raises an exception
    ''' before any field is changed.
    ''' </summary>
    Public Sub LoadXml(ByVal Caminho As String)
        Dim doc As XDocument = XDocument.Load(Caminho)
        ' Every lookup below adds this namespace, so elements written without it are not matched
        ' and their fields stay unset.
        Dim ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"
        ' Each ide found writes over the same Ide fields, so if the file had two, the values from
        ' the last one remain.
        For Each Ide1 In doc.Descendants(ns + "ide")
            ' Value on the Elements sequence is the Visual Basic XML extension, which returns the
            ' first match's text or Nothing when the child is absent, so missing tags leave
            ' Nothing rather than throwing.
            Ide.cUF = Ide1.Elements(ns + "cUF").Value
            Ide.cNF = Ide1.Elements(ns + "cNF").Value
            Ide.natOp = Ide1.Elements(ns + "natOp").Value
            Ide.indPag = Ide1.Elements(ns + "indPag").Value
            Ide.modNF = Ide1.Elements(ns + "modNF").Value
            Ide.serie = Ide1.Elements(ns + "serie").Value
            Ide.nNF = Ide1.Elements(ns + "nNF").Value
            Ide.dEmi = Ide1.Elements(ns + "dEmi").Value
            Ide.dSaiEnt = Ide1.Elements(ns + "dSaiEnt").Value
            Ide.hSaiEnt = Ide1.Elements(ns + "hSaiEnt").Value
            Ide.tpNF = Ide1.Elements(ns + "tpNF").Value
            Ide.cMunFG = Ide1.Elements(ns + "cMunFG").Value
            Ide.tpImp = Ide1.Elements(ns + "tpImp").Value
            Ide.tpEmis = Ide1.Elements(ns + "tpEmis").Value
            Ide.cDV = Ide1.Elements(ns + "cDV").Value
            Ide.tpAmb = Ide1.Elements(ns + "tpAmb").Value
            Ide.finNFe = Ide1.Elements(ns + "finNFe").Value
            Ide.procEmi = Ide1.Elements(ns + "procEmi").Value
            Ide.verProc = Ide1.Elements(ns + "verProc").Value
        Next
        For Each Emit1 In doc.Descendants(ns + "emit")
            Emit.CNPJ = Emit1.Elements(ns + "CNPJ").Value
            Emit.xNome = Emit1.Elements(ns + "xNome").Value
            Emit.xFant = Emit1.Elements(ns + "xFant").Value
            ' Address children are read from enderEmit, while IE and CRT below are direct children
            ' of emit.
            For Each End1 In Emit1.Descendants(ns + "enderEmit")
                Emit.xLgr = End1.Elements(ns + "xLgr").Value
                Emit.nro = End1.Elements(ns + "nro").Value
                Emit.xCpl = End1.Elements(ns + "xCpl").Value
                Emit.xBairro = End1.Elements(ns + "xBairro").Value
                Emit.xMun = End1.Elements(ns + "xMun").Value
                Emit.UF = End1.Elements(ns + "UF").Value
                Emit.CEP = End1.Elements(ns + "CEP").Value
                Emit.cPais = End1.Elements(ns + "cPais").Value
                Emit.xPais = End1.Elements(ns + "xPais").Value
            Next
            Emit.IE = Emit1.Elements(ns + "IE").Value
            Emit.CRT = Emit1.Elements(ns + "CRT").Value
        Next
        ' Det.Prod is never cleared, so calling LoadXml twice on one NFe appends the products a
        ' second time.
        For Each Det1 In doc.Descendants(ns + "det")
            For Each Prod1 In Det1.Descendants(ns + "prod")
                ' A fresh ProdNF per prod element keeps list entries independent; for a note with
                ' three det items, Det.Prod ends with three entries in document order.
                Dim P As New DetNf.ProdNF
                P.cProd = Prod1.Elements(ns + "cProd").Value
                P.cEAN = Prod1.Elements(ns + "cEAN").Value
                P.xProd = Prod1.Elements(ns + "xProd").Value
                P.NCM = Prod1.Elements(ns + "NCM").Value
                P.CFOP = Prod1.Elements(ns + "CFOP").Value
                P.uCom = Prod1.Elements(ns + "uCom").Value
                P.qCom = Prod1.Elements(ns + "qCom").Value
                P.vUnCom = Prod1.Elements(ns + "vUnCom").Value
                P.vProd = Prod1.Elements(ns + "vProd").Value
                P.cEANTrib = Prod1.Elements(ns + "cEANTrib").Value
                P.uTrib = Prod1.Elements(ns + "uTrib").Value
                P.qTrib = Prod1.Elements(ns + "qTrib").Value
                P.vUnTrib = Prod1.Elements(ns + "vUnTrib").Value
                P.vFrete = Prod1.Elements(ns + "vFrete").Value
                P.indTot = Prod1.Elements(ns + "indTot").Value
                P.xPed = Prod1.Elements(ns + "xPed").Value
                Det.Prod.Add(P)
            Next
            ' This searches the whole document, not just Det1, and writes into the single
            ' Det.Imposto object, so with three det elements every pass rereads all imposto blocks
            ' and the final values come from the last imposto in the file.
            For Each Imp In doc.Descendants(ns + "imposto")
                For Each ICMS1 In Imp.Descendants(ns + "ICMS")
                    ' First picks the first child under ICMS, the group element that holds orig
                    ' and CST; if ICMS has no child element, First throws
                    ' InvalidOperationException.
                    Det.Imposto.ICMS.orig = ICMS1.Elements().First.Descendants(ns + "orig").Value
                    Det.Imposto.ICMS.CST = ICMS1.Elements().First.Descendants(ns + "CST").Value
                    Det.Imposto.ICMS.vICMS = ICMS1.Elements().First.Descendants(ns + "vICMS").Value
                    Det.Imposto.ICMS.motDesICMS = ICMS1.Elements().First.Descendants(ns + "motDesICMS").Value
                Next
                For Each Pis1 In Imp.Descendants(ns + "PIS")
                    Det.Imposto.PIS.CST = Pis1.Elements().First.Descendants(ns + "CST").Value
                Next
                For Each Coffins1 In Imp.Descendants(ns + "COFINS")
                    Det.Imposto.COFINS.CST = Coffins1.Elements().First.Descendants(ns + "CST").Value
                Next
            Next
        Next
        ' When the file has no infProt, as in a note without its authorization protocol, these
        ' fields keep their earlier values.
        For Each Prot1 In doc.Descendants(ns + "infProt")
            infProtNFe.xMotivo = Prot1.Elements(ns + "xMotivo").Value
            ' The cStat element is stored in the field named sCtat.
            infProtNFe.sCtat = Prot1.Elements(ns + "cStat").Value
            infProtNFe.chNFe = Prot1.Elements(ns + "chNFe").Value
        Next
    End Sub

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

    Public Class infprot
        Public xMotivo As String
        Public sCtat As String
        Public chNFe As String
    End Class

    Public Class DetNf

        ''' <summary>
        ''' Filled only by LoadXml, one entry per prod element, in the order the elements appear.
        ''' </summary>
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


        ''' <summary>
        ''' A single ImpostoNF shared by all products, so it holds one set of tax values rather than
        ''' one per item.
        ''' </summary>
        Public Imposto As New ImpostoNF
        Public Class ImpostoNF
            Public ICMS As New impostoICMS
            Public Class impostoICMS
                Public orig As String
                Public CST As String
                Public vICMS As String
                Public motDesICMS As String
            End Class
            Public COFINS As New impostoCOFINS
            Public Class impostoPIS
                Public CST As String

            End Class
            Public PIS As New impostoPIS
            Public Class impostoCOFINS
                Public CST As String

            End Class

        End Class

    End Class

End Class
