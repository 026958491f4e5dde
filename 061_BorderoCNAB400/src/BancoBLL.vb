''' <summary>
''' The banks of the company database for the bank combo (IdBanco, NNome).
''' </summary>
Public Class BancoBLL
    Public Function getBancos() As DataTable
        Return BancoDAO.getInstance.getBancos()
    End Function
End Class
