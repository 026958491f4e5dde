' Both public lookups build a one-parameter query and pass it to Consultar. Consultar opens a new
' connection on ConnectionStringempresa, reads only the first matching row and hands it to
' AtualizaCampos for mapping. The reader is held in the field MyDR, so AtualizaCampos and Texto
' must run while Consultar's reader sits on a row.
Imports System.Data.OleDb
Namespace DAO
    ''' <summary>
    ''' Reads companies from the Empresa table of empresa.mdb into Model.Empresa records; Nothing when
    ''' no row matches or the query fails.
    ''' </summary>
    Public Class Empresa

        Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)

            MySql = "select * from Empresa where código= ?"
            ' Trim removes spaces around the code before it is compared with código.
            Return Consultar(MySql, Trim(códigodaEmpresa))

        End Function

        Function ConsultarEmpresaPorFantasia(fantasia As String)

            MySql = "select * from Empresa where fantasia= ?"
            ' If(fantasia, "") passes "" in place of Nothing, so a missing name is matched as
            ' empty text.
            Return Consultar(MySql, If(fantasia, ""))

        End Function

        Private Function Consultar(mysql As String, ParamArray parametros() As Object)
            ConexaoEmpresa = New OleDbConnection(ConnectionStringempresa)
            cmd = New OleDbCommand(mysql, ConexaoEmpresa)
            For Each parametro As Object In parametros
                cmd.Parameters.AddWithValue("?", parametro)
            Next

            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' Only the first row is mapped; any further matches are ignored.
                If MyDR.Read() Then
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If
            Catch ex As System.Exception
                ' Any error, including a column missing in AtualizaCampos, is shown and turned
                ' into Nothing, so the caller sees the same result as for no match.
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                ' Returning from inside Try still runs this Finally, so the connection is closed
                ' on every path that opened it.
                If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
            End Try

        End Function

        ''' <summary>
        ''' Builds a record from the current row of MyDR; a DBNull column becomes "" (BancoDeDados:
        ''' emp01.mdb under the program's folder).
        ''' </summary>
        Private Function AtualizaCampos()
            Dim empresa As New Model.Empresa
            ' Código and the Empresa column, stored as RazaoSocial, are read directly, without the
            ' DBNull handling that Texto gives the other columns.
            empresa.Código = MyDR("código")
            empresa.RazaoSocial = MyDR("Empresa")
            empresa.cgc = Texto("cgc")
            empresa.IEstadual = Texto("IEstadual")
            empresa.Endereço = Texto("Endereço")
            empresa.Numero = Texto("Numero")
            empresa.Bairro = Texto("Bairro")
            empresa.Cidade = Texto("Cidade")
            empresa.Estado = Texto("Estado")
            empresa.Cep = Texto("Cep")
            empresa.Contato = Texto("Contato")
            empresa.Fone = Texto("Fone")
            empresa.Fax = Texto("Fax")
            empresa.EndCobrança = Texto("EndCobrança")
            empresa.EndEntrega = Texto("EndEntrega")
            empresa.Fantasia = Texto("Fantasia")
            If IsDBNull(MyDR("BancoDeDados")) Then
                empresa.BancoDeDados = App_Path() + "emp01.mdb"
            Else
                empresa.BancoDeDados = MyDR("BancoDeDados")
            End If
            empresa.Servidor = Texto("Servidor")
            empresa.NomeDoBanco = Texto("NomeDoBanco")
            empresa.Usuario = Texto("Usuario")
            empresa.Senha = Texto("Senha")
            empresa.TipoDataSQL = Texto("TipoDataSQL")
            empresa.TipoBcoDados = Texto("TipoBcoDados")
            empresa.Porta = Texto("porta")
            Return empresa
        End Function

        Private Function Texto(coluna As String) As String
            ' A null column becomes "". A column name missing from the row throws, and Consultar
            ' catches that.
            If IsDBNull(MyDR(coluna)) Then Return ""
            Return MyDR(coluna)
        End Function

    End Class
End Namespace
