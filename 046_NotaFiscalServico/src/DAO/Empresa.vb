' Looks up one company row by its code and copies every column into a Model.Empresa. The query
' method opens its reader into the shared Mydr field, and Campo reads the current row from it.
' Campo is therefore valid only while that reader sits on a row, and DBNull columns come out as
' empty strings.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Returns the company with that code as Model.Empresa, or Nothing when none matches or the query fails.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)

        Sql = "select * from Empresa where código= ?"
        Dim con As New OleDbConnection(ConnectionStringEmpresa)
        Cmd = New OleDbCommand(Sql, con)
        Cmd.Parameters.AddWithValue("?", códigodaEmpresa)
        Try
            con.Open()
            ' CommandBehavior.CloseConnection ties the connection to the reader. The Finally also
            ' closes it, and it runs for every Return inside the Try, including the Nothing
            ' returned when no row matches.
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Not Mydr.Read Then Return Nothing
            Dim empresa As New Model.Empresa
            With empresa
                .Código = Campo("código")
                .Nome = Campo("Empresa")
                .cgc = Campo("cgc")
                .IEstadual = Campo("IEstadual")
                .Endereço = Campo("Endereço")
                .Numero = Campo("Numero")
                .Bairro = Campo("Bairro")
                .Cidade = Campo("Cidade")
                .Estado = Campo("Estado")
                .Cep = Campo("Cep")
                .Contato = Campo("Contato")
                .Fone = Campo("Fone")
                .Fax = Campo("Fax")
                .EndCobrança = Campo("EndCobrança")
                .EndEntrega = Campo("EndEntrega")
                .Atualiza_Pedido = Campo("Atualiza_Pedido")
                .Ibge = Campo("IBGE")
                .Fantasia = Campo("fantasia")
                .CodMunicipio = Campo("CodMunicipio")
                .Regime = Campo("Regime")
                .BancoDeDados = Campo("BancoDeDados")
                .NomeDoUsuario = Campo("NomeDoUsuario")
            End With
            Return empresa
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message)
            Return Nothing
        Finally
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for DBNull so every string property gets a value; any other value goes through
    ''' VB's implicit conversion to String.
    ''' </summary>
    Private Function Campo(ByVal nome As String) As String
        If IsDBNull(Mydr(nome)) Then Return ""
        Return Mydr(nome)
    End Function

End Class
End Namespace
