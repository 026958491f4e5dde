' Lists a client's Recebimento titles for one origin number, ordered by vencimento; Nothing when
' there are none rather than an empty list.
Namespace BLL
Public Class Recebimento
    Function ConsultarTítuloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NúmeroOrigem As String) As List(Of Model.Recebimento)
        Return Ler(Of Model.Recebimento)(ConnectionString, "select * from Recebimento where idcliente = ? and NumOrigem = ? order by vencimento", "", CódigoDoCliente, NúmeroOrigem)
    End Function
End Class
End Namespace
