' Looks up an invoice by number, either directly or through the NFCe variant of the lookup, with
' both calls handed to one per-instance DAO object.
Namespace BLL
Public Class Fatura
    Private DAOFaturas As Global.NotaFiscal.DAO.Fatura = New Global.NotaFiscal.DAO.Fatura
    Function ConsultarFaturaPorNúmero(ByVal NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaPorNúmero(NúmeroDaFatura)
    End Function
    Function ConsultarFaturaPorNúmeroNFCe(ByVal NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaPorNúmeroNFCe(NúmeroDaFatura)
    End Function
End Class
End Namespace
