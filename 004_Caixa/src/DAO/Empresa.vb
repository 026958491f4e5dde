' Looks up one company row in the Empresa table, either by numeric code or by trade name, and
' turns it into a Model.Empresa. Both public lookups put their SQL into mysql and pass it with its
' values to Consultar. Consultar opens a fresh connection, binds the values, runs the query and
' hands the first row to AtualizaCampos. The mysql, cmd, MyDR and ConexaoEmpresa variables are not
' declared in this class, so each call overwrites them, and AtualizaCampos reads whatever row MyDR
' holds at that moment.
Imports Caixa.Model

Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Val keeps only the leading number of the text and returns a Double. So "0042" gives 42,
    ''' "12A" gives 12, and an empty or non-numeric code gives 0.
    ''' </summary>
    Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        mysql = "select * from Empresa where código= ?"

        Return Consultar(mysql, Val(códigodaEmpresa))
    End Function

    ''' <summary>
    ''' The name is bound as typed, with no trimming or case change here, so the database's own
    ''' comparison decides what matches.
    ''' </summary>
    Function ConsultarEmpresaPorFantasia(fantasia As String)
        mysql = "select * from Empresa where fantasia=?"

        Return Consultar(mysql, fantasia)
    End Function

    ''' <summary>
    ''' Returns a Model.Empresa built from the first row, or Nothing when no row matches or anything
    ''' throws. OleDb binds ? markers by position and ignores the "?" name, so the values in
    ''' parametros must follow the order of the markers in the SQL.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)

        cmd = New OleDb.OleDbCommand(mysql, ConexaoEmpresa)
        Try
            For Each parametro As Object In parametros
                cmd.Parameters.AddWithValue("?", parametro)
            Next
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' The Return expression is evaluated before Finally runs, so AtualizaCampos reads
                ' MyDR while the connection is still open.
                Return Me.AtualizaCampos
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' After the message box the caller gets the same Nothing as for a missing row, so an
            ' error and "not found" look alike to it.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Open may have thrown before the connection opened, so Close runs only when the state
            ' is actually Open.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the current MyDR row into a new model. Every column except código and Empresa is
    ''' replaced by a default when it is DBNull. This runs inside Consultar's Try, so a column
    ''' missing from the row ends up in its Catch.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim Empresa As New Model.Empresa

        ' These two columns are assigned without a DBNull check, unlike all the ones below.
        Empresa.Código = MyDR.Item("código")
        Empresa.Empresa = MyDR.Item("Empresa")

        If IsDBNull(MyDR.Item("cgc")) Then
            Empresa.Cgc = ""
        Else
            Empresa.Cgc = MyDR.Item("cgc")
        End If

        If IsDBNull(MyDR.Item("IEstadual")) Then
            Empresa.IEstadual = ""
        Else
            Empresa.IEstadual = MyDR.Item("IEstadual")
        End If

        If IsDBNull(MyDR.Item("Endereço")) Then
            Empresa.Endereço = ""
        Else
            Empresa.Endereço = MyDR.Item("Endereço")
        End If

        If IsDBNull(MyDR.Item("Numero")) Then
            Empresa.Numero = ""
        Else
            Empresa.Numero = MyDR.Item("Numero")
        End If

        If IsDBNull(MyDR.Item("Bairro")) Then
            Empresa.Bairro = ""
        Else
            Empresa.Bairro = MyDR.Item("Bairro")
        End If

        If IsDBNull(MyDR.Item("Cidade")) Then
            Empresa.Cidade = ""
        Else
            Empresa.Cidade = MyDR.Item("Cidade")
        End If

        If IsDBNull(MyDR.Item("Estado")) Then
            Empresa.Estado = ""
        Else
            Empresa.Estado = MyDR.Item("Estado")
        End If

        If IsDBNull(MyDR.Item("Cep")) Then
            Empresa.Cep = ""
        Else
            Empresa.Cep = MyDR.Item("Cep")
        End If

        If IsDBNull(MyDR.Item("Contato")) Then
            Empresa.Contato = ""
        Else
            Empresa.Contato = MyDR.Item("Contato")
        End If
        If IsDBNull(MyDR.Item("Fone")) Then
            Empresa.Fone = ""
        Else
            Empresa.Fone = MyDR.Item("Fone")
        End If

        If IsDBNull(MyDR.Item("Fax")) Then
            Empresa.Fax = ""
        Else
            Empresa.Fax = MyDR.Item("Fax")
        End If

        If IsDBNull(MyDR.Item("EndCobrança")) Then
            Empresa.EndCobrança = ""
        Else
            Empresa.EndCobrança = MyDR.Item("EndCobrança")
        End If

        If IsDBNull(MyDR.Item("EndEntrega")) Then
            Empresa.EndEntrega = ""
        Else
            Empresa.EndEntrega = MyDR.Item("EndEntrega")
        End If

        ' A null here becomes "N" rather than an empty string.
        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then
            Empresa.Atualiza_Pedido = "N"
        Else
            Empresa.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")
        End If

        If IsDBNull(MyDR.Item("IBGE")) Then
            Empresa.IBGE = ""
        Else
            Empresa.IBGE = MyDR.Item("IBGE")
        End If

        If IsDBNull(MyDR.Item("Fantasia")) Then
            Empresa.Fantasia = ""
        Else
            Empresa.Fantasia = MyDR.Item("Fantasia")
        End If

        If IsDBNull(MyDR.Item("CodMunicipio")) Then
            Empresa.CodMunicipio = ""
        Else
            Empresa.CodMunicipio = MyDR.Item("CodMunicipio")
        End If

        ' A null Regime becomes "1" rather than an empty string.
        If IsDBNull(MyDR.Item("Regime")) Then
            Empresa.Regime = "1"
        Else
            Empresa.Regime = MyDR.Item("Regime")
        End If


        ' With no database set, the path falls back to emp01.mdb appended directly to App_Path();
        ' no separator is added here.
        If IsDBNull(MyDR.Item("BancoDeDados")) Then
            Empresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            Empresa.BancoDeDados = MyDR.Item("BancoDeDados")
        End If

        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then
            Empresa.NomeDoUsuario = ""
        Else
            Empresa.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        End If

        If IsDBNull(MyDR.Item("Servidor")) Then
            Empresa.Servidor = ""
        Else
            Empresa.Servidor = MyDR.Item("Servidor")
        End If

        If IsDBNull(MyDR.Item("NomeDoBanco")) Then
            Empresa.NomeDoBanco = ""
        Else
            Empresa.NomeDoBanco = MyDR.Item("NomeDoBanco")
        End If

        If IsDBNull(MyDR.Item("Usuario")) Then
            Empresa.Usuario = ""
        Else
            Empresa.Usuario = MyDR.Item("Usuario")
        End If

        If IsDBNull(MyDR.Item("Senha")) Then
            Empresa.Senha = ""
        Else
            Empresa.Senha = MyDR.Item("Senha")
        End If

        If IsDBNull(MyDR.Item("TipoDataSQL")) Then
            Empresa.TipoDataSQL = ""
        Else
            Empresa.TipoDataSQL = MyDR.Item("TipoDataSQL")
        End If

        If IsDBNull(MyDR.Item("TipoBcoDados")) Then
            Empresa.TipoBcoDados = ""
        Else
            Empresa.TipoBcoDados = MyDR.Item("TipoBcoDados")
        End If

        If IsDBNull(MyDR.Item("porta")) Then
            Empresa.Porta = ""
        Else
            Empresa.Porta = MyDR.Item("porta")
        End If

        Return Empresa

    End Function

End Class
End Namespace
