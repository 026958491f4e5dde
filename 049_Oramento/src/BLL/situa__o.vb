' Forwards situação lookups by Integer code or by description text to a DAO.Situação owned by each
' situação object, passing the arguments through without validation.
Imports FreteCalcular
Imports Orçamento.DAO

Namespace BLL
Public Class situação

    Private DAOsituação As New DAO.Situação

    Public Function Consultarsituaçãoporcodigo(codigosituação As Integer)
        Return DAOsituação.ConsultarSituaçãoPorCódigo(codigosituação)
    End Function
    Public Function ConsultarSituaçãoPorescrição(DescriçãoSituação As String)
        Return DAOsituação.ConsultarSituaçãoPorDescrição(DescriçãoSituação)
    End Function
End Class
End Namespace
