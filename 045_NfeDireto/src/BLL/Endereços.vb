' Returns the client's address with the lowest codigo, since LerUm keeps only the first row.
Namespace BLL
Public Class Endereços
    Function ConsultarEndereçoPorCódigo(ByVal CódigoDoCliente As Integer) As Model.Endereços
        Return LerUm(Of Model.Endereços)(ConnectionString, "select * from Enderecos where codcli = ? order by codigo", "", CódigoDoCliente)
    End Function
End Class
End Namespace
