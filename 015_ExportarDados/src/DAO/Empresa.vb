' Looks up a single company row in the Empresa table, by code or by trade name, and maps it into a
' Model.Empresa. Both public lookups put a one-placeholder query in mysql and pass it to
' Consultar. Consultar opens a fresh OleDb connection from ConnectionStringEmpresa, runs the query
' into the reader mydr and, when a row exists, calls AtualizaCampos to copy that row's columns.
' AtualizaCampos reads mydr directly, so it only works while Consultar has a reader positioned on
' a row.
Imports ExportarDados.Model
Namespace DAO
Public Class Empresa
    ''' <summary>
    ''' Returns a Model.Empresa as Object, or Nothing when no row matches or the query fails. A
    ''' Nothing code is searched as an empty string.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        mysql = "select * from Empresa where código=?"
        Return Consultar(mysql, If(códigodaEmpresa, ""))
    End Function
    ''' <summary>
    ''' Same contract as the code lookup, keyed on Fantasia. If several companies share a name, only
    ''' the first row the database returns is mapped.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        mysql = "select * from Empresa where fantasia=?"
        Return Consultar(mysql, If(fantasia, ""))
    End Function
    ''' <summary>
    ''' The parameter is bound only when parametro is not Nothing. The public lookups never pass
    ''' Nothing, because they turn it into an empty string first.
    ''' </summary>
    Private Function Consultar(mysql As String, Optional parametro As String = Nothing)
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, Conexaoempresa)
        If parametro IsNot Nothing Then
            ' OleDb fills '?' placeholders by position, not by name.
            cmd.Parameters.AddWithValue("?", parametro)
        End If
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader's lifetime, but the Finally block
            ' still closes the connection itself when it is open.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexaoempresa.State = ConnectionState.Open Then
                Conexaoempresa.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Must run after a successful Read and before the connection closes. Código and Empresa are
    ''' copied without a DBNull check. Every other null column falls back to a default, mostly an
    ''' empty string.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim detalhes As New Model.Empresa
        detalhes.Código = mydr("código")
        detalhes.Razao = mydr("Empresa")
        If IsDBNull(mydr("cgc")) Then
            detalhes.cgc = ""
        Else
            detalhes.cgc = mydr("cgc")
        End If
        If IsDBNull(mydr("IEstadual")) Then
            detalhes.IEstadual = ""
        Else
            detalhes.IEstadual = mydr("IEstadual")
        End If
        If IsDBNull(mydr("Endereço")) Then
            detalhes.Endereço = ""
        Else
            detalhes.Endereço = mydr("Endereço")
        End If
        If IsDBNull(mydr("Numero")) Then
            detalhes.Numero = ""
        Else
            detalhes.Numero = mydr("Numero")
        End If
        If IsDBNull(mydr("Bairro")) Then
            detalhes.Bairro = ""
        Else
            detalhes.Bairro = mydr("Bairro")
        End If
        If IsDBNull(mydr("Cidade")) Then
            detalhes.Cidade = ""
        Else
            detalhes.Cidade = mydr("Cidade")
        End If
        If IsDBNull(mydr("Estado")) Then
            detalhes.Estado = ""
        Else
            detalhes.Estado = mydr("Estado")
        End If
        If IsDBNull(mydr("Cep")) Then
            detalhes.Cep = ""
        Else
            detalhes.Cep = mydr("Cep")
        End If
        If IsDBNull(mydr("Contato")) Then
            detalhes.Contato = ""
        Else
            detalhes.Contato = mydr("Contato")
        End If
        If IsDBNull(mydr("Fone")) Then
            detalhes.Fone = ""
        Else
            detalhes.Fone = mydr("Fone")
        End If
        If IsDBNull(mydr("Fax")) Then
            detalhes.Fax = ""
        Else
            detalhes.Fax = mydr("Fax")
        End If
        If IsDBNull(mydr("EndCobrança")) Then
            detalhes.EndCobrança = ""
        Else
            detalhes.EndCobrança = mydr("EndCobrança")
        End If
        If IsDBNull(mydr("EndEntrega")) Then
            detalhes.EndEntrega = ""
        Else
            detalhes.EndEntrega = mydr("EndEntrega")
        End If
        ' A null Atualiza_Pedido becomes "N" rather than empty.
        If IsDBNull(mydr("Atualiza_Pedido")) Then
            detalhes.Atualiza_Pedido = "N"
        Else
            detalhes.Atualiza_Pedido = mydr("Atualiza_Pedido")
        End If
        If IsDBNull(mydr("IBGE")) Then
            detalhes.Ibge = ""
        Else
            detalhes.Ibge = mydr("IBGE")
        End If
        If IsDBNull(mydr("Fantasia")) Then
            detalhes.Fantasia = ""
        Else
            detalhes.Fantasia = mydr("Fantasia")
        End If
        If IsDBNull(mydr("CodMunicipio")) Then
            detalhes.CodMunicipio = ""
        Else
            detalhes.CodMunicipio = mydr("CodMunicipio")
        End If
        ' A null Regime becomes "1" rather than empty.
        If IsDBNull(mydr("Regime")) Then
            detalhes.Regime = "1"
        Else
            detalhes.Regime = mydr("Regime")
        End If
        ' A null BancoDeDados falls back to App_Path() followed directly by emp01.mdb, with no
        ' separator added here.
        If IsDBNull(mydr("BancoDeDados")) Then
            detalhes.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            detalhes.BancoDeDados = mydr("BancoDeDados")
        End If
        If IsDBNull(mydr("NomeDoUsuario")) Then
            detalhes.NomeDoUsuario = ""
        Else
            detalhes.NomeDoUsuario = mydr("NomeDoUsuario")
        End If
        If IsDBNull(mydr("Servidor")) Then
            detalhes.Servidor = ""
        Else
            detalhes.Servidor = mydr("Servidor")
        End If
        If IsDBNull(mydr("NomeDoBanco")) Then
            detalhes.NomeDoBanco = ""
        Else
            detalhes.NomeDoBanco = mydr("NomeDoBanco")
        End If
        If IsDBNull(mydr("Usuario")) Then
            detalhes.Usuario = ""
        Else
            detalhes.Usuario = mydr("Usuario")
        End If
        If IsDBNull(mydr("Senha")) Then
            detalhes.Senha = ""
        Else
            detalhes.Senha = mydr("Senha")
        End If
        If IsDBNull(mydr("TipoDataSQL")) Then
            detalhes.TipoDataSQL = ""
        Else
            detalhes.TipoDataSQL = mydr("TipoDataSQL")
        End If
        If IsDBNull(mydr("TipoBcoDados")) Then
            detalhes.TipoBcoDados = ""
        Else
            detalhes.TipoBcoDados = mydr("TipoBcoDados")
        End If

        If IsDBNull(mydr("porta")) Then
            detalhes.Porta = ""
        Else
            detalhes.Porta = mydr("porta")
        End If


        Return detalhes
    End Function

End Class
End Namespace
