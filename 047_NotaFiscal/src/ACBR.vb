''' <summary>
''' One document of an ACBrMonitor DF-e distribution reply, as LerLog reads it from SAI.TXT.
''' </summary>
Public Class ACBR
    Public cStat, xMotivo, dhResp, ultNSU, maxNSU, NomeArq, NSU, chNFe, CNPJ, xNome, IE, dEmi, tpNF As String
    Public indCont As Integer
    Public vNF As Decimal
    Public digVal, dhRecbto, cSitNFe, nProt, XML, cOrgao, dhEvento, nSeqEvento, tpEvento, desEvento, xEvento As String
End Class
