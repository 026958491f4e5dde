Namespace BLL
Public Class Caixa

    Private DAOCaixa As DAO.Caixa

    Sub New()

        DAOCaixa = New DAO.Caixa

    End Sub


    ''' <summary>
    ''' The date travels as text; nothing is parsed here.
    ''' </summary>
    Public Function ConsultarcaixaPorData(ByVal data As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOCaixa.ConsultarCaixaPorData(data)


    End Function
    Public Function ConsultarcaixaPorDocumento(ByVal Documento As String)

        ' regra de negócio, validação de dados chamar a DAO
        Return DAOCaixa.ConsultarCaixaPorDocumento(Documento)


    End Function

    ''' <summary>
    ''' Unlike the other cash lookups, this one takes a Date rather than a String.
    ''' </summary>
    Public Function ConsultarCaixaPorLote(ByVal Data As Date)

        Return DAOCaixa.ConsultarCaixaPorLote(Data)

    End Function

    Public Function ConsultarCaixaPorRecebimento(ByVal Data As String)


        Return DAOCaixa.ConsultarCaixaPorRecebimento(Data)

    End Function


End Class
End Namespace
