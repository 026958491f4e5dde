' Turns an XML response into a readable message. The Sucesso flag decides whether error entries or
' a single status line are formatted, and any other or missing flag yields an empty string.
Imports System.Xml.Linq

Public Class cTrataRetornos

    Friend Function RecebeRetorno(ByVal returnXML As String) As String

        Dim xmlLinqReturn As XDocument = XDocument.Parse(returnXML)

        'RETORNA O ESTADO DE EXECUÇÃO: FALSE = ERRO / TRUE = SUCESSO
        Dim statusReturn As String = xmlLinqReturn.Descendants("Sucesso").Value

        Dim nfseContent As String = String.Empty

        ' Element names carry no namespace and the comparison is case-sensitive, so a namespaced
        ' response or a value such as "True" falls through to the empty result.
        If statusReturn = "false" Then
            nfseContent = returnFalse(xmlLinqReturn)
        ElseIf statusReturn = "true" Then
            nfseContent = returnTrue(xmlLinqReturn)
        End If

        Return nfseContent

    End Function

    Private Function returnFalse(ByVal xmlLinqReturn As XDocument) As String

        Dim numErro As Int32 = xmlLinqReturn.Descendants("Erro").Count - 1
        Dim nfseErrContent As String = String.Empty

        ' Each Erro element becomes a header line plus a "code - description" line, so two errors
        ' give four lines.
        For Each noErro As XElement In xmlLinqReturn.Descendants("Erro")

            nfseErrContent += "* Erro *" + vbNewLine
            nfseErrContent += noErro.Descendants("Codigo").Value
            nfseErrContent += " - " + noErro.Descendants("Descricao").Value + vbNewLine

        Next

        Return nfseErrContent

    End Function

    Private Function returnTrue(ByVal xmlLinqReturn As XDocument) As String

        Dim nfseMsgContent As String = String.Empty
        Dim nfseCodMsg As String = String.Empty
        Dim nfseDescMsg As String = String.Empty

        ' Only the first Codigo and Descricao anywhere in the response are read. Codes 1301 and
        ' 1302 are tagged as alerts, so code 1302 with description "X" gives "* ALERTA *" followed
        ' by "1302 - X".
        nfseCodMsg = xmlLinqReturn.Descendants("Codigo").Value
        nfseDescMsg = xmlLinqReturn.Descendants("Descricao").Value + vbNewLine

        If nfseCodMsg = "1301" Or nfseCodMsg = "1302" Then
            nfseMsgContent += "* ALERTA *" + vbNewLine
        Else
            nfseMsgContent += "* SUCESSO *" + vbNewLine
        End If

        nfseMsgContent += nfseCodMsg
        nfseMsgContent += " - " + nfseDescMsg

        Return nfseMsgContent

    End Function

End Class
