' Reads one product row by code from the main database into a Model.Produtos, returning Nothing
' when no row matches.
Namespace BLL
Public Class Produtos

    ''' <summary>The product (Model.Produtos: code, description, price, stock), or Nothing.</summary>
    Public Function ConsultarProdutoPorCódigo(ByVal Código As String)
        Dim produto As Model.Produtos = Nothing
        Using con As New OleDb.OleDbConnection(ConnectionString)
            Dim cmd As New OleDb.OleDbCommand("select * from produtos where estoque_codigo = ?", con)
            ' A Nothing code is sent as an empty string, so the parameter always holds a string.
            cmd.Parameters.AddWithValue("?", If(Código, ""))
            con.Open()
            Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                produto = New Model.Produtos
                produto.estoque_codigo = dr("estoque_codigo")
                ' Appending "" turns a DBNull into an empty string; Val then reads numbers from
                ' that text, giving 0 for an empty field.
                produto.estoque_descrição = dr("estoque_descrição") & ""
                produto.estoque_CodBarras = dr("estoque_codbarras") & ""
                produto.estoque_tabela = Val(dr("estoque_tabela") & "")
                produto.estoque_customédio = Val(dr("estoque_customédio") & "")
            End If
        End Using
        Return produto
    End Function

End Class
End Namespace
