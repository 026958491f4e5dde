Namespace BLL
Public Class Região

    Private DAORegião As DAO.Região


    ''' <summary>
    ''' Each instance creates and keeps its own DAO.Região.
    ''' </summary>
    Sub New()

        DAORegião = New DAO.Região


    End Sub


    ''' <summary>
    ''' The code lookup takes a Double and the description lookup text, both forwarded unchanged;
    ''' results come back as Object.
    ''' </summary>
    Public Function ConsultarRegiãoPorCódigo(ByVal CódigoDaRegião As Double)

        Return DAORegião.consultarRegiãoPorCódigo(CódigoDaRegião)


    End Function

    Public Function ConsultarRegiãoPorDescrição(ByVal DescriçãoDaRegião As String)

        Return DAORegião.consultarRegiãoPorDescricao(DescriçãoDaRegião)


    End Function


End Class
End Namespace
