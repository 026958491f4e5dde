' Loads one company row from the Empresa table, by code or by trade name, into a Model.Empresa.
' Unlike the customer and account lookups, it opens its connection from ConnectionStringEmpresa
' instead of ConnectionString. Consultar binds the single parameter, reads only the first matching
' row and calls AtualizaCampos while the reader mydr is positioned on it. AtualizaCampos maps
' every column, replacing nulls with defaults, including the BancoDeDados, Servidor, Usuario,
' Senha, TipoBcoDados and Porta columns. A missing row or a caught error yields Nothing after a
' message box.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public  Class Empresa

    ''' <summary>
    ''' Matches código exactly. A Nothing code is sent as an empty string.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)

        mysql = "select * from Empresa where código= ?"
        Return Consultar(mysql, If(códigodaEmpresa, ""))

    End Function
    ''' <summary>
    ''' The trade-name match is exact, and with no ORDER BY, duplicate names return whichever row
    ''' comes first.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)

        mysql = "select * from Empresa where fantasia=?"
        Return Consultar(mysql, If(fantasia, ""))

    End Function
    ''' <summary>
    ''' The shared connection, command and reader variables are overwritten on every call. A second
    ''' lookup replaces the reader that an earlier call left in mydr.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection and the Finally block both end the connection once AtualizaCampos
            ' has returned, so the returned object holds copied values, not a live reader.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try

    End Function
    Private Function AtualizaCampos()

        Dim Empresa As New Model.Empresa

        ' Code and company name are read without a DBNull check, unlike every column after them.
        Empresa.Código = mydr("código")
        Empresa.Empresa = mydr("Empresa")

        If IsDBNull(mydr("cgc")) = True Then
            Empresa.cgc = ""
        Else
            Empresa.cgc = mydr("cgc")
        End If
        If IsDBNull(mydr("IEstadual")) = True Then
            Empresa.IEstadual = ""
        Else
            Empresa.IEstadual = mydr("IEstadual")
        End If
        If IsDBNull(mydr("Endereço")) = True Then
            Empresa.Endereço = ""
        Else
            Empresa.Endereço = mydr("Endereço")
        End If
        If IsDBNull(mydr("Numero")) = True Then
            Empresa.Numero = ""
        Else
            Empresa.Numero = mydr("Numero")
        End If
        If IsDBNull(mydr("Bairro")) = True Then
            Empresa.Bairro = ""
        Else
            Empresa.Bairro = mydr("Bairro")
        End If
        If IsDBNull(mydr("Cidade")) = True Then
            Empresa.Cidade = ""
        Else
            Empresa.Cidade = mydr("Cidade")
        End If
        If IsDBNull(mydr("Estado")) = True Then
            Empresa.Estado = ""
        Else
            Empresa.Estado = mydr("Estado")
        End If
        If IsDBNull(mydr("Cep")) = True Then
            Empresa.Cep = ""
        Else
            Empresa.Cep = mydr("Cep")
        End If
        If IsDBNull(mydr("Contato")) = True Then
            Empresa.Contato = ""
        Else
            Empresa.Contato = mydr("Contato")
        End If
        If IsDBNull(mydr("Fone")) = True Then
            Empresa.Fone = ""
        Else
            Empresa.Fone = mydr("Fone")
        End If
        If IsDBNull(mydr("Fax")) = True Then
            Empresa.Fax = ""
        Else
            Empresa.Fax = mydr("Fax")
        End If
        If IsDBNull(mydr("EndCobrança")) = True Then
            Empresa.EndCobrança = ""
        Else
            Empresa.EndCobrança = mydr("EndCobrança")
        End If
        If IsDBNull(mydr("EndEntrega")) = True Then
            Empresa.EndEntrega = ""
        Else
            Empresa.EndEntrega = mydr("EndEntrega")
        End If
        ' Atualiza_Pedido defaults to "N" and Regime to "1" when null. Apart from BancoDeDados,
        ' these are the only columns here with a non-empty default.
        If IsDBNull(mydr("Atualiza_Pedido")) = True Then
            Empresa.Atualiza_Pedido = "N"
        Else
            Empresa.Atualiza_Pedido = mydr("Atualiza_Pedido")
        End If
        If IsDBNull(mydr("IBGE")) = True Then
            Empresa.Ibge = ""
        Else
            Empresa.Ibge = mydr("IBGE")
        End If
        If IsDBNull(mydr("Fantasia")) = True Then
            Empresa.Fantasia = ""
        Else
            Empresa.Fantasia = mydr("Fantasia")
        End If
        If IsDBNull(mydr("CodMunicipio")) = True Then
            Empresa.CodMunicipio = ""
        Else
            Empresa.CodMunicipio = mydr("CodMunicipio")
        End If
        If IsDBNull(mydr("Regime")) = True Then
            Empresa.Regime = "1"
        Else
            Empresa.Regime = mydr("Regime")
        End If
        If IsDBNull(mydr("BancoDeDados")) = True Then
            ' A null BancoDeDados falls back to "emp01.mdb" appended directly to App_Path(), with
            ' no separator added between them.
            Empresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            Empresa.BancoDeDados = mydr("BancoDeDados")
        End If
        If IsDBNull(mydr("NomeDoUsuario")) = True Then
            Empresa.NomeDoUsuario = ""
        Else
            Empresa.NomeDoUsuario = mydr("NomeDoUsuario")
        End If
        If IsDBNull(mydr("Servidor")) = True Then
            Empresa.Servidor = ""
        Else
            Empresa.Servidor = mydr("Servidor")
        End If
        If IsDBNull(mydr("NomeDoBanco")) = True Then
            Empresa.NomeDoBanco = ""
        Else
            Empresa.NomeDoBanco = mydr("NomeDoBanco")
        End If
        If IsDBNull(mydr("Usuario")) = True Then
            Empresa.Usuario = ""
        Else
            Empresa.Usuario = mydr("Usuario")
        End If
        If IsDBNull(mydr("Senha")) = True Then
            Empresa.Senha = ""
        Else
            Empresa.Senha = mydr("Senha")
        End If

        ' Null SQL date type, database type and port become empty strings, so callers must treat
        ' an empty value as unset.
        If IsDBNull(mydr("TipoDataSQL")) Then
            Empresa.TipoDataSQL = ""
        Else
            Empresa.TipoDataSQL = mydr("TipoDataSQL")
        End If
        If IsDBNull(mydr("TipoBcoDados")) Then
            Empresa.TipoBcoDados = ""
        Else
            Empresa.TipoBcoDados = mydr("TipoBcoDados")
        End If
        If IsDBNull(mydr("porta")) Then
            Empresa.Porta = ""
        Else
            Empresa.Porta = mydr("porta")
        End If

        ' The object is returned with every column filled, so callers never see DBNull from this
        ' method.
        Return Empresa

    End Function
End Class
End Namespace
