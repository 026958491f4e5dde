' Looks up one row of the Empresa table, by código or by fantasia, and copies it into a
' Model.Empresa. Each public method puts its SQL in mysql and passes it, with the search value, to
' Consultar. Consultar opens a connection from connectionStringEmpresa and runs the query. If a
' row comes back, AtualizaCampos reads it through the shared mydr reader. The caller gets the
' filled object, or Nothing when no row matches or an error occurs.
Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' No return type is declared, so this returns Object: a Model.Empresa or Nothing.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        mysql = "select * from Empresa where código= ?"
        Return Consultar(mysql, códigodaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        mysql = "select * from Empresa where fantasia= ?"
        Return Consultar(mysql, fantasia)
    End Function
    ''' <summary>
    ''' OleDb binds ? placeholders by position, not by name, so valores must follow the order of the
    ''' ? marks in mysql. A Nothing value is bound as an empty string. Only the first matching row
    ''' is read. Errors are shown in a message box and returned as Nothing, so callers can't tell a
    ''' failure from a missing row.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ParamArray valores() As Object) As Object

        '----------------------------------------
        'Tb3 - Empresa 
        '----------------------------------------
        ConexaoEmpresa = New OleDb.OleDbConnection(connectionStringEmpresa)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoEmpresa)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, CObj("")))
        Next
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The connection is closed here on every path, so the model must already be built by
            ' then. That is why AtualizaCampos runs inside the Try.
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try
    End Function

    ''' <summary>
    ''' This works only while mydr is open and on a row. código and Empresa are read without a
    ''' DBNull check, so they get no default.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim Empr As Model.Empresa

        Empr = New Model.Empresa
        Empr.Código = mydr.Item("código")
        Empr.Empresa = mydr.Item("Empresa")
        If IsDBNull(mydr.Item("cgc")) Then Empr.cgc = "" Else Empr.cgc = mydr.Item("cgc")
        If IsDBNull(mydr.Item("IEstadual")) Then Empr.IEstadual = "" Else Empr.IEstadual = mydr.Item("IEstadual")
        If IsDBNull(mydr.Item("Endereço")) Then Empr.Endereço = "" Else Empr.Endereço = mydr.Item("Endereço")
        If IsDBNull(mydr.Item("Numero")) Then Empr.Numero = "" Else Empr.Numero = mydr.Item("Numero")
        If IsDBNull(mydr.Item("Bairro")) Then Empr.Bairro = "" Else Empr.Bairro = mydr.Item("Bairro")
        If IsDBNull(mydr.Item("Cidade")) Then Empr.Cidade = "" Else Empr.Cidade = mydr.Item("Cidade")
        If IsDBNull(mydr.Item("Estado")) Then Empr.Estado = "" Else Empr.Estado = mydr.Item("Estado")
        If IsDBNull(mydr.Item("Cep")) Then Empr.Cep = "" Else Empr.Cep = mydr.Item("Cep")
        If IsDBNull(mydr.Item("Contato")) Then Empr.Contato = "" Else Empr.Contato = mydr.Item("Contato")
        If IsDBNull(mydr.Item("Fone")) Then Empr.Fone = "" Else Empr.Fone = mydr.Item("Fone")
        If IsDBNull(mydr.Item("Fax")) Then Empr.Fax = "" Else Empr.Fax = mydr.Item("Fax")
        If IsDBNull(mydr.Item("EndCobrança")) Then Empr.EndCobrança = "" Else Empr.EndCobrança = mydr.Item("EndCobrança")
        If IsDBNull(mydr.Item("EndEntrega")) Then Empr.EndEntrega = "" Else Empr.EndEntrega = mydr.Item("EndEntrega")
        ' Most text columns fall back to an empty string, but a null Atualiza_Pedido becomes "N"
        ' and a null Regime becomes "1".
        If IsDBNull(mydr.Item("Atualiza_Pedido")) Then Empr.Atualiza_Pedido = "N" Else Empr.Atualiza_Pedido = mydr.Item("Atualiza_Pedido")
        If IsDBNull(mydr.Item("IBGE")) Then Empr.Ibge = "" Else Empr.Ibge = mydr.Item("IBGE")
        If IsDBNull(mydr.Item("Fantasia")) Then Empr.Fantasia = "" Else Empr.Fantasia = mydr.Item("Fantasia")
        If IsDBNull(mydr.Item("CodMunicipio")) Then Empr.CodMunicipio = "" Else Empr.CodMunicipio = mydr.Item("CodMunicipio")
        If IsDBNull(mydr.Item("Regime")) Then Empr.Regime = "1" Else Empr.Regime = mydr.Item("Regime")
        ' A null BancoDeDados falls back to emp01.mdb in the folder returned by App_Path.
        If IsDBNull(mydr.Item("BancoDeDados")) Then Empr.BancoDeDados = App_Path() & "emp01.mdb" Else Empr.BancoDeDados = mydr.Item("BancoDeDados")
        If IsDBNull(mydr.Item("NomeDoUsuario")) Then Empr.NomeDoUsuario = "" Else Empr.NomeDoUsuario = mydr.Item("NomeDoUsuario")
        If IsDBNull(mydr.Item("Servidor")) Then Empr.Servidor = "" Else Empr.Servidor = mydr.Item("Servidor")
        If IsDBNull(mydr.Item("NomeDoBanco")) Then Empr.NomeDoBanco = "" Else Empr.NomeDoBanco = mydr.Item("NomeDoBanco")
        If IsDBNull(mydr.Item("Usuario")) Then Empr.Usuario = "" Else Empr.Usuario = mydr.Item("Usuario")
        If IsDBNull(mydr.Item("Senha")) Then Empr.Senha = "" Else Empr.Senha = mydr.Item("Senha")
        If IsDBNull(mydr.Item("TipoDataSQL")) Then Empr.TipoDataSQL = "" Else Empr.TipoDataSQL = mydr.Item("TipoDataSQL")
        If IsDBNull(mydr.Item("TipoBcoDados")) Then Empr.TipoBcoDados = "" Else Empr.TipoBcoDados = mydr.Item("TipoBcoDados")
        If IsDBNull(mydr.Item("porta")) Then Empr.Porta = "" Else Empr.Porta = mydr.Item("porta")
        Return Empr
    End Function

End Class
End Namespace
