' Reads company records from the Empresa table through OLE DB and turns each row into a
' Model.Empresa. The public lookups put their SQL in MySql and pass it to Consultar (first row,
' positional ? parameters) or ConsultarLista (all rows). Both open a new connection, run the
' reader into the shared MyDR and call AtualizaCampos, which reads whatever row MyDR is currently
' on. Errors are shown in a message box and turned into Nothing, the same value returned when no
' row is found.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        ' OLE DB binds ? by position, not by name, so the single value passed to Consultar fills
        ' this mark.
        MySql = "select * from Empresa where código=?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia=?"
        ' Nothing becomes an empty string, so a missing fantasia matches rows whose fantasia is ''
        ' but never rows where it is NULL.
        Return Consultar(MySql, If(fantasia, ""))
    End Function

   
    Public Function ConsultarListaDeEmpresas()
        ' A company counts as active when ativo is NULL or 'S'. AtualizaCampos reads it the same
        ' way by mapping NULL to S.
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return ConsultarLista(MySql)
    End Function

    ''' <summary>
    ''' Returns a Model.Empresa built from the first matching row only, ignoring any further rows.
    ''' It returns Nothing both when no row matches and when an error occurs.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            ' Parameters are added in the order given, which must match the order of the ? marks.
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block also closes it
            ' explicitly, and only after AtualizaCampos has finished reading the row.
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Err.Description carries the caught exception's message. The user sees the box, while
            ' the caller only receives Nothing.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns a List(Of Model.Empresa), or Nothing rather than an empty list when the query yields
    ''' zero rows, so callers must test for Nothing before iterating.
    ''' </summary>
    Private Function ConsultarLista(mysql As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim Obj As New List(Of Model.Empresa)

                While (MyDR.Read())
                    ' Each call builds a new object from the row MyDR is currently on.
                    Obj.Add(AtualizaCampos())
                End While

                Return Obj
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
    ''' Must be called with MyDR on a valid row. código and Empresa are copied as they are. Every
    ''' other column gets a default when NULL: an empty string for most, N for Atualiza_Pedido, 1
    ''' for Regime, S for ativo, and emp01.mdb appended to App_Path() for BancoDeDados. Every column
    ''' named here must be present in the result, or Item throws.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim Obj As New Model.Empresa

        Obj.Código = MyDR.Item("código")
        Obj.Empresa = MyDR.Item("Empresa")

        If IsDBNull(MyDR.Item("cgc")) Then
            Obj.cgc = ""
        Else
            Obj.cgc = MyDR.Item("cgc")
        End If

        If IsDBNull(MyDR.Item("IEstadual")) Then
            Obj.IEstadual = ""
        Else
            Obj.IEstadual = MyDR.Item("IEstadual")
        End If

        If IsDBNull(MyDR.Item("Endereço")) Then
            Obj.Endereço = ""
        Else
            Obj.Endereço = MyDR.Item("Endereço")
        End If

        If IsDBNull(MyDR.Item("Numero")) Then
            Obj.Numero = ""
        Else
            Obj.Numero = MyDR.Item("Numero")
        End If

        If IsDBNull(MyDR.Item("Bairro")) Then
            Obj.Bairro = ""
        Else
            Obj.Bairro = MyDR.Item("Bairro")
        End If

        If IsDBNull(MyDR.Item("Cidade")) Then
            Obj.Cidade = ""
        Else
            Obj.Cidade = MyDR.Item("Cidade")
        End If

        If IsDBNull(MyDR.Item("Estado")) Then
            Obj.Estado = ""
        Else
            Obj.Estado = MyDR.Item("Estado")
        End If

        If IsDBNull(MyDR.Item("Cep")) Then
            Obj.Cep = ""
        Else
            Obj.Cep = MyDR.Item("Cep")
        End If

        If IsDBNull(MyDR.Item("Contato")) Then
            Obj.Contato = ""
        Else
            Obj.Contato = MyDR.Item("Contato")
        End If

        If IsDBNull(MyDR.Item("Fone")) Then
            Obj.Fone = ""
        Else
            Obj.Fone = MyDR.Item("Fone")
        End If

        If IsDBNull(MyDR.Item("Fax")) Then
            Obj.Fax = ""
        Else
            Obj.Fax = MyDR.Item("Fax")
        End If

        If IsDBNull(MyDR.Item("EndCobrança")) Then
            Obj.EndCobrança = ""
        Else
            Obj.EndCobrança = MyDR.Item("EndCobrança")
        End If

        If IsDBNull(MyDR.Item("EndEntrega")) Then
            Obj.EndEntrega = ""
        Else
            Obj.EndEntrega = MyDR.Item("EndEntrega")
        End If

        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then
            Obj.Atualiza_Pedido = "N"
        Else
            Obj.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")
        End If

        If IsDBNull(MyDR.Item("IBGE")) Then
            Obj.Ibge = ""
        Else
            Obj.Ibge = MyDR.Item("IBGE")
        End If

        If IsDBNull(MyDR.Item("Fantasia")) Then
            Obj.Fantasia = ""
        Else
            Obj.Fantasia = MyDR.Item("Fantasia")
        End If

        If IsDBNull(MyDR.Item("CodMunicipio")) Then
            Obj.CodMunicipio = ""
        Else
            Obj.CodMunicipio = MyDR.Item("CodMunicipio")
        End If

        If IsDBNull(MyDR.Item("Regime")) Then
            Obj.Regime = "1"
        Else
            Obj.Regime = MyDR.Item("Regime")
        End If

        If IsDBNull(MyDR.Item("BancoDeDados")) Then
            ' The concatenation adds no separator. Example: if App_Path() returns C:\App\, a NULL
            ' column yields C:\App\emp01.mdb.
            Obj.BancoDeDados = App_Path() + "emp01.mdb"
        Else
            Obj.BancoDeDados = MyDR.Item("BancoDeDados")
        End If

        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then
            Obj.NomeDoUsuario = ""
        Else
            Obj.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        End If

        If IsDBNull(MyDR.Item("Servidor")) Then
            Obj.Servidor = ""
        Else
            Obj.Servidor = MyDR.Item("Servidor")
        End If

        If IsDBNull(MyDR.Item("NomeDoBanco")) Then
            Obj.NomeDoBanco = ""
        Else
            Obj.NomeDoBanco = MyDR.Item("NomeDoBanco")
        End If

        If IsDBNull(MyDR.Item("Usuario")) Then
            Obj.Usuario = ""
        Else
            Obj.Usuario = MyDR.Item("Usuario")
        End If

        If IsDBNull(MyDR.Item("Senha")) Then
            Obj.Senha = ""
        Else
            Obj.Senha = MyDR.Item("Senha")
        End If

        If IsDBNull(MyDR.Item("TipoDataSQL")) Then
            Obj.TipoDataSQL = ""
        Else
            Obj.TipoDataSQL = MyDR.Item("TipoDataSQL")
        End If

        If IsDBNull(MyDR.Item("TipoBcoDados")) Then
            Obj.TipoBcoDados = ""
        Else
            Obj.TipoBcoDados = MyDR.Item("TipoBcoDados")
        End If
        If IsDBNull(MyDR.Item("porta")) Then
            Obj.Porta = ""
        Else
            Obj.Porta = MyDR.Item("porta")
        End If

        If IsDBNull(MyDR.Item("ativo")) Then
            Obj.ativo = "S"
        Else
            Obj.ativo = MyDR.Item("ativo")
        End If

        Return Obj

    End Function


End Class
End Namespace
