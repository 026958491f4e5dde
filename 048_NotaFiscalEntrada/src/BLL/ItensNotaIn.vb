' Fetches an incoming invoice's items, keyed by invoice number and supplier code, through a
' DAO.ItensNotaIn created in the constructor.
Imports NotaFiscalEntrada.DAO

Namespace BLL
Public Class ItensNotaIn

    Dim DAOItensNotaIn As DAO.ItensNotaIn

    Public Sub New()

        DAOItensNotaIn = New DAO.ItensNotaIn()

    End Sub

    Public Function ConsultarItensNota(NúmeroDaNota As String, codfor As Integer)
        Return DAOItensNotaIn.ConsultarItensNota(NúmeroDaNota, codfor)
    End Function

End Class
End Namespace
