' Reads company rows from the company database over OLE DB and turns each one into a
' Model.Empresa. The three public lookups only build the SQL text and pass it, with any parameter
' values, to Consultar (first matching row) or ConsultarLista (every row). Both of those open a
' fresh connection, run a reader and hand each current row to AtualizaCampos. mysql, cmd, mydr and
' ConexaoEmpresa are shared variables rather than locals, so AtualizaCampos works only while the
' reader its caller just advanced is still open, and the calls must not overlap.
Imports System.Data.OleDb
Namespace DAO
    Public Class Empresa

        ''' <summary>
        ''' Trim strips surrounding spaces before matching, and a Nothing argument becomes an empty
        ''' string, so the query searches for a blank code instead of failing.
        ''' </summary>
        Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)

            mysql = "select * from Empresa where código= ?"
            Return Consultar(mysql, Trim(códigodaEmpresa))

        End Function
        ''' <summary>
        ''' Unlike the code lookup, the name is not trimmed: Nothing becomes an empty string, but
        ''' leading or trailing spaces must match the stored value exactly. Only the first matching
        ''' row is returned.
        ''' </summary>
        Function ConsultarEmpresaPorFantasia(fantasia As String)


            mysql = "select * from Empresa where fantasia= ?"
            Return Consultar(mysql, If(fantasia, ""))

        End Function
        ''' <summary>
        ''' Returns every row in the order the reader yields them, or Nothing when the table is
        ''' empty or the query fails.
        ''' </summary>
        Function ConsultarListaDeEmpresas()

            mysql = "select * from Empresa "
            Return ConsultarLista(mysql)

        End Function
        ''' <summary>
        ''' Returns the first row only, even when several match, or Nothing on no match or on error;
        ''' callers cannot tell those two cases apart.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray parametros() As Object)
            ConexaoEmpresa = New OleDbConnection(ConnectionStringempresa)
            cmd = New OleDbCommand(mysql, ConexaoEmpresa)
            For Each parametro As Object In parametros
                ' OLE DB binds ? markers by position, not by name, so the values must be passed in
                ' the same order as the markers appear in mysql.
                cmd.Parameters.AddWithValue("?", parametro)
            Next

            Try
                cmd.Connection.Open()
                mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If mydr.Read() Then
                    ' The Return expression is evaluated before Finally runs, so the row is copied
                    ' while the connection is still open; moving the mapping after the Try would
                    ' read a closed reader.
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If
            Catch ex As System.Exception
                ' Errors are shown in a message box and swallowed, including a DBNull in a column
                ' that AtualizaCampos copies without a check.
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                ' Closes the connection when it is still open on the way out; the CloseConnection
                ' flag only closes it once the reader itself is closed.
                If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
            End Try

        End Function
        Private Function ConsultarLista(mysql As String)
            ConexaoEmpresa = New OleDbConnection(ConnectionStringempresa)
            cmd = New OleDbCommand(mysql, ConexaoEmpresa)

            Try
                cmd.Connection.Open()
                mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' Checking HasRows first means an empty table yields Nothing rather than an empty
                ' list, so callers must test for Nothing.
                If mydr.HasRows Then

                    Dim empresa As Model.Empresa
                    Dim empresas As New List(Of Model.Empresa)

                    While mydr.Read
                        ' Each call builds a new object from the current row, so every list entry
                        ' is a separate instance.
                        empresa = AtualizaCampos()
                        empresas.Add(empresa)
                    End While
                    Return empresas

                Else
                    Return Nothing
                End If
            Catch ex As System.Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
            End Try
        End Function
        ''' <summary>
        ''' Copies the reader's current row into a new Model.Empresa and assumes mydr has already
        ''' been positioned on a row by Consultar or ConsultarLista.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim empresa As New Model.Empresa
            ' código and Empresa are read without a DBNull test, so both columns must always hold
            ' a value.
            empresa.Código = mydr("código")
            empresa.Empresa = mydr("Empresa")
            ' Every other nullable column is mapped the same way: DBNull becomes an empty string
            ' unless a different default is set below.
            If IsDBNull(mydr("cgc")) = True Then
                empresa.cgc = ""
            Else
                empresa.cgc = mydr("cgc")
            End If
            If IsDBNull(mydr("IEstadual")) = True Then
                empresa.IEstadual = ""
            Else
                empresa.IEstadual = mydr("IEstadual")
            End If

            If IsDBNull(mydr("Endereço")) = True Then
                empresa.Endereço = ""
            Else
                empresa.Endereço = mydr("Endereço")
            End If
            If IsDBNull(mydr("Numero")) = True Then
                empresa.Numero = ""
            Else
                empresa.Numero = mydr("Numero")
            End If
            If IsDBNull(mydr("Bairro")) = True Then
                empresa.Bairro = ""
            Else
                empresa.Bairro = mydr("Bairro")
            End If
            If IsDBNull(mydr("Cidade")) = True Then
                empresa.Cidade = ""
            Else
                empresa.Cidade = mydr("Cidade")
            End If
            If IsDBNull(mydr("Estado")) = True Then
                empresa.Estado = ""
            Else
                empresa.Estado = mydr("Estado")
            End If
            If IsDBNull(mydr("Cep")) = True Then
                empresa.Cep = ""
            Else
                empresa.Cep = mydr("Cep")
            End If
            If IsDBNull(mydr("Contato")) = True Then
                empresa.Contato = ""
            Else
                empresa.Contato = mydr("Contato")
            End If
            If IsDBNull(mydr("Fone")) = True Then
                empresa.Fone = ""
            Else
                empresa.Fone = mydr("Fone")
            End If
            If IsDBNull(mydr("Fax")) = True Then
                empresa.Fax = ""
            Else
                empresa.Fax = mydr("Fax")
            End If
            If IsDBNull(mydr("EndCobrança")) = True Then
                empresa.EndCobrança = ""
            Else
                empresa.EndCobrança = mydr("EndCobrança")
            End If
            If IsDBNull(mydr("EndEntrega")) = True Then
                empresa.EndEntrega = ""
            Else
                empresa.EndEntrega = mydr("EndEntrega")
            End If

            If IsDBNull(mydr("Atualiza_Pedido")) = True Then
                ' A missing Atualiza_Pedido defaults to N rather than an empty string.
                empresa.Atualiza_Pedido = "N"
            Else
                empresa.Atualiza_Pedido = mydr("Atualiza_Pedido")
            End If
            If IsDBNull(mydr("IBGE")) = True Then
                empresa.Ibge = ""
            Else
                empresa.Ibge = mydr("IBGE")
            End If
            If IsDBNull(mydr("Fantasia")) = True Then
                empresa.Fantasia = ""
            Else
                empresa.Fantasia = mydr("Fantasia")
            End If

            If IsDBNull(mydr("CodMunicipio")) = True Then
                empresa.CodMunicipio = ""
            Else
                empresa.CodMunicipio = mydr("CodMunicipio")
            End If
            If IsDBNull(mydr("Regime")) = True Then
                ' A missing Regime defaults to 1.
                empresa.Regime = "1"
            Else
                empresa.Regime = mydr("Regime")
            End If
            If IsDBNull(mydr("BancoDeDados")) = True Then
                ' With no database stored, the value falls back to emp01.mdb. The name is joined
                ' directly to App_Path(), so any path separator must come from App_Path().
                empresa.BancoDeDados = App_Path() + "emp01.mdb"
            Else
                empresa.BancoDeDados = mydr("BancoDeDados")
            End If
            If IsDBNull(mydr("NomeDoUsuario")) = True Then
                empresa.NomeDoUsuario = ""
            Else
                empresa.NomeDoUsuario = mydr("NomeDoUsuario")
            End If
            If IsDBNull(mydr("Servidor")) = True Then
                empresa.Servidor = ""
            Else
                empresa.Servidor = mydr("Servidor")
            End If
            If IsDBNull(mydr("NomeDoBanco")) = True Then
                empresa.NomeDoBanco = ""
            Else
                empresa.NomeDoBanco = mydr("NomeDoBanco")
            End If

            If IsDBNull(mydr("Usuario")) = True Then
                empresa.Usuario = ""
            Else
                empresa.Usuario = mydr("Usuario")
            End If
            If IsDBNull(mydr("Senha")) = True Then
                empresa.Senha = ""
            Else
                empresa.Senha = mydr("Senha")
            End If
            If IsDBNull(mydr("TipoDataSQL")) = True Then
                empresa.TipoDataSQL = ""
            Else
                empresa.TipoDataSQL = mydr("TipoDataSQL")
            End If
            If IsDBNull(mydr("TipoBcoDados")) = True Then
                empresa.TipoBcoDados = ""
            Else
                empresa.TipoBcoDados = mydr("TipoBcoDados")
            End If

            If IsDBNull(mydr("porta")) = True Then
                empresa.Porta = ""
            Else
                empresa.Porta = mydr("porta")
            End If
            Return empresa
        End Function

    End Class
End Namespace
