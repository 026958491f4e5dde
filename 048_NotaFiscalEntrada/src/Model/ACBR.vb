' Plain carrier of public, mutable fields with no behaviour; callers fill and read it directly.
' Nearly every value is a String, including dates, counters and sequence numbers, so any parsing
' or formatting happens outside, and an unassigned one stays Nothing.
Namespace Model
Public Class ACBR

    Public versao As String

    Public tpAmb As String

    Public verAplic As String

    Public cStat As String

    Public xMotivo As String

    Public dhResp As String

    ''' <summary>
    ''' indCont is the only Integer field and reads 0 when never set.
    ''' </summary>
    Public indCont As Integer

    Public ultNSU As String

    Public maxNSU As String

    Public NomeArq As String

    Public NSU As String

    Public chNFe As String

    Public CNPJ As String

    Public xNome As String

    Public IE As String

    Public dEmi As String

    Public tpNF As String

    ''' <summary>
    ''' vNF is Decimal, so it defaults to 0 rather than Nothing.
    ''' </summary>
    Public vNF As Decimal

    Public digVal As String

    Public dhRecbto As String

    Public cSitNFe As String

    Public nProt As String

    Public XML As String

    Public cOrgao As String

    Public id As String

    Public dhEvento As String

    Public nSeqEvento As String

    Public tpEvento As String

    Public verEvento As String

    Public desEvento As String

    Public xJust As String

    Public EmiCnpj As String

    Public EmiIe As String

    Public EmixNome As String

    Public cteNProt As String

    Public cteChvCte As String

    Public cteDhemi As String

    Public cteModal As String

    Public cteDhRebcto As String


    Public CnpjDest As String

    Public cOrgaoAutor As String

    Public xEvento As String

    Public dhRegEvento As String

    Public emailDest As String

End Class
End Namespace
