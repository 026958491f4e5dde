' Reads company rows from the Empresa table through OleDb and turns each row into a Model.Empresa.
' The public lookups only set the SQL text and pass it to Consultar (one row) or ConsultarLista
' (all active rows). Both open a new connection on ConnectionStringEmpresa, run the reader and
' call AtualizaCampos for each row read. The SQL text, command, reader and connection are shared
' variables rather than locals, so AtualizaCampos maps whatever row MyDR is on and must only run
' after a successful Read.
Imports System.Threading.Thread
Imports System.Data.Oledb
Imports WindowsApplication1.Model

Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Looks up one company by its código column and returns the mapped Model.Empresa for the first
    ''' matching row. It returns Nothing if no row matches or the query fails.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)


        MySql = "select * from Empresa where código= ?"

        Return Consultar(MySql, códigodaEmpresa)

    End Function

    ''' <summary>
    ''' Same single-row lookup keyed on the fantasia column; if several rows share the name, only
    ''' the first row the reader returns is mapped.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)


        MySql = "select * from Empresa where fantasia=?"

        Return Consultar(MySql, fantasia)

    End Function

    Public Function ConsultarListaDeEmpresas()


        ' A NULL ativo counts as active, which matches AtualizaCampos defaulting Ativo to "S" for
        ' such rows.
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "

        Return ConsultarLista(MySql)

    End Function

    ''' <summary>
    ''' Runs a parameterized query and maps only the first row. OleDb binds ? placeholders by
    ''' position, so valores must come in the same order as the ? marks in the SQL.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)


        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New Data.OleDb.OleDbCommand(mysql, ConexaoEmpresa)

        For Each valor As String In valores
            ' A Nothing value is sent as an empty string, so a null key searches for '' instead of
            ' failing.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next

        Try

            cmd.Connection.Open()

            ' CloseConnection ties the connection's life to the reader, and the Finally block
            ' below also closes the connection if it is still open.
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read Then

                Return AtualizaCampos()
            Else

                Return Nothing

            End If

        Catch ex As Exception

            ' The error is shown to the user and swallowed, so callers get Nothing, the same
            ' result as no match.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally

            ' Runs after each Return as well, so the connection is released on a match, on no
            ' match and on an error.
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()

        End Try

    End Function

    Private Function ConsultarLista(ByVal mysql As String)


        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New Data.OleDb.OleDbCommand(mysql, ConexaoEmpresa)

        Try

            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            ' An empty result gives Nothing, not an empty list, so callers must check for Nothing
            ' before iterating.
            If MyDR.HasRows Then
                Dim Lista As New List(Of Model.Empresa)
                While MyDR.Read
                    ' Each Read moves the shared MyDR to the next row, and AtualizaCampos builds a
                    ' new object from it, so every list entry is a separate instance.
                    Lista.Add(AtualizaCampos)
                End While
                Return Lista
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

    ''' <summary>
    ''' Copies the current MyDR row into a new Model.Empresa. código and Empresa are read as they
    ''' are, and every other column is checked with IsDBNull and replaced by a default, usually an
    ''' empty string.
    ''' </summary>
    Private Function AtualizaCampos()


        Dim Empresa As New Model.Empresa

        Empresa.Código = MyDR.Item("código")

        Empresa.Nome = MyDR.Item("Empresa")

        If IsDBNull(MyDR.Item("cgc")) Then

            Empresa.cgc = ""

        Else

            Empresa.cgc = MyDR.Item("cgc")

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
        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then

            ' A null value becomes "N" here rather than an empty string.
            Empresa.Atualiza_Pedido = "N"

        Else

            Empresa.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")

        End If

        If IsDBNull(MyDR.Item("IBGE")) Then

            Empresa.Ibge = ""

        Else

            Empresa.Ibge = MyDR.Item("IBGE")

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
        If IsDBNull(MyDR.Item("Regime")) Then

            ' A null Regime becomes "1".
            Empresa.Regime = "1"

        Else

            Empresa.Regime = MyDR.Item("Regime")

        End If

        If IsDBNull(MyDR.Item("BancoDeDados")) Then

            ' With no BancoDeDados value, the path falls back to emp01.mdb appended to the folder
            ' returned by App_Path().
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


        If IsDBNull(MyDR.Item("ativo")) Then

            ' A null value is treated as active, consistent with the filter in
            ' ConsultarListaDeEmpresas.
            Empresa.Ativo = "S"

        Else

            Empresa.Ativo = MyDR.Item("ativo")

        End If

        Return Empresa


    End Function

End Class
End Namespace
