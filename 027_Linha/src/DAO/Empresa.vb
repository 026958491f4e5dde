' Looks up one company in the Empresa table, by code or by trade name, and turns the first
' matching row into a Model.Empresa object. Both public lookups put a query with one positional
' parameter into MySql and pass it to Consultar. Consultar opens the connection and runs the
' reader. If a row exists, it calls AtualizaCampos, which copies columns from MyDR. The variables
' ConexaoEmpresa, cmd and MyDR carry state between these steps, so AtualizaCampos only works while
' Consultar's reader sits on a row. No match and any error both give Nothing.
Namespace DAO
Public Class Empresa
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)

        MySql = "select * from Empresa where código= ?"

        ' A numeric code is bound as a Double and anything else as text. For example, "15" is sent
        ' as 15.0 while "A1" is sent as the string "A1". IsNumeric also accepts forms such as " 15
        ' " or "1e2", and "1e2" is sent as 100.
        If IsNumeric(códigodaEmpresa) Then
            Return Consultar(MySql, CDbl(códigodaEmpresa))
        Else
            Return Consultar(MySql, códigodaEmpresa)
        End If

    End Function


    ''' <summary>
    ''' The trade name is bound exactly as given, with no numeric conversion. The comparison is
    ''' therefore whatever the database does for text equality.
    ''' </summary>
    Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)

        MySql = "select * from Empresa where fantasia=?"

        Return Consultar(MySql, fantasia)

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)

        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)

        '=============================================================================

        cmd = New OleDb.OleDbCommand(mysql, ConexaoEmpresa)
        ' OleDb binds parameters by position, so the name "?" only fills the slot. Nothing becomes
        ' DBNull, and "= NULL" matches no row, so the result is Nothing.
        cmd.Parameters.AddWithValue("?", If(valor Is Nothing, CObj(DBNull.Value), valor))
        Try


            cmd.Connection.Open()

            ' CloseConnection ties closing the connection to closing the reader.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first row is read. Duplicate codes or trade names beyond it are ignored.
            If MyDR.Read Then

                Return AtualizaCampos()
            Else

                Return Nothing

            End If

        Catch ex As Exception

            ' The message shows the error to the user. Returning Nothing then makes the error look
            ' the same to callers as "not found".
            MsgBox("Erro: " & Err.Description)

            Return Nothing

        Finally
            ' Finally also runs after the Return statements inside Try, so the connection is
            ' closed on the found, not-found and error paths.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Builds the model from MyDR's current row. Nullable columns become "" unless a specific
    ''' default appears below.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim objEmpesa As New Model.Empresa


        ' código and Empresa have no DBNull check. CStr on DBNull throws, Consultar catches it,
        ' and the lookup returns Nothing.
        objEmpesa.Código = CStr(MyDR("código"))
        objEmpesa.Razão = CStr(MyDR("Empresa"))

        If IsDBNull(MyDR("cgc")) Then
            objEmpesa.cgc = ""
        Else
            objEmpesa.cgc = CStr(MyDR("cgc"))
        End If

        If IsDBNull(MyDR("IEstadual")) Then
            objEmpesa.IEstadual = ""
        Else
            objEmpesa.IEstadual = CStr(MyDR("IEstadual"))
        End If

        If IsDBNull(MyDR("Endereço")) Then
            objEmpesa.Endereço = ""
        Else
            objEmpesa.Endereço = CStr(MyDR("Endereço"))
        End If

        If IsDBNull(MyDR("Numero")) Then
            objEmpesa.Numero = ""
        Else
            objEmpesa.Numero = CStr(MyDR("Numero"))
        End If

        If IsDBNull(MyDR("Bairro")) Then
            objEmpesa.Bairro = ""
        Else
            objEmpesa.Bairro = CStr(MyDR("Bairro"))
        End If

        If IsDBNull(MyDR("Cidade")) Then
            objEmpesa.Cidade = ""
        Else
            objEmpesa.Cidade = CStr(MyDR("Cidade"))
        End If

        If IsDBNull(MyDR("Estado")) Then
            objEmpesa.Estado = ""
        Else
            objEmpesa.Estado = CStr(MyDR("Estado"))
        End If

        If IsDBNull(MyDR("Cep")) Then
            objEmpesa.Cep = ""
        Else
            objEmpesa.Cep = CStr(MyDR("Cep"))
        End If

        If IsDBNull(MyDR("Contato")) Then
            objEmpesa.Contato = ""
        Else
            objEmpesa.Contato = CStr(MyDR("Contato"))
        End If

        If IsDBNull(MyDR("Fone")) Then
            objEmpesa.Fone = ""
        Else
            objEmpesa.Fone = CStr(MyDR("Fone"))
        End If

        If IsDBNull(MyDR("Fax")) Then
            objEmpesa.Fax = ""
        Else
            objEmpesa.Fax = CStr(MyDR("Fax"))
        End If

        If IsDBNull(MyDR("EndCobrança")) Then
            objEmpesa.EndCobrança = ""
        Else
            objEmpesa.EndCobrança = CStr(MyDR("EndCobrança"))
        End If

        If IsDBNull(MyDR("EndEntrega")) Then
            objEmpesa.EndEntrega = ""
        Else
            objEmpesa.EndEntrega = CStr(MyDR("EndEntrega"))
        End If

        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            ' A missing order-update flag defaults to "N".
            objEmpesa.Atualiza_Pedido = "N"
        Else
            objEmpesa.Atualiza_Pedido = CStr(MyDR("Atualiza_Pedido"))
        End If

        If IsDBNull(MyDR("IBGE")) Then
            objEmpesa.Ibge = ""
        Else
            objEmpesa.Ibge = CStr(MyDR("IBGE"))
        End If

        If IsDBNull(MyDR("Fantasia")) Then
            objEmpesa.Fantasia = ""
        Else
            objEmpesa.Fantasia = CStr(MyDR("Fantasia"))
        End If

        If IsDBNull(MyDR("CodMunicipio")) Then
            objEmpesa.CodMunicipio = ""
        Else
            objEmpesa.CodMunicipio = CStr(MyDR("CodMunicipio"))
        End If

        If IsDBNull(MyDR("Regime")) Then
            ' A missing Regime defaults to "1".
            objEmpesa.Regime = "1"
        Else
            objEmpesa.Regime = CStr(MyDR("Regime"))
        End If

        If IsDBNull(MyDR("BancoDeDados")) Then
            ' The fallback file name is joined directly to App_Path() with no separator added
            ' between them.
            objEmpesa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            objEmpesa.BancoDeDados = CStr(MyDR("BancoDeDados"))
        End If

        If IsDBNull(MyDR("NomeDoUsuario")) Then
            objEmpesa.NomeDoUsuario = ""
        Else
            objEmpesa.NomeDoUsuario = CStr(MyDR("NomeDoUsuario"))
        End If

        If IsDBNull(MyDR("Servidor")) Then
            objEmpesa.Servidor = ""
        Else
            objEmpesa.Servidor = CStr(MyDR("Servidor"))
        End If

        If IsDBNull(MyDR("NomeDoBanco")) Then
            objEmpesa.NomeDoBanco = ""
        Else
            objEmpesa.NomeDoBanco = CStr(MyDR("NomeDoBanco"))
        End If

        If IsDBNull(MyDR("Usuario")) Then
            objEmpesa.Usuario = ""
        Else
            objEmpesa.Usuario = CStr(MyDR("Usuario"))
        End If

        If IsDBNull(MyDR("Senha")) Then
            objEmpesa.Senha = ""
        Else
            objEmpesa.Senha = CStr(MyDR("Senha"))
        End If

        If IsDBNull(MyDR("TipoDataSQL")) Then
            objEmpesa.TipoDataSQL = ""
        Else
            objEmpesa.TipoDataSQL = CStr(MyDR("TipoDataSQL"))
        End If

        If IsDBNull(MyDR("TipoBcoDados")) Then
            objEmpesa.TipoBcoDados = ""
        Else
            objEmpesa.TipoBcoDados = CStr(MyDR("TipoBcoDados"))
        End If

        ' The column is read as lowercase "porta" and kept as a string, not a number.
        If IsDBNull(MyDR("porta")) Then
            objEmpesa.Porta = ""
        Else
            objEmpesa.Porta = CStr(MyDR("porta"))
        End If


        Return objEmpesa

    End Function

End Class
End Namespace
