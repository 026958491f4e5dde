' Loads company records from the Empresa table through OLE DB and turns each row into a
' Model.Empresa. The public lookups put their SQL in mysql and pass it to one of two functions.
' Consultar returns a single row and takes positional parameters. ConsultarLista returns every row
' of its query. Both open a fresh connection from ConnectionStringEmpresa and call AtualizaCampos
' while the reader is on a row. ConexaoEmpresa, cmd and MyDR are not fields of this class, so
' every call overwrites them. Errors show a message box and return Nothing, the same value as not
' found.
Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Val keeps only the leading numeric part of the text, so "0042" is sent as 42 and "" as 0;
    ''' the parameter is a Double, not the original string.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)
        mysql = "select * from Empresa where código= ?"
        Return Consultar(mysql, Val(códigodaEmpresa))
    End Function

    ''' <summary>
    ''' If turns a Nothing fantasia into "", so the bound parameter is never null and then only
    ''' matches rows whose Fantasia is an empty string.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        mysql = "select * from Empresa where fantasia=?"
        Return Consultar(mysql, If(fantasia, ""))
    End Function
    ''' <summary>
    ''' Only rows with ativo = 'S' are listed; the result is a List(Of Model.Empresa), or Nothing
    ''' when no row qualifies or the query fails, never an empty list.
    ''' </summary>
    Public Function ConsultarListaDeEmpresas()
        mysql = "select * from Empresa where ativo  ='S' "
        Return ConsultarLista(mysql)
    End Function
    Private Function ConsultarLista(ByVal mysql As String)

        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoEmpresa)

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader; the Finally block also closes the
            ' connection directly.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.HasRows Then

                Dim empresa As List(Of Model.Empresa) = New List(Of Model.Empresa)

                ' Each Read advances MyDR and AtualizaCampos copies that row into a new object, so
                ' the list holds one entry per row in reader order.
                While MyDR.Read
                    empresa.Add(AtualizaCampos())
                End While

                Return empresa
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Inside a Catch, Err.Description holds the message of the caught exception; the user
            ' sees it and the caller gets Nothing.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally

            ' Close runs only when the connection reached Open; if Open itself threw, the state is
            ' still Closed.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Each extra argument becomes one OLE DB parameter; OLE DB matches them to the ? marks by
    ''' position, not by name, so they must be passed in the order the marks appear.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is read; any other rows with the same key are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally

            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Must run while MyDR is on a row. Null columns become "", except Atualiza_Pedido ("N"),
    ''' Regime ("1") and BancoDeDados, so no property is left holding DBNull.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim objempresa As Model.Empresa
        objempresa = New Model.Empresa()

        ' Código and Nome are copied without a DBNull check, unlike every column after them.
        objempresa.Código = MyDR("código")
        objempresa.Nome = MyDR("Empresa")

        If IsDBNull(MyDR("cgc")) Then
            objempresa.cgc = ""
        Else
            objempresa.cgc = MyDR("cgc")
        End If

        If IsDBNull(MyDR("IEstadual")) Then
            objempresa.IEstadual = ""
        Else
            objempresa.IEstadual = MyDR("IEstadual")
        End If

        If IsDBNull(MyDR("Endereço")) Then
            objempresa.Endereço = ""
        Else
            objempresa.Endereço = MyDR("Endereço")
        End If

        If IsDBNull(MyDR("Numero")) Then
            objempresa.Numero = ""
        Else
            objempresa.Numero = MyDR("Numero")
        End If

        If IsDBNull(MyDR("Bairro")) Then
            objempresa.Bairro = ""
        Else
            objempresa.Bairro = MyDR("Bairro")
        End If

        If IsDBNull(MyDR("Cidade")) Then
            objempresa.Cidade = ""
        Else
            objempresa.Cidade = MyDR("Cidade")
        End If

        If IsDBNull(MyDR("Estado")) Then
            objempresa.Estado = ""
        Else
            objempresa.Estado = MyDR("Estado")
        End If

        If IsDBNull(MyDR("Cep")) Then
            objempresa.Cep = ""
        Else
            objempresa.Cep = MyDR("Cep")
        End If

        If IsDBNull(MyDR("Contato")) Then
            objempresa.Contato = ""
        Else
            objempresa.Contato = MyDR("Contato")
        End If

        If IsDBNull(MyDR("Fone")) Then
            objempresa.Fone = ""
        Else
            objempresa.Fone = MyDR("Fone")
        End If

        If IsDBNull(MyDR("Fax")) Then
            objempresa.Fax = ""
        Else
            objempresa.Fax = MyDR("Fax")
        End If

        If IsDBNull(MyDR("EndCobrança")) Then
            objempresa.EndCobrança = ""
        Else
            objempresa.EndCobrança = MyDR("EndCobrança")
        End If

        If IsDBNull(MyDR("EndEntrega")) Then
            objempresa.EndEntrega = ""
        Else
            objempresa.EndEntrega = MyDR("EndEntrega")
        End If

        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            objempresa.Atualiza_Pedido = "N"
        Else
            objempresa.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        End If

        If IsDBNull(MyDR("IBGE")) Then
            objempresa.Ibge = ""
        Else
            objempresa.Ibge = MyDR("IBGE")
        End If

        If IsDBNull(MyDR("Fantasia")) Then
            objempresa.Fantasia = ""
        Else
            objempresa.Fantasia = MyDR("Fantasia")
        End If

        If IsDBNull(MyDR("CodMunicipio")) Then
            objempresa.CodMunicipio = ""
        Else
            objempresa.CodMunicipio = MyDR("CodMunicipio")
        End If

        If IsDBNull(MyDR("Regime")) Then
            objempresa.Regime = "1"
        Else
            objempresa.Regime = MyDR("Regime")
        End If

        If IsDBNull(MyDR("BancoDeDados")) Then
            ' No separator is inserted between App_Path() and the file name.
            objempresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            objempresa.BancoDeDados = MyDR("BancoDeDados")
        End If

        If IsDBNull(MyDR("NomeDoUsuario")) Then
            objempresa.NomeDoUsuario = ""
        Else
            objempresa.NomeDoUsuario = MyDR("NomeDoUsuario")
        End If

        If IsDBNull(MyDR("Servidor")) Then
            objempresa.Servidor = ""
        Else
            objempresa.Servidor = MyDR("Servidor")
        End If

        If IsDBNull(MyDR("NomeDoBanco")) Then
            objempresa.NomeDoBanco = ""
        Else
            objempresa.NomeDoBanco = MyDR("NomeDoBanco")
        End If

        If IsDBNull(MyDR("Usuario")) Then
            objempresa.Usuario = ""
        Else
            objempresa.Usuario = MyDR("Usuario")
        End If

        If IsDBNull(MyDR("Senha")) Then
            objempresa.Senha = ""
        Else
            objempresa.Senha = MyDR("Senha")
        End If

        If IsDBNull(MyDR("TipoDataSQL")) Then
            objempresa.TipoDataSQL = ""
        Else
            objempresa.TipoDataSQL = MyDR("TipoDataSQL")
        End If

        If IsDBNull(MyDR("TipoBcoDados")) Then
            objempresa.TipoBcoDados = ""
        Else
            objempresa.TipoBcoDados = MyDR("TipoBcoDados")
        End If

        If IsDBNull(MyDR("porta")) Then
            objempresa.Porta = ""
        Else
            objempresa.Porta = MyDR("porta")
        End If

        If IsDBNull(MyDR("ativo")) Then
            objempresa.ativo = ""
        Else
            objempresa.ativo = MyDR("ativo")
        End If

        Return objempresa

    End Function
End Class
End Namespace
