' Loads one company record by its code from an OleDb database and maps the row into a
' CompactarPasta.Model.Empresa. ConsultarEmpresaPorCódigo builds the SQL and hands it to
' Consultar, which opens a fresh connection, binds the parameters and reads only the first row.
' AtualizaCampos then copies that row field by field, replacing database nulls with fixed
' defaults. The SQL text, command, connection and reader are held in variables that are not local
' to these methods, so the three must run in this order within one call.
Imports CompactarPasta.Model

Namespace DAO
Public Class Empresa
    ''' <summary>
    ''' Returns a Model.Empresa typed as Object, or Nothing both when no row matches and when the
    ''' query fails, so callers cannot tell those two cases apart.
    ''' </summary>
    Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String) As Object
        sql = "select * from Empresa where código= ?"
        Return Consultar(sql, códigodaEmpresa)
    End Function

    ''' <summary>
    ''' OleDb binds "?" placeholders by position and ignores their names, so the values in
    ''' parametros must come in the same order as the placeholders in sql.
    ''' </summary>
    Private Function Consultar(ByVal sql As String, ByVal ParamArray parametros() As Object) As Object
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(sql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used; any further rows with the same code are
            ' ignored.
            If MyDR.Read() Then
                ' Return evaluates AtualizaCampos before the Finally block closes the connection,
                ' so the row is still readable while its fields are copied.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch excecao As Exception
            ' Err.Description holds the message of the exception just caught, so the box shows the
            ' OleDb error text.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Function
    ''' <summary>
    ''' Takes no argument and reads whatever row MyDR is currently on, so it may only run after a
    ''' Read that returned True.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim emp As New CompactarPasta.Model.Empresa
        ' Unlike the other columns, código and Empresa are assigned with no DBNull check.
        emp.Código = MyDR("código")
        emp.Empresa = MyDR("Empresa")
        If IsDBNull(MyDR("cgc")) Then
            emp.cgc = ""
        Else
            emp.cgc = MyDR("cgc")
        End If
        If IsDBNull(MyDR("IEstadual")) Then
            emp.IEstadual = ""
        Else
            emp.IEstadual = MyDR("IEstadual")
        End If
        If IsDBNull(MyDR("Endereço")) Then
            emp.Endereço = ""
        Else
            emp.Endereço = MyDR("Endereço")
        End If
        If IsDBNull(MyDR("Numero")) Then
            emp.Numero = ""
        Else
            emp.Numero = MyDR("Numero")
        End If
        If IsDBNull(MyDR("Bairro")) Then
            emp.Bairro = ""
        Else
            emp.Bairro = MyDR("Bairro")
        End If
        If IsDBNull(MyDR("Cidade")) Then
            emp.Cidade = ""
        Else
            emp.Cidade = MyDR("Cidade")
        End If
        If IsDBNull(MyDR("Estado")) Then
            emp.Estado = ""
        Else
            emp.Estado = MyDR("Estado")
        End If
        If IsDBNull(MyDR("Cep")) Then
            emp.Cep = ""
        Else
            emp.Cep = MyDR("Cep")
        End If
        If IsDBNull(MyDR("Contato")) Then
            emp.Contato = ""
        Else
            emp.Contato = MyDR("Contato")
        End If
        If IsDBNull(MyDR("Fone")) Then
            emp.Fone = ""
        Else
            emp.Fone = MyDR("Fone")
        End If
        If IsDBNull(MyDR("Fax")) Then
            emp.Fax = ""
        Else
            emp.Fax = MyDR("Fax")
        End If
        If IsDBNull(MyDR("EndCobrança")) Then
            emp.EndCobrança = ""
        Else
            emp.EndCobrança = MyDR("EndCobrança")
        End If
        If IsDBNull(MyDR("EndEntrega")) Then
            emp.EndEntrega = ""
        Else
            emp.EndEntrega = MyDR("EndEntrega")
        End If
        ' Nulls in Atualiza_Pedido, Regime and BancoDeDados get their own defaults instead of "",
        ' so a row with a null Regime yields Regime = "1".
        If IsDBNull(MyDR("Atualiza_Pedido")) Then
            emp.Atualiza_Pedido = "N"
        Else
            emp.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        End If
        If IsDBNull(MyDR("IBGE")) Then
            emp.Ibge = ""
        Else
            emp.Ibge = MyDR("IBGE")
        End If
        If IsDBNull(MyDR("Fantasia")) Then
            emp.Fantasia = ""
        Else
            emp.Fantasia = MyDR("Fantasia")
        End If
        If IsDBNull(MyDR("CodMunicipio")) Then
            emp.CodMunicipio = ""
        Else
            emp.CodMunicipio = MyDR("CodMunicipio")
        End If
        If IsDBNull(MyDR("Regime")) Then
            emp.Regime = "1"
        Else
            emp.Regime = MyDR("Regime")
        End If
        If IsDBNull(MyDR("BancoDeDados")) Then
            ' A null BancoDeDados falls back to emp01.mdb, located by appending the file name to
            ' the value App_Path returns.
            emp.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            emp.BancoDeDados = MyDR("BancoDeDados")
        End If
        Return emp
    End Function
End Class
End Namespace
