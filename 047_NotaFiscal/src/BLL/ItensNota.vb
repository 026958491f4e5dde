Namespace BLL
Public Class ItensNota
    Private DAOItensNota As NotaFiscal.DAO.ItensNota = New NotaFiscal.DAO.ItensNota
    Function ConsultarItensNota(ByVal NúmeroDaNota As String)
        Return DAOItensNota.ConsultarItensNota(NúmeroDaNota)
    End Function
End Class
End Namespace
