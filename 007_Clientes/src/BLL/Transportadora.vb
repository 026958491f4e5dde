' Forwards carrier lookups to one DAO.Transportadora created in the constructor. It offers four
' search keys (code, company name, trade name and CNPJ), each passed unchanged as text. The
' methods declare no return type, so callers receive Object and must cast the DAO's result.
Namespace BLL
Public Class Transportadora
    Private DAOTransportadora As DAO.Transportadora

    Public Sub New()
        DAOTransportadora = New DAO.Transportadora

    End Sub

    Public Function ConsultarTransportadoraPorCódigo(ByVal código As String)
        Return DAOTransportadora.ConsultarTransportadoraPorCódigo(código)
    End Function

    Public Function ConsultarTransportadoraPorNome(ByVal Empresa As String)
        Return DAOTransportadora.ConsultarTransportadoraPorNome(Empresa)
    End Function

    Public Function ConsultarTransportadoraPorFantasia(ByVal Fantasia As String)
        Return DAOTransportadora.ConsultarTransportadoraPorFantasia(Fantasia)
    End Function

    Public Function ConsultarTransportadoraPorCNPJ(ByVal CNPJ As String)
        Return DAOTransportadora.ConsultarTransportadoraPorCNPJ(CNPJ)
    End Function
End Class
End Namespace
