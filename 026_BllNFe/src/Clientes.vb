Imports ModelNFe

''' <summary>
''' Customer lookup by code, passed through to DaoNFe.Clientes.
''' </summary>
Public Class Clientes

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Clientes(pPastaSistema)
    End Sub

    Public Function ConsultarClientePorCódigo(CódigoDoCliente As Integer)
        ConsultarClientePorCódigo = Me.DalObjeto.ConsultarClientePorCódigo(CódigoDoCliente)
    End Function

End Class
