' Returns the client's phone row with the lowest codigo, mapping column Telefone to field Fone.
Namespace BLL
Public Class Telefone
    Function ConsultarTelefonePorCódigo(ByVal CódigoDoCliente As Integer) As Model.Telefone
        Return LerUm(Of Model.Telefone)(ConnectionString, "select * from Telefones where codcli = ? order by codigo", "Telefone=Fone", CódigoDoCliente)
    End Function
End Class
End Namespace
