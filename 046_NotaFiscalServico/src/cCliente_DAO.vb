' Reads customers from the company database through the shared ConnectionString, Conexao, Cmd and
' Mydr. ConsultarCliente fills a fresh shared Clientes from the first row matching the code and
' returns it. ConsultaGridCliente replaces the shared dt with the grid's four renamed columns,
' sorted by name. Texto reads the shared Mydr, so it only works while ConsultarCliente's reader
' sits on a row.
Imports System.Data.OleDb

''' <summary>
''' Customers of the company database: one customer into the shared Clientes (CodigoCliente 0 when not found), and
''' the search grid's table, kept in the shared dt that cObjCliente_View filters.
''' </summary>
Public Class cCliente_DAO

    Public Function ConsultarCliente(ByVal CodCli As String) As cCliente_Variaveis

        ' Clientes is replaced before the query, so an empty or failed lookup leaves the shared
        ' variable as a new empty instance while the function returns Nothing.
        Clientes = New cCliente_Variaveis
        Sql = "Select * from clientes where CodigoCliente = ?"

        Try
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            Cmd = New OleDbCommand(Sql, Conexao)
            ' Val turns the text into a number for the key: "12a" gives 12, and empty or
            ' non-numeric text gives 0.
            Cmd.Parameters.AddWithValue("?", Val(CodCli))
            Mydr = Cmd.ExecuteReader

            If Mydr.Read Then
                With Clientes
                    .CodigoCliente = Mydr("CodigoCliente")
                    .RazaoSocial = Texto("RazaoSocial")
                    .Pessoa = Texto("Pessoa")
                    .CgcCpf = Texto("CgcCpf")
                    .Rg_inscr = Texto("Rg_inscr")
                    .sexo = Texto("sexo")
                    .Sobrenome = Texto("Sobrenome")
                    .Email = Texto("Email")
                    .emailNfe = Texto("emailNfe")
                    .suframa = Texto("suframa")
                End With
                Return Clientes
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Return Nothing

    End Function

    Public Function ConsultaGridCliente() As DataTable

        Sql = "Select CodigoCliente as Código, RazaoSocial as [Nome/Empresa], CgcCpf as [CPF/CNPJ], Sobrenome as [Sobrenome/Fantasia] "
        Sql &= " from clientes order by RazaoSocial"

        dt = New DataTable
        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' The adapter opens and closes the connection itself around Fill; on failure dt stays
            ' an empty table, not Nothing.
            da = New OleDbDataAdapter(Sql, Conexao)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return dt

    End Function

    Private Function Texto(ByVal campo As String) As String
        If IsDBNull(Mydr(campo)) Then Return ""
        Return Mydr(campo)
    End Function

End Class
