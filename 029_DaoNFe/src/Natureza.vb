''' <summary>
''' Looks up a nature-of-operation code in the Natureza table through BancoDeDados and returns its
''' Descrição. It returns an empty string when the lookup finds no usable row.
''' </summary>
Public Class Natureza
    Private BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function Consultar(Natureza As String) As String
        Dim Sql As String
        Dim Descrição As String
        Dim Tabela As New DataTable
        ' Doubling single quotes keeps the code inside the SQL literal.
        Sql = "select Descrição, EntrSaída from Natureza where Código = '" & Replace(Natureza, "'", "''") & "'"
        Tabela = BancoDeDados.Consultar(Sql)
        If Tabela IsNot Nothing Then
            Try
                ' The catch turns a result with no rows, or a value that can't become a String,
                ' into "".
                Descrição = Tabela.Rows(0).Item("Descrição")
            Catch ex As Exception
                Descrição = ""
            End Try
        Else


        End If
        Return Descrição
    End Function
End Class
