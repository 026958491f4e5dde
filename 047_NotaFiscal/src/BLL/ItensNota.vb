' Fetches the items of a note by its number through a per-instance DAO object, returning that
' result as is.
Namespace BLL
Public Class ItensNota
    Private DAOItensNota As Global.NotaFiscal.DAO.ItensNota = New Global.NotaFiscal.DAO.ItensNota
    Function ConsultarItensNota(ByVal NúmeroDaNota As String)
        Return DAOItensNota.ConsultarItensNota(NúmeroDaNota)
    End Function
End Class
End Namespace
