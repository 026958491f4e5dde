Imports System.Data.OleDb
Imports System.Reflection

Namespace BLL
''' <summary>
''' Reads the rows of a query into model objects: each column fills the public field of its name, or of the name
''' that Campos gives it ("coluna=campo;..."). A null or unconvertible value leaves the field as it was. No row gives
''' Nothing, as does a failed query after its message.
''' </summary>
Friend Module Consulta

    Function Ler(Of T As New)(ByVal Conexão As String, ByVal Sql As String, ByVal Campos As String, ByVal ParamArray Valores() As Object) As List(Of T)
        Dim Lista As New List(Of T)
        Try
            Using Con As New OleDbConnection(Conexão)
                Dim Comando As New OleDbCommand(Sql, Con)
                For Each Valor As Object In Valores
                    Comando.Parameters.AddWithValue("?", If(Valor, ""))
                Next
                Con.Open()
                Using Leitor As OleDbDataReader = Comando.ExecuteReader()
                    While Leitor.Read()
                        Dim Item As New T
                        For i As Integer = 0 To Leitor.FieldCount - 1
                            Dim Nome As String = Leitor.GetName(i)
                            For Each Par As String In Campos.Split(";"c)
                                If Par.StartsWith(Nome & "=", StringComparison.OrdinalIgnoreCase) Then Nome = Par.Substring(Nome.Length + 1)
                            Next
                            Dim Campo As FieldInfo = GetType(T).GetField(Nome, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                            If Campo Is Nothing OrElse IsDBNull(Leitor(i)) Then Continue For
                            Try
                                Campo.SetValue(Item, CTypeDynamic(Leitor(i), Campo.FieldType))
                            Catch ex As Exception
                            End Try
                        Next
                        Lista.Add(Item)
                    End While
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
            Return Nothing
        End Try
        Return If(Lista.Count = 0, Nothing, Lista)
    End Function

    Function LerUm(Of T As {Class, New})(ByVal Conexão As String, ByVal Sql As String, ByVal Campos As String, ByVal ParamArray Valores() As Object) As T
        Dim Lista As List(Of T) = Ler(Of T)(Conexão, Sql, Campos, Valores)
        Return If(Lista Is Nothing, Nothing, Lista(0))
    End Function

End Module
End Namespace
