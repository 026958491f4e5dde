' Loads one company record from empresa.mdb into a Model.Empresa, by code or by trade name. Both
' lookups go through Consultar, which binds the values, opens the reader into the shared MyDR and
' hands the first row to AtualizaCampos. That method and Campo read MyDR, so they work only while
' Consultar's reader sits on a row. The connection, command and reader are module-level fields
' shared with the rest of the program.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código=?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia=?"
        ' A Nothing name is bound as an empty string.
        Return Consultar(MySql, If(fantasia, ""))
    End Function

    ''' <summary>
    ''' Returns Nothing when no row matches, and also when the query fails, after a message box.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            ' OleDb binds ? placeholders by order, so parametros must follow the order of the ?
            ' marks in the SQL.
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The reader is not closed here, so this is what closes the connection after a
            ' successful read.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>A column of the current row of MyDR, or the default where it is NULL.</summary>
    Private Function Campo(nome As String, Optional padrão As String = "") As String
        If IsDBNull(MyDR.Item(nome)) Then Return padrão
        ' A non-null value is converted to String, so a numeric column comes back as its text.
        Return MyDR.Item(nome)
    End Function

    Private Function AtualizaCampos()
        Dim Obj As New Model.Empresa

        ' código is read without a NULL check; CódigoOriginal starts as a copy of it.
        Obj.Código = MyDR.Item("código")
        Obj.CódigoOriginal = Obj.Código
        Obj.cgc = Campo("cgc")
        Obj.IEstadual = Campo("IEstadual")
        Obj.Endereço = Campo("Endereço")
        Obj.Numero = Campo("Numero")
        Obj.Bairro = Campo("Bairro")
        Obj.Cidade = Campo("Cidade")
        Obj.Estado = Campo("Estado")
        Obj.Cep = Campo("Cep")
        Obj.Contato = Campo("Contato")
        Obj.Fone = Campo("Fone")
        Obj.Fax = Campo("Fax")
        Obj.EndCobrança = Campo("EndCobrança")
        Obj.EndEntrega = Campo("EndEntrega")
        ' Defaults apply only where the column is NULL: Atualiza_Pedido N, Regime 1, and emp01.mdb
        ' in the application folder for BancoDeDados.
        Obj.Atualiza_Pedido = Campo("Atualiza_Pedido", "N")
        Obj.Ibge = Campo("IBGE")
        Obj.Fantasia = Campo("Fantasia")
        Obj.CodMunicipio = Campo("CodMunicipio")
        Obj.Regime = Campo("Regime", "1")
        Obj.BancoDeDados = Campo("BancoDeDados", App_Path() + "emp01.mdb")
        Obj.NomeDoUsuario = Campo("NomeDoUsuario")
        Obj.Servidor = Campo("Servidor")
        Obj.NomeDoBanco = Campo("NomeDoBanco")
        Obj.Usuario = Campo("Usuario")
        Obj.Senha = Campo("Senha")
        Obj.TipoDataSQL = Campo("TipoDataSQL")
        Obj.TipoBcoDados = Campo("TipoBcoDados")
        Obj.Porta = Campo("porta")
        Obj.Licença = Campo("licença")
        ' chave is filled from the Serial column.
        Obj.chave = Campo("Serial")

        Return Obj
    End Function

End Class
End Namespace
