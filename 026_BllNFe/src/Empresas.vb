Imports ModelNFe

''' <summary>
''' Company lookup by code, passed through to DaoNFe.Empresas.
''' </summary>
Public Class Empresas

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Empresas(pPastaSistema)
    End Sub

    Public Function ConsultarEmpresaPorCódigo(CódigoDaEmpresa As String)
        ConsultarEmpresaPorCódigo = Me.DalObjeto.consultarEmpresaPorCódigo(CódigoDaEmpresa)
    End Function

End Class
