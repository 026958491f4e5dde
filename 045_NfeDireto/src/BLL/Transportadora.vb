' Fetches one carrier by code, mapping columns CGC, Inscrição, E-Mail and Internet to the fields
' CNPJ, IEstadual, email and WebSite.
Namespace BLL
Public Class Transportadora
    Function ConsultarTransportadoraPorCódigo(ByVal CódigoDaTransportadora As Integer) As Model.Transportadora
        Return LerUm(Of Model.Transportadora)(ConnectionString, "select * from Transportadora where código = ?", "CGC=CNPJ;Inscrição=IEstadual;E-Mail=email;Internet=WebSite", CódigoDaTransportadora)
    End Function
End Class
End Namespace
