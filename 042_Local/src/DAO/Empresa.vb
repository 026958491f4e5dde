' Looks up one company row by code or by trade name and turns it into a Model.Empresa. Both public
' lookups store their SQL in MySql and pass it to Consultar, which opens a connection, runs a
' one-parameter query and hands the current row of MyDR to AtualizaCampos. MySql, ConexaoEmpresa,
' cmd and MyDR are not locals, so they are shared with whatever else uses those names. The caller
' gets Nothing both when no row matches and when any exception occurs.
Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Returns a Model.Empresa, or Nothing if no row matches or the query fails; with no declared
    ''' return type, the result is typed Object.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    ''' <summary>
    ''' If several companies share the same trade name, only the first row the reader yields is
    ''' mapped.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia= ?"
        Return Consultar(MySql, fantasia)
    End Function

    ''' <summary>
    ''' Runs a query with a single positional OleDb parameter and maps only its first row.
    ''' </summary>
    Private Function Consultar(sql As String, valor As String)
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(sql, ConexaoEmpresa)
        ' OleDb binds parameters by position, so the name "?" is only a label. A Nothing value
        ' becomes "", so the query runs and matches rows whose field is the empty string.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader's lifetime, and the Finally block
            ' below also closes it. Both cover the paths where the reader is never closed here.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' AtualizaCampos must run before the Finally block closes the connection, because it
            ' reads MyDR's current row while the reader is still open.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Exceptions from AtualizaCampos also end up here, for example a missing column or a
            ' NULL in código or Empresa. The user sees a message and the caller gets Nothing.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies MyDR's current row into a new Model.Empresa. Columns that are DBNull get a default,
    ''' usually "", so callers never receive DBNull.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim dadosEmpresa = New Model.Empresa
        ' código and Empresa have no DBNull check, so a NULL in either throws and Consultar
        ' returns Nothing.
        dadosEmpresa.Código = MyDR.Item("código")
        dadosEmpresa.Nome = MyDR.Item("Empresa")
        If IsDBNull(MyDR.Item("cgc")) Then
            dadosEmpresa.cgc = ""
        Else
            dadosEmpresa.cgc = MyDR.Item("cgc")
        End If
        If IsDBNull(MyDR.Item("IEstadual")) Then
            dadosEmpresa.IEstadual = ""
        Else
            dadosEmpresa.IEstadual = MyDR.Item("IEstadual")
        End If
        If IsDBNull(MyDR.Item("Endereço")) Then
            dadosEmpresa.Endereço = ""
        Else
            dadosEmpresa.Endereço = MyDR.Item("Endereço")
        End If
        If IsDBNull(MyDR.Item("Numero")) Then
            dadosEmpresa.Numero = ""
        Else
            dadosEmpresa.Numero = MyDR.Item("Numero")
        End If
        If IsDBNull(MyDR.Item("Bairro")) Then
            dadosEmpresa.Bairro = ""
        Else
            dadosEmpresa.Bairro = MyDR.Item("Bairro")
        End If
        If IsDBNull(MyDR.Item("Cidade")) Then
            dadosEmpresa.Cidade = ""
        Else
            dadosEmpresa.Cidade = MyDR.Item("Cidade")
        End If
        If IsDBNull(MyDR.Item("Estado")) Then
            dadosEmpresa.Estado = ""
        Else
            dadosEmpresa.Estado = MyDR.Item("Estado")
        End If
        If IsDBNull(MyDR.Item("Cep")) Then
            dadosEmpresa.Cep = ""
        Else
            dadosEmpresa.Cep = MyDR.Item("Cep")
        End If
        If IsDBNull(MyDR.Item("Contato")) Then
            dadosEmpresa.Contato = ""
        Else
            dadosEmpresa.Contato = MyDR.Item("Contato")
        End If
        If IsDBNull(MyDR.Item("Fone")) Then
            dadosEmpresa.Fone = ""
        Else
            dadosEmpresa.Fone = MyDR.Item("Fone")
        End If
        If IsDBNull(MyDR.Item("Fax")) Then
            dadosEmpresa.Fax = ""
        Else
            dadosEmpresa.Fax = MyDR.Item("Fax")
        End If
        If IsDBNull(MyDR.Item("EndCobrança")) Then
            dadosEmpresa.EndCobrança = ""
        Else
            dadosEmpresa.EndCobrança = MyDR.Item("EndCobrança")
        End If
        If IsDBNull(MyDR.Item("EndEntrega")) Then
            dadosEmpresa.EndEntrega = ""
        Else
            dadosEmpresa.EndEntrega = MyDR.Item("EndEntrega")
        End If
        ' A NULL here defaults to "N" rather than "".
        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then
            dadosEmpresa.Atualiza_Pedido = "N"
        Else
            dadosEmpresa.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")
        End If
        If IsDBNull(MyDR.Item("IBGE")) Then
            dadosEmpresa.Ibge = ""
        Else
            dadosEmpresa.Ibge = MyDR.Item("IBGE")
        End If
        If IsDBNull(MyDR.Item("Fantasia")) Then
            dadosEmpresa.Fantasia = ""
        Else
            dadosEmpresa.Fantasia = MyDR.Item("Fantasia")
        End If
        If IsDBNull(MyDR.Item("CodMunicipio")) Then
            dadosEmpresa.CodMunicipio = ""
        Else
            dadosEmpresa.CodMunicipio = MyDR.Item("CodMunicipio")
        End If
        ' A NULL regime defaults to "1".
        If IsDBNull(MyDR.Item("Regime")) Then
            dadosEmpresa.Regime = "1"
        Else
            dadosEmpresa.Regime = MyDR.Item("Regime")
        End If
        ' With no stored database path, it falls back to emp01.mdb under App_Path(). For example,
        ' if App_Path() returns "C:\App\", the result is "C:\App\emp01.mdb".
        If IsDBNull(MyDR.Item("BancoDeDados")) Then
            dadosEmpresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            dadosEmpresa.BancoDeDados = MyDR.Item("BancoDeDados")
        End If
        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then
            dadosEmpresa.NomeDoUsuario = ""
        Else
            dadosEmpresa.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        End If
        If IsDBNull(MyDR.Item("Servidor")) Then
            dadosEmpresa.Servidor = ""
        Else
            dadosEmpresa.Servidor = MyDR.Item("Servidor")
        End If
        If IsDBNull(MyDR.Item("NomeDoBanco")) Then
            dadosEmpresa.NomeDoBanco = ""
        Else
            dadosEmpresa.NomeDoBanco = MyDR.Item("NomeDoBanco")
        End If
        If IsDBNull(MyDR.Item("Usuario")) Then
            dadosEmpresa.Usuario = ""
        Else
            dadosEmpresa.Usuario = MyDR.Item("Usuario")
        End If
        If IsDBNull(MyDR.Item("Senha")) Then
            dadosEmpresa.Senha = ""
        Else
            dadosEmpresa.Senha = MyDR.Item("Senha")
        End If
        If IsDBNull(MyDR.Item("TipoDataSQL")) Then
            dadosEmpresa.TipoDataSQL = ""
        Else
            dadosEmpresa.TipoDataSQL = MyDR.Item("TipoDataSQL")
        End If
        If IsDBNull(MyDR.Item("TipoBcoDados")) Then
            dadosEmpresa.TipoBcoDados = ""
        Else
            dadosEmpresa.TipoBcoDados = MyDR.Item("TipoBcoDados")
        End If
        ' The column is read as "porta" in lower case; the value is copied as is, and a NULL
        ' becomes "".
        If IsDBNull(MyDR.Item("porta")) Then
            dadosEmpresa.Porta = ""
        Else
            dadosEmpresa.Porta = MyDR.Item("porta")
        End If
        Return dadosEmpresa
    End Function

End Class
End Namespace
