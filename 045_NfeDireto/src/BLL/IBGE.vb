' Finds a municipality's IBGE row by name and state, bound to the placeholders in that order.
Namespace BLL
Public Class IBGE
    Function ConsultarIbgePorNomeMunic(ByVal Município As String, ByVal Estado As String) As Model.IBGE
        Return LerUm(Of Model.IBGE)(connectionStringIbge, "select * from IBGE where NomeMunic = ? and estado = ?", "", Município, Estado)
    End Function
End Class
End Namespace
