Imports System.IO

''' <summary>Fresh database files, from db/*.sql, in the test's own folder (its App_Path).</summary>
Public NotInheritable Class Dados
    Public Shared ReadOnly Property Pasta As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public Shared Sub Criar()
        For Each arquivo As String In Directory.GetFiles(Pasta)
            If arquivo.EndsWith(".mdb") OrElse arquivo.EndsWith(".mdb-wal") OrElse arquivo.EndsWith(".mdb-shm") OrElse arquivo.EndsWith(".ini") Then File.Delete(arquivo)
        Next
        Setup.Setup.Criar(Pasta)
    End Sub

    ''' <summary>Runs SQL on a database file of the test folder (e.g. "emp01.mdb") and returns the first value.</summary>
    Public Shared Function Consultar(arquivo As String, sql As String, ParamArray valores() As Object) As Object
        Using con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Pasta, arquivo))
            con.Open()
            Dim cmd As New System.Data.OleDb.OleDbCommand(sql, con)
            For Each v As Object In valores
                cmd.Parameters.AddWithValue("?", v)
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Class
