' Reads one seller's code and name from the main database, returning Nothing when the code matches
' no row.
Namespace BLL
Public Class vendedores

    ''' <summary>The seller (Model.Vendedores), or Nothing.</summary>
    Public Function ConsultarvendedorPorCódigo(ByVal Código As String)
        Dim vendedor As Model.Vendedores = Nothing
        Using con As New OleDb.OleDbConnection(ConnectionString)
            Dim cmd As New OleDb.OleDbCommand("select código, nome from vendedores where código = ?", con)
            ' Val sends the code as a number, so "12abc" searches for 12 and text without leading
            ' digits searches for 0.
            cmd.Parameters.AddWithValue("?", Val(Código))
            con.Open()
            Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                vendedor = New Model.Vendedores
                vendedor.Código = dr("código")
                vendedor.Nome = dr("nome") & ""
            End If
        End Using
        Return vendedor
    End Function

End Class
End Namespace
