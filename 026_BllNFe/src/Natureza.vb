' Passes each Consultar call to a DaoNFe.Natureza object built from the system folder and returns
' its string.
Imports ModelNFe

Public Class Natureza

    Dim DalObjeto

    Public Sub New(ByVal pPastaSistema As String)
        Me.DalObjeto = New DaoNFe.Natureza(pPastaSistema)
    End Sub

    Public Function Consultar(Natureza As String) As String
        Consultar = Me.DalObjeto.Consultar(Natureza)
    End Function

End Class
