' Exposes three carrier lookups, by integer code, name or trade name, each forwarded unchanged to
' one DAO.Transporte instance.
Namespace BLL
Public Class Transporte

    Private DAOTransporte As DAO.Transporte


    Sub New()

        DAOTransporte = New DAO.Transporte


    End Sub


    ''' <summary>
    ''' Unlike the name lookups, the code is an Integer, so callers holding text codes must convert
    ''' them before calling.
    ''' </summary>
    Public Function ConsultarTransportePorCódigo(ByVal código As Integer)

        Return DAOTransporte.ConsultarTransportePorCódigo(código)


    End Function
    Public Function ConsultarTransportePorNome(ByVal Nome As String)

        Return DAOTransporte.ConsultarTransportePorNome(Nome)


    End Function
    Public Function ConsultarTransportePorFantasia(ByVal Fantasia As String)

        Return DAOTransporte.ConsultarTransportePorFantasia(Fantasia)


    End Function

End Class
End Namespace
