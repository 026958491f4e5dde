Namespace BLL
Public Class FaturaRef
    Private DAOFaturas As NotaFiscal.DAO.FaturaRef = New NotaFiscal.DAO.FaturaRef
    Function ConsultarFatuPorNúmero(ByVal NúmeroDaFatura As String)
        Return DAOFaturas.consultarFaturaRefPorNúmero(NúmeroDaFatura)
    End Function
End Class
End Namespace
