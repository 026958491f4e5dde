' Looks up one company record in the Empresa table, by código or by fantasia, and turns the first
' matching row into a Model.Empresa. Both public lookups put their SQL in the shared MySql
' variable and pass it to Consultar. Consultar opens a new OLE DB connection, binds the single
' parameter, and keeps the reader in MyDR. AtualizaCampos then copies that current row field by
' field, replacing database nulls with defaults. Callers get Nothing when no row matches or when
' any step fails.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa


    ''' <summary>
    ''' Returns an Object: a Model.Empresa for the first row whose código equals the argument, or
    ''' Nothing. If the argument is Nothing it is sent as DBNull, and "= NULL" matches no row, so
    ''' the result is then Nothing.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)

        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    ''' <summary>
    ''' Works like the lookup by código but filters on fantasia. If several rows share a fantasia,
    ''' only the first row the reader returns is used, and without ORDER BY that row is not fixed.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia=?"
        Return Consultar(MySql, fantasia)
    End Function


    Private Function Consultar(mysql As String, valor As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        ' Only one parameter is bound, and OLE DB binds by position, so the query must contain
        ' exactly one ? placeholder.
        cmd.Parameters.AddWithValue("?", If(valor, CObj(DBNull.Value)))
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally below runs only after
            ' AtualizaCampos has copied the row, so every field is read while the connection is
            ' still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any failure ends here, including a null código or Empresa column that cannot become
            ' a String in AtualizaCampos. The user sees a message box, and the caller gets
            ' Nothing, the same value returned for no match.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Must run only while MyDR sits on a row; Consultar ensures this by calling it only after a
    ''' successful Read.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim empresa As New Model.Empresa
        empresa.Código = MyDR("código")
        empresa.Empresa = MyDR("Empresa")
        If IsDBNull(MyDR("cgc")) Then
            empresa.cgc = ""
        Else
            empresa.cgc = MyDR("cgc")
        End If
        If IsDBNull(MyDR("IEstadual")) Then
            empresa.IEstadual = ""
        Else
            empresa.IEstadual = MyDR("IEstadual")
        End If
        If IsDBNull(MyDR("Endereço")) Then
            empresa.Endereço = ""
        Else
            empresa.Endereço = MyDR("Endereço")
        End If
        If IsDBNull(MyDR("Numero")) Then
            empresa.Numero = ""
        Else
            empresa.Numero = MyDR("Numero")
        End If
        If IsDBNull(MyDR("Bairro")) Then
            empresa.Bairro = ""
        Else
            empresa.Bairro = MyDR("Bairro")
        End If
        If IsDBNull(MyDR("Cidade")) Then
            empresa.Cidade = ""
        Else
            empresa.Cidade = MyDR("Cidade")
        End If
        If IsDBNull(MyDR("Estado")) Then
            empresa.Estado = ""
        Else
            empresa.Estado = MyDR("Estado")
        End If
        If IsDBNull(MyDR("Cep")) Then
            empresa.Cep = ""
        Else
            empresa.Cep = MyDR("Cep")
        End If
        If IsDBNull(MyDR("Contato")) Then
            empresa.Contato = ""
        Else
            empresa.Contato = MyDR("Contato")
        End If
        If IsDBNull(MyDR("Fone")) Then
            empresa.Fone = ""
        Else
            empresa.Fone = MyDR("Fone")
        End If
        If IsDBNull(MyDR("Fax")) Then
            empresa.Fax = ""
        Else
            empresa.Fax = MyDR("Fax")
        End If
        If IsDBNull(MyDR("EndCobrança")) Then
            empresa.EndCobrança = ""
        Else
            empresa.EndCobrança = MyDR("EndCobrança")
        End If
        If IsDBNull(MyDR("EndEntrega")) Then
            empresa.EndEntrega = ""
        Else
            empresa.EndEntrega = MyDR("EndEntrega")
        End If
        ' Null columns here get fixed defaults instead of "". Atualiza_Pedido becomes "N", Regime
        ' becomes "1", and BancoDeDados becomes App_Path() followed by emp01.mdb.
        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            empresa.Atualiza_Pedido = "N"
        Else
            empresa.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        End If
        If IsDBNull(MyDR("IBGE")) Then
            empresa.Ibge = ""
        Else
            empresa.Ibge = MyDR("IBGE")
        End If
        If IsDBNull(MyDR("Fantasia")) Then
            empresa.Fantasia = ""
        Else
            empresa.Fantasia = MyDR("Fantasia")
        End If
        If IsDBNull(MyDR("CodMunicipio")) Then
            empresa.CodMunicipio = ""
        Else
            empresa.CodMunicipio = MyDR("CodMunicipio")
        End If
        If IsDBNull(MyDR("Regime")) Then
            empresa.Regime = "1"
        Else
            empresa.Regime = MyDR("Regime")
        End If
        If IsDBNull(MyDR("BancoDeDados")) Then
            empresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            empresa.BancoDeDados = MyDR("BancoDeDados")
        End If
        If IsDBNull(MyDR("NomeDoUsuario")) Then
            empresa.NomeDoUsuario = ""
        Else
            empresa.NomeDoUsuario = MyDR("NomeDoUsuario")
        End If
        If IsDBNull(MyDR("Servidor")) Then
            empresa.Servidor = ""
        Else
            empresa.Servidor = MyDR("Servidor")
        End If
        If IsDBNull(MyDR("NomeDoBanco")) Then
            empresa.NomeDoBanco = ""
        Else
            empresa.NomeDoBanco = MyDR("NomeDoBanco")
        End If
        If IsDBNull(MyDR("Usuario")) Then
            empresa.Usuario = ""
        Else
            empresa.Usuario = MyDR("Usuario")
        End If
        If IsDBNull(MyDR("Senha")) Then
            empresa.Senha = ""
        Else
            empresa.Senha = MyDR("Senha")
        End If
        If IsDBNull(MyDR("TipoDataSQL")) Then
            empresa.TipoDataSQL = ""
        Else
            empresa.TipoDataSQL = MyDR("TipoDataSQL")
        End If
        If IsDBNull(MyDR("TipoBcoDados")) Then
            empresa.TipoBcoDados = ""
        Else
            empresa.TipoBcoDados = MyDR("TipoBcoDados")
        End If
        If IsDBNull(MyDR("porta")) Then
            empresa.Porta = ""
        Else
            empresa.Porta = MyDR("porta")
        End If
        Return empresa
    End Function
End Class
End Namespace
