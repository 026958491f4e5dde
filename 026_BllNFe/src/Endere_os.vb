' Every method forwards to a DaoNFe.Endereços built in the constructor from the folder path.
' DalObjeto has no declared type, so its member names are resolved only at run time.
Imports ModelNFe

''' <summary>
''' Customer address lookups, passed through to DaoNFe.Endereços.
''' </summary>
Public Class Endereços

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Endereços(pPastaSistema)
    End Sub

    Public Function ConsultarEndereçoPorCódigo(CódigoDoCliente As String)
        ConsultarEndereçoPorCódigo = Me.DalObjeto.consultarEndereçoPorCódigo(CódigoDoCliente)
    End Function

    Public Function ConsultarTipoEndereçoPorCódigo(CódigoDoCliente As String, TipoEndereco As String)
        ' Narrows the lookup to one address type of the customer.
        ConsultarTipoEndereçoPorCódigo = Me.DalObjeto.ConsultarTipoEndereçoPorCódigo(CódigoDoCliente, TipoEndereco)
    End Function

End Class
