' Loads company rows from the Empresa table over OLE DB and turns each row into a Model.Empresa.
' The public lookups put their SQL in the shared MySql variable and pass it to Consultar, which
' maps a single row, or to ConsultarLista, which maps all active rows. Both open a new connection
' on ConnectionStringEmpresa, run a reader in CloseConnection mode and call AtualizaCampos for
' each row. AtualizaCampos reads whatever row the shared MyDR is positioned on, so it is only
' valid right after a successful Read. Any exception is shown in a message box and returned as
' Nothing, the same value returned when no row matches.
Imports System.Data.OleDb
Imports Orçamento.Model
Namespace DAO
Public Class Empresa
    ''' <summary>
    ''' The code is bound as a positional OLE DB parameter. The function returns the first matching
    ''' company, or Nothing when no row matches.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia= ?"
        Return Consultar(MySql, fantasia)
    End Function
    ''' <summary>
    ''' A NULL ativo counts as active here, which matches AtualizaCampos mapping a NULL ativo to
    ''' "S".
    ''' </summary>
    Public Function ConsultarListaDeEmpresas()
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return ConsultarLista(MySql)
    End Function
    ''' <summary>
    ''' OLE DB parameters are positional, so the parametros values fill the ? placeholders in the
    ''' order given, and a Nothing value is sent as DBNull. Only the first row is read, even when
    ''' several rows match.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, CObj(DBNull.Value)))
        Next
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes ConexaoEmpresa.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                Dim _empresa As Model.Empresa
                _empresa = AtualizaCampos()
                Return _empresa
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The connection is closed here whether the lookup found a row, found none or threw.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function
    Private Function ConsultarLista(mysql As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When there are no rows, the function returns Nothing rather than an empty list, so
            ' callers must check for Nothing before iterating.
            If MyDR.HasRows Then
                Dim _NFEGeral = New List(Of Model.Empresa)
                While MyDR.Read
                    _NFEGeral.Add(AtualizaCampos())
                End While
                Return _NFEGeral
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
    ''' Each nullable column is replaced by a fixed default. código and Empresa have no DBNull
    ''' check, so a NULL in either one throws, and the caller's Catch turns that into Nothing.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim _empresa As New Model.Empresa
        _empresa.Código = MyDR("código")
        _empresa.Empresa = MyDR("Empresa")
        If IsDBNull(MyDR("cgc")) Then
            _empresa.cgc = ""
        Else : _empresa.cgc = MyDR("cgc")
        End If
        If IsDBNull(MyDR("IEstadual")) Then
            _empresa.IEstadual = ""
        Else : _empresa.IEstadual = MyDR("IEstadual")
        End If
        If IsDBNull(MyDR("Endereço")) Then
            _empresa.Endereço = ""
        Else : _empresa.Endereço = MyDR("Endereço")
        End If
        If IsDBNull(MyDR("Numero")) Then
            _empresa.Numero = ""
        Else : _empresa.Numero = MyDR("Numero")
        End If
        If IsDBNull(MyDR("Bairro")) Then
            _empresa.Bairro = ""
        Else : _empresa.Bairro = MyDR("Bairro")
        End If
        If IsDBNull(MyDR("Cidade")) Then
            _empresa.Cidade = ""
        Else : _empresa.Cidade = MyDR("Cidade")
        End If
        If IsDBNull(MyDR("Estado")) Then
            _empresa.Estado = ""
        Else : _empresa.Estado = MyDR("Estado")
        End If
        If IsDBNull(MyDR("Cep")) Then
            _empresa.Cep = ""
        Else : _empresa.Cep = MyDR("Cep")
        End If
        If IsDBNull(MyDR("Contato")) Then
            _empresa.Contato = ""
        Else : _empresa.Contato = MyDR("Contato")
        End If
        If IsDBNull(MyDR("Fone")) Then
            _empresa.Fone = ""
        Else : _empresa.Fone = MyDR("Fone")
        End If
        If IsDBNull(MyDR("Fax")) Then
            _empresa.Fax = ""
        Else : _empresa.Fax = MyDR("Fax")
        End If
        If IsDBNull(MyDR("EndCobrança")) Then
            _empresa.EndCobrança = ""
        Else : _empresa.EndCobrança = MyDR("EndCobrança")
        End If
        If IsDBNull(MyDR("EndEntrega")) Then
            _empresa.EndEntrega = ""
        Else : _empresa.EndEntrega = MyDR("EndEntrega")
        End If
        ' A missing Atualiza_Pedido defaults to "N", not to an empty string.
        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            _empresa.Atualiza_Pedido = "N"
        Else : _empresa.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        End If
        If IsDBNull(MyDR("IBGE")) Then
            _empresa.Ibge = ""
        Else : _empresa.Ibge = MyDR("IBGE")
        End If
        If IsDBNull(MyDR("Fantasia")) Then
            _empresa.Fantasia = ""
        Else : _empresa.Fantasia = MyDR("Fantasia")
        End If
        If IsDBNull(MyDR("CodMunicipio")) Then
            _empresa.CodMunicipio = ""
        Else : _empresa.CodMunicipio = MyDR("CodMunicipio")
        End If
        ' A missing Regime defaults to "1".
        If IsDBNull(MyDR("Regime")) Then
            _empresa.Regime = "1"
        Else : _empresa.Regime = MyDR("Regime")
        End If
        ' The file name is appended to App_Path() with no separator. For example, "C:\App\" gives
        ' "C:\App\emp01.mdb", so App_Path() must end in a separator.
        If IsDBNull(MyDR("BancoDeDados")) Then
            _empresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else : _empresa.BancoDeDados = MyDR("BancoDeDados")
        End If
        If IsDBNull(MyDR("NomeDoUsuario")) Then
            _empresa.NomeDoUsuario = ""
        Else : _empresa.NomeDoUsuario = MyDR("NomeDoUsuario")
        End If
        If IsDBNull(MyDR("Servidor")) Then
            _empresa.Servidor = ""
        Else : _empresa.Servidor = MyDR("Servidor")
        End If
        If IsDBNull(MyDR("NomeDoBanco")) Then
            _empresa.NomeDoBanco = ""
        Else : _empresa.NomeDoBanco = MyDR("NomeDoBanco")
        End If
        If IsDBNull(MyDR("Usuario")) Then
            _empresa.Usuario = ""
        Else : _empresa.Usuario = MyDR("Usuario")
        End If
        If IsDBNull(MyDR("Senha")) Then
            _empresa.Senha = ""
        Else : _empresa.Senha = MyDR("Senha")
        End If
        If IsDBNull(MyDR("TipoDataSQL")) Then
            _empresa.TipoDataSQL = ""
        Else : _empresa.TipoDataSQL = MyDR("TipoDataSQL")
        End If
        If IsDBNull(MyDR("TipoBcoDados")) Then
            _empresa.TipoBcoDados = ""
        Else : _empresa.TipoBcoDados = MyDR("TipoBcoDados")
        End If
        If IsDBNull(MyDR("porta")) Then
            _empresa.Porta = ""
        Else : _empresa.Porta = MyDR("porta")
        End If
        ' The default "S" keeps a NULL ativo consistent with ConsultarListaDeEmpresas, which
        ' treats NULL as active.
        If IsDBNull(MyDR("ativo")) Then
            _empresa.ativo = "S"
        Else : _empresa.ativo = MyDR("ativo")
        End If


        Return _empresa
    End Function
End Class
End Namespace
