' Loads an event XML file from a folder set in estoque.ini and maps its elements into Evento and
' RetEvento objects. The constructor must run first; if the file is missing, it sets the shared
' ws_erro flag and leaves xdoc as Nothing. After that, both readers return Nothing at once. Any
' error while reading also sets the flag, shows a message box and returns Nothing, so callers
' check ws_erro instead of catching exceptions.
Imports System.Xml.Linq
Imports System.Xml
Imports System.Xml.XPath

Public Class XMLEvento
    ''' <summary>
    ''' Field initializers run before the constructor body, so this holds the folder read from the
    ''' ini file when New appends the key.
    ''' </summary>
    Public caminhoXml As String = GeraPDFModulo.Fu_le_Meuini("Danfe", "CaminhoXmlEvento", 500)
    Public xdoc As XDocument
    Private ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"
    Public Sub New(chave As String)
        ' The file name is the key plus ".xml", joined straight onto the configured value, so that
        ' value must end with a path separator.
        caminhoXml = caminhoXml & chave & ".xml"
        If System.IO.File.Exists(caminhoXml) Then
            xdoc = XDocument.Load(caminhoXml)
        Else
            MsgBox("XML Não encontrado no Caminho Especificado: " & caminhoXml)
            ws_erro = 1
        End If
    End Sub

    Public Function infEvento() As Evento
        If ws_erro = 1 Then
            Exit Function
        End If

        Dim evento As New Evento

        Try
            ' Only the first infEvento is used, because of Exit For. Element lookups use the
            ' portal-fiscal namespace, and a missing child element yields Nothing instead of an
            ' error.
            For Each act In xdoc.Descendants(ns + "infEvento")
                evento.cOrgao = act.Elements(ns + "cOrgao").Value
                evento.tpAmb = act.Elements(ns + "tpAmb").Value
                evento.CNPJ = act.Elements(ns + "CNPJ").Value
                evento.chNFe = act.Elements(ns + "chNFe").Value
                evento.dhEvento = act.Elements(ns + "dhEvento").Value
                evento.tpEvento = act.Elements(ns + "tpEvento").Value
                evento.nSeqEvento = act.Elements(ns + "nSeqEvento").Value
                evento.verEvento = act.Elements(ns + "verEvento").Value
                Exit For
            Next

            ' The descriptive fields come from the first detEvento; an element that a given event
            ' type lacks, such as xCorrecao, is left as Nothing.
            For Each act In xdoc.Descendants(ns + "detEvento")
                evento.descEvento = act.Elements(ns + "descEvento").Value
                evento.xCorrecao = act.Elements(ns + "xCorrecao").Value
                evento.xCondUso = act.Elements(ns + "xCondUso").Value
                evento.nProt = act.Elements(ns + "nProt").Value
                evento.xJust = act.Elements(ns + "xJust").Value
                Exit For
            Next
            Return evento

        Catch ex As Exception
            ws_erro = 1
            MsgBox("Erro infEvento : " & ex.Message, 16, "ERRO")
            Exit Function
        End Try
    End Function


    Public Function retEvento() As RetEvento

        If ws_erro = 1 Then
            Exit Function
        End If

        Try
            Dim evento As New RetEvento

            ' With no Exit For, each matching infEvento overwrites the fields, so the result
            ' reflects the last one in document order, while infEvento() reads the first.
            For Each act In xdoc.Descendants(ns + "infEvento")
                evento.tpAmb = act.Elements(ns + "tpAmb").Value
                evento.verAplic = act.Elements(ns + "verAplic").Value
                evento.cOrgao = act.Elements(ns + "cOrgao").Value
                evento.status = act.Elements(ns + "cStat").Value
                evento.motivo = act.Elements(ns + "xMotivo").Value
                evento.chNFe = act.Elements(ns + "chNFe").Value
                evento.tpEvento = act.Elements(ns + "tpEvento").Value
                evento.evento = act.Elements(ns + "xEvento").Value
                evento.nSeqEvento = act.Elements(ns + "nSeqEvento").Value
                evento.cnpjDest = act.Elements(ns + "CNPJDest").Value
                evento.emailDest = act.Elements(ns + "emailDest").Value
                evento.dhRegEvento = act.Elements(ns + "dhRegEvento").Value
                evento.nProt = act.Elements(ns + "nProt").Value
            Next

            Return evento

        Catch ex As Exception
            ws_erro = 1
            MsgBox("Erro retEvento : " & ex.Message, 16, "ERRO")
            Exit Function
        End Try
    End Function

End Class
