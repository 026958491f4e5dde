' Loads the company row from the database at ConnectionStringEmpresa into a Model.Empresa.
' ConsultarEmpresaPorCódigo runs the query and, when a row exists, calls AtualizaCampos, which
' copies each column through Campo. TipoBcoDados, BancoDeDados, Servidor, NomeDoBanco, Usuario and
' Senha are the fields AbreBancoDados in the Retira form uses to build its connection string.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    ''' <summary>The company of empresa.mdb (Model.Empresa), or Nothing.</summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal CódigoDaEmpresa As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand("select * from empresa where código = ?", ConexaoEmpresa)
        ' Nothing is replaced by an empty string so the parameter always has a value.
        cmd.Parameters.AddWithValue("?", If(CódigoDaEmpresa, ""))
        Try
            ConexaoEmpresa.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' The Return expression is evaluated before Finally runs, so AtualizaCampos reads
                ' the row while the connection is still open.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Function

    Private Function Campo(ByVal nome As String) As String
        ' A null column becomes an empty string, so each value copied in AtualizaCampos is a
        ' string and never DBNull.
        If IsDBNull(MyDR(nome)) Then Return ""
        Return MyDR(nome)
    End Function

    Private Function AtualizaCampos() As Model.Empresa
        Dim empresa As New Model.Empresa
        empresa.Código = Campo("código")
        empresa.Empresa = Campo("Empresa")
        empresa.cgc = Campo("cgc")
        empresa.IEstadual = Campo("IEstadual")
        empresa.Endereço = Campo("Endereço")
        empresa.Numero = Campo("Numero")
        empresa.Bairro = Campo("Bairro")
        empresa.Cidade = Campo("Cidade")
        empresa.Estado = Campo("Estado")
        empresa.Cep = Campo("Cep")
        empresa.Contato = Campo("Contato")
        empresa.Fone = Campo("Fone")
        empresa.Fax = Campo("Fax")
        empresa.EndCobrança = Campo("EndCobrança")
        empresa.EndEntrega = Campo("EndEntrega")
        empresa.Fantasia = Campo("Fantasia")
        empresa.BancoDeDados = Campo("BancoDeDados")
        empresa.Servidor = Campo("Servidor")
        empresa.NomeDoBanco = Campo("NomeDoBanco")
        empresa.Usuario = Campo("Usuario")
        empresa.Senha = Campo("Senha")
        empresa.TipoDataSQL = Campo("TipoDataSql")
        empresa.TipoBcoDados = Campo("TipoBcoDados")
        Return empresa
    End Function

End Class
End Namespace
