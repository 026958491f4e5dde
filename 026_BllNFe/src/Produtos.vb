' Keeps a DaoNFe.Produtos object, built from the system folder, in an untyped field; the lookups
' by code and by description forward their string through it by late binding and return its result
' as Object.
Imports ModelNFe

Public Class Produtos

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Produtos(pPastaSistema)
    End Sub

    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        ConsultarProdutoPorCódigo = Me.DalObjeto.ConsultarProdutoPorCódigo(CódigoProduto)
    End Function

    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        ConsultarProdutoPorDescrição = Me.DalObjeto.ConsultarProdutoPorDescrição(DescriçãoDoProduto)
    End Function

End Class
