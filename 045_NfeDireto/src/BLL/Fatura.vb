' Fetches one invoice by its number from the fatura table, or Nothing if absent.
Namespace BLL
Public Class Fatura
    Function ConsultarFaturaPorNúmero(ByVal NúmeroDaFatura As String) As Model.Fatura
        Return LerUm(Of Model.Fatura)(ConnectionString, "select * from fatura where número = ?", "", NúmeroDaFatura)
    End Function
End Class
End Namespace
