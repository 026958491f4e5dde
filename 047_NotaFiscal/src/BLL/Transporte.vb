' Looks up a transport record by integer code, by name or by trade name. Each method forwards its
' argument to one DAO object created with the instance and returns the result as Object.
Namespace BLL
Public Class Transporte
    Private DAOTransporte As Global.NotaFiscal.DAO.Transporte = New Global.NotaFiscal.DAO.Transporte
    Function ConsultarTransportePorCódigo(ByVal código As Integer)
        Return DAOTransporte.ConsultarTransportePorCódigo(código)
    End Function
    Function ConsultarTransportePorNome(ByVal Nome As String)
        Return DAOTransporte.ConsultarTransportePorNome(Nome)
    End Function
    Function ConsultarTransportePorFantasia(ByVal Fantasia As String)
        Return DAOTransporte.ConsultarTransportePorFantasia(Fantasia)
    End Function
End Class
End Namespace
