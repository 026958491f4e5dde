' Loads one NF-e XML file, found by joining a configured folder with an access key, and copies its
' protocol and identification blocks into plain objects. The constructor either sets xdoc, or
' shows a message and sets ws_erro to 1 when the file is missing. Both getters read xdoc, so call
' them only after checking that flag. Every lookup uses the NF-e namespace held in ns.
Imports System.IO
Imports GerarPdfNFe.Model

Public Class XmlNFCe

    ''' <summary>
    ''' The configured path is used as a bare prefix, so it must end with a folder separator.
    ''' </summary>
    Public caminhoXml As String = Fu_le_Meuini("Danfe", "caminhoXmlNFCe", 500)
    Public xdoc As XDocument
    Dim ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"

    Sub New(ByVal chave As String)

        ' For example, prefix C:\xml\ and key K give C:\xml\K-nfe.xml.
        caminhoXml &= chave & "-nfe.xml"

        'verifiaca a existencia do arquivo
        If File.Exists(caminhoXml) Then
            xdoc = XDocument.Load(caminhoXml)
        Else
            MsgBox("XML Não encontrado no Caminho Especificado: " & caminhoXml)
            ' xdoc stays Nothing on this branch, so a later getter call would throw a
            ' NullReferenceException.
            ws_erro = 1
        End If
    End Sub


    Public Function getInfProt() As InfNfe

        Dim infNfe As New InfNfe
        ' Each matching infProt overwrites the fields, so the last one wins. If none is found, the
        ' object keeps its defaults. Elements(...).Value reads the first matching child and gives
        ' Nothing when it is absent.
        For Each item As XElement In xdoc.Descendants(ns + "infProt")
            infNfe.tpAmb = item.Elements(ns + "tpAmb").Value
            infNfe.verAplic = item.Elements(ns + "verAplic").Value
            infNfe.chNFe = item.Elements(ns + "chNFe").Value
            infNfe.dhRecbto = item.Elements(ns + "dhRecbto").Value
            infNfe.nProt = item.Elements(ns + "nProt").Value
            infNfe.digVal = item.Elements(ns + "digVal").Value
            infNfe.cStat = item.Elements(ns + "cStat").Value
            infNfe.xMotivo = item.Elements(ns + "xMotivo").Value
        Next

        Return infNfe
    End Function

    Public Function getIde() As ideNfe

        Dim infIde As New ideNfe
        ' This uses the same pattern as getInfProt: the last ide block found sets every field.
        For Each item As XElement In Me.xdoc.Descendants(ns + "ide")
            infIde.cUF = item.Elements(ns + "cUF").Value
            infIde.cNF = item.Elements(ns + "cNF").Value
            infIde.natOp = item.Elements(ns + "natOp").Value
            infIde.indPag = item.Elements(ns + "indPag").Value
            ' Mod is a VB keyword, which is why the target member is named _mod.
            infIde._mod = item.Elements(ns + "mod").Value
            infIde.serie = item.Elements(ns + "serie").Value
            infIde.nNF = item.Elements(ns + "nNF").Value
            infIde.dhEmi = item.Elements(ns + "dhEmi").Value
            infIde.tpNF = item.Elements(ns + "tpNF").Value
            infIde.idDest = item.Elements(ns + "idDest").Value
            infIde.cMunFG = item.Elements(ns + "cMunFG").Value
            infIde.tpImp = item.Elements(ns + "tpImp").Value
            infIde.tpEmis = item.Elements(ns + "tpEmis").Value
            infIde.cDV = item.Elements(ns + "cDV").Value
            infIde.tpAmb = item.Elements(ns + "tpAmb").Value
            infIde.finNFe = item.Elements(ns + "finNFe").Value
            infIde.indFinal = item.Elements(ns + "indFinal").Value
            infIde.indPres = item.Elements(ns + "indPres").Value
            infIde.procEmi = item.Elements(ns + "procEmi").Value
            infIde.verProc = item.Elements(ns + "verProc").Value

        Next

        Return infIde
    End Function

End Class
