' Queries receivable titles for one customer, identified by an integer code: a single title by its
' number or by its origin number, or the open titles within a date range. All three delegate to
' one DAO object per instance.
Namespace BLL
Public Class Recebimento
    Private DAORecebimento As Global.NotaFiscal.DAO.Recebimento = New Global.NotaFiscal.DAO.Recebimento
    Function ConsultarTítuloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        Return DAORecebimento.ConsultarTituloPorNúmero(CódigoDoCliente, NúmeroDoTítulo)
    End Function
    Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NúmeroOrigem As String)
        Return DAORecebimento.ConsultarTituloPorNúmeroOrigem(CódigoDoCliente, NúmeroOrigem)
    End Function
    ''' <summary>
    ''' Both period bounds go to the DAO as given; this method neither orders nor validates them.
    ''' </summary>
    Function ConsultarTitulosEmAberto(ByVal CódigoDoCliente As Integer, ByVal PeríodoInicial As Date, ByVal PeríodoFinal As Date)
        Return DAORecebimento.ConsultarTitulosEmAberto(CódigoDoCliente, PeríodoInicial, PeríodoFinal)
    End Function
End Class
End Namespace
