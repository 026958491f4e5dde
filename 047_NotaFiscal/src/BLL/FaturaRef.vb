' Looks up a FaturaRef record by invoice number, delegated to a DAO object created with the
' instance.
Namespace BLL
Public Class FaturaRef
    Private DAOFaturas As Global.NotaFiscal.DAO.FaturaRef = New Global.NotaFiscal.DAO.FaturaRef
    Function ConsultarFatuPorNúmero(ByVal NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaRefPorNúmero(NúmeroDaFatura)
    End Function
End Class
End Namespace
